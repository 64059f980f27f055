-- Banking: a banking run (BANKING: the payments of one bank code banked between DT_OPEN and
-- DT_CLOSE) and its lines (BANKING_DETAILS: one payment each, with the bill and patient it came
-- from). Columns as BankingDBLayer and BankingDetailDBLayer read and search them.

CREATE TABLE BANKING (
    BK_ID integer NOT NULL PRIMARY KEY,
    BKC_CODE varchar(20),
    DT_OPEN date,
    DT_CLOSE date,
    DT_LASTBKG date,
    STAFFCODE_CLOSE varchar(10),
    TOTAL_CASH numeric(12,2),
    TOTAL_CHEQUE numeric(12,2),
    TOTAL_GST numeric(12,2),
    TOTAL_CR numeric(12,2),
    TOTAL_EFTPOS numeric(12,2),
    TOTAL_ONLINEBK numeric(12,2),
    TOTAL_OTHERS numeric(12,2),
    LAST_BKID integer,
    BANK_CLOSENO integer
);

CREATE TABLE BANKING_DETAILS (
    BKD_ID integer NOT NULL PRIMARY KEY,
    BK_ID integer,
    BK_CODE varchar(20),
    BKD_PAYMENT numeric(12,2),
    PAYMENTGST numeric(12,2),
    BKD_PAYTYPE varchar(20),
    BKD_ISRECON char(1),
    BKD_GENRMSG varchar(200),
    BKD_CHEQUEACCNO varchar(40),
    BKD_STAFFCODE varchar(10),
    BILL_ID integer,
    BILL_INVOICE_NO integer,
    PAYMENT_ID integer,
    PAYMENT_SEQUENCE integer,
    PAYMENT_DATE date,
    PAYMENT_RECEIPT_NO integer,
    PATIENT_NAME varchar(100)
);
