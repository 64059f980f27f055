-- Agencies that bills are charged to (AGENCY), with the columns AgencyDBLayer reads, searches
-- and reports on.

CREATE TABLE AGENCY (
    AGENCY_ID integer NOT NULL PRIMARY KEY,
    AGENCY_CODE varchar(20),
    AGENCY_NAME varchar(100),
    AGENCY_ABN varchar(20),
    AGENCY_CONTACT_NAME varchar(100),
    AGENCY_ADDRESS1 varchar(100),
    AGENCY_ADDRESS2 varchar(100),
    AGENCY_SUBURB varchar(50),
    AGENCY_STATE varchar(10),
    AGENCY_PCODE varchar(10),
    AGENCY_COUNTRY varchar(50),
    AGENCY_PHONE1 varchar(30),
    AGENCY_PHONE2 varchar(30),
    AGENCY_EMAIL varchar(100),
    AGENCY_FAX varchar(30),
    AGENCY_DELETED char(1),
    AGENCY_COST_ID integer
);
