-- Consumables (INVENTORY) and the consumables used at appointments (INVENTORY_USED), with the
-- columns InventoryDBLayer and InventoryUsedDBLayer read, search and report on.

CREATE TABLE INVENTORY (
    INVENTORY_ID integer NOT NULL PRIMARY KEY,
    INVENTORY_CODE varchar(20),
    INVENTORY_NAME varchar(100),
    INVENTORY_DESCRIPTION varchar(200),
    INVENTORY_MANUFACTURER varchar(100),
    INVENTORY_SUPPLIER varchar(100),
    INVENTORY_BATCH_NO varchar(40),
    INVENTORY_UNIT varchar(20),
    INVENTORY_COST_PRICE numeric(12,2),
    INVENTORY_MARKUP_RATE numeric(12,2),
    INVENTORY_MARKUP_AMOUNT numeric(12,2),
    INVENTORY_RETAIL_PRICE numeric(12,2),
    INVENTORY_REORDER_LEVEL integer,
    INVENTORY_REORDER_QTY integer,
    INVENTORY_QOH integer,
    INVENTORY_LAST_PURCHASED_DATE date,
    INVENTORY_DELETED char(1),
    INVENTORY_TYPE varchar(20)
);

CREATE TABLE INVENTORY_USED (
    INVENTORY_USED_ID integer NOT NULL PRIMARY KEY,
    APPOINTMENT_ID integer,
    INVENTORY_ID integer,
    INVENTORY_USED_QTY integer,
    INVENTORY_USED_BY_CODE varchar(10),
    INVENTORY_USED_COMMENTS varchar(200)
);
