-- DSDBA: the trading tables (documents, items, accounts, print types) that src's SQL reads.

CREATE TABLE DSDBA.USERS (
    USERID varchar(30) PRIMARY KEY,
    TITLE varchar(100)
);

CREATE TABLE DSDBA.LEDGERS (
    COMPANY varchar(12) NOT NULL,
    LEDGER varchar(12) NOT NULL,
    TITLE varchar(100),
    LEDGER_TYPE varchar(1),
    PRIMARY KEY (COMPANY, LEDGER)
);

CREATE TABLE DSDBA.ACCOUNTS (
    COMPANY varchar(12) NOT NULL,
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    TITLE varchar(100),
    CURRENCY varchar(3),
    INPUTALLOWED varchar(1),
    ADDRESSNAME varchar(100),
    ADDRESS1 varchar(100),
    ADDRESS2 varchar(100),
    ADDRESS3 varchar(100),
    COUNTY varchar(50),
    POSTTOWN varchar(50),
    POSTCODE1 varchar(6),
    POSTCODE2 varchar(6),
    COUNTRY varchar(50),
    CONTACT varchar(100),
    SALUTATION varchar(50),
    TELEPHONE varchar(30),
    EMAILADDRESS varchar(200),
    EMAIL varchar(200),
    FAXNO varchar(30),
    URL varchar(200),
    TAXCTRYCODE varchar(2),
    TAXNUMBER varchar(20),
    COMMENTS text,
    REFERENCE_1 varchar(50),
    REFERENCE_2 varchar(50),
    REFERENCE_3 varchar(50),
    REFERENCE_4 varchar(50),
    REFERENCE_5 varchar(50),
    REFERENCE_6 varchar(50),
    REFERENCE_7 varchar(50),
    REFERENCE_8 varchar(50),
    PRIMARY KEY (COMPANY, LEDGER, ACCOUNT)
);

CREATE TABLE DSDBA.ACCOUNT_COMMENTS (
    COMPANY varchar(12) NOT NULL,
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    COMMENT_DATE timestamp NOT NULL,
    USERID varchar(30) NOT NULL,
    COMMENTS text,
    PRIMARY KEY (COMPANY, LEDGER, ACCOUNT, COMMENT_DATE, USERID)
);

CREATE TABLE DSDBA.ACCOUNT_DISCOUNTS (
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    DISCOUNT_SEQNO integer NOT NULL,
    DISCOUNT_TYPE varchar(2),
    MONTHS integer,
    DAYS integer,
    RATE numeric(9,4),
    PRIMARY KEY (LEDGER, ACCOUNT, DISCOUNT_SEQNO)
);

CREATE TABLE DSDBA.ACCOUNT_ITEMS (
    COMPANY varchar(12) NOT NULL,
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    EFFECTIVE_FROM timestamp NOT NULL,
    EFFECTIVE_TO timestamp,
    ITEM_REFERENCE varchar(30),
    DESCRIPTION varchar(200),
    ITEM_PRICE double precision,
    LEAD_TIME integer,
    PREFERENCE integer,
    PRIMARY KEY (COMPANY, LEDGER, ACCOUNT, ITEM_ID, EFFECTIVE_FROM)
);

CREATE TABLE DSDBA.ADDRESSES (
    ADDRESS_ID varchar(20) PRIMARY KEY,
    TAG_VALUE varchar(30),
    ADDRESS_NAME varchar(100),
    ADDRESS1 varchar(100),
    ADDRESS2 varchar(100),
    ADDRESS3 varchar(100),
    POST_TOWN varchar(50),
    COUNTY varchar(50),
    POSTCODE varchar(12),
    COUNTRY varchar(50)
);

-- The company's home addresses (ids of DSDBA.ADDRESSES).
CREATE TABLE DSDBA.COMPANIES (
    COMPANY varchar(12) PRIMARY KEY,
    ADDRESS_ID varchar(20),
    INV_ADDRESS_ID varchar(20)
);

CREATE TABLE DSDBA.COUNTRIES (
    COUNTRY_ID integer PRIMARY KEY,
    COUNTRY varchar(50),
    SHORT_CODE varchar(2)
);

CREATE TABLE DSDBA.DELIVERY_MSGS (
    MESSAGE_CODE varchar(6) PRIMARY KEY,
    MESSAGE varchar(200),
    INTRASTAT_CODE varchar(30)
);

CREATE TABLE DSDBA.TRANSPORT_MSGS (
    MESSAGE_CODE varchar(6) PRIMARY KEY,
    MESSAGE varchar(200)
);

CREATE TABLE DSDBA.DEPARTMENTS (
    COMPANY varchar(12) NOT NULL,
    DEPARTMENT varchar(12) NOT NULL,
    DESCRIPTION varchar(100),
    PRIMARY KEY (COMPANY, DEPARTMENT)
);

CREATE TABLE DSDBA.DIVISIONS (
    COMPANY varchar(12) NOT NULL,
    DIVISION varchar(12) NOT NULL,
    DESCRIPTION varchar(100),
    PRIMARY KEY (COMPANY, DIVISION)
);

CREATE TABLE DSDBA.DOC_TYPES (
    DOCUMENT_TYPE varchar(12) PRIMARY KEY,
    MODULE varchar(2),
    DESCRIPTION varchar(100)
);

CREATE TABLE DSDBA.DOC_STATUS (
    STATUS varchar(2) PRIMARY KEY,
    DESCRIPTION varchar(100)
);

CREATE TABLE DSDBA.DOC_ITEM_STATUS (
    STATUS varchar(2) PRIMARY KEY,
    DESCRIPTION varchar(100)
);

CREATE TABLE DSDBA.HOME_CURRENCY (
    CURRENCY varchar(3) PRIMARY KEY,
    SYMBOL varchar(5)
);

CREATE TABLE DSDBA.PAYMENT_TERMS (
    COMPANY varchar(12) NOT NULL,
    PAYMENT_TERM_CODE varchar(12) NOT NULL,
    PAYMENT_TERM varchar(200),
    PRIMARY KEY (COMPANY, PAYMENT_TERM_CODE)
);

CREATE TABLE DSDBA.UNITS_OF_MEASURE (
    UOM_CODE varchar(12) PRIMARY KEY,
    CODE varchar(12),
    SYMBOL varchar(12),
    DESCRIPTION varchar(100),
    CONV_FACTOR double precision
);

CREATE TABLE DSDBA.ITEMS (
    COMPANY varchar(12) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    PURCH_UOM varchar(12),
    SALES_UOM varchar(12),
    SKU_UNITS varchar(12),
    EXTERNAL_ID varchar(30),
    TEXT_FIELD_1 varchar(100),
    TEXT_FIELD_2 varchar(100),
    TEXT_FIELD_3 varchar(100),
    TEXT_FIELD_4 varchar(100),
    TEXT_FIELD_5 varchar(100),
    TEXT_FIELD_6 varchar(100),
    COMMODITY_CODE varchar(20),
    CARRIAGE_ITEM varchar(1),
    BARCODE varchar(30),
    PRIMARY KEY (COMPANY, ITEM_ID)
);

CREATE TABLE DSDBA.ITEM_GROUPS (
    COMPANY varchar(12) NOT NULL,
    MODULE varchar(2) NOT NULL,
    GROUP_ID integer NOT NULL,
    PARENT_GROUP_ID integer,
    MATRIX_CODE varchar(12),
    PRIMARY KEY (COMPANY, MODULE, GROUP_ID)
);

CREATE TABLE DSDBA.MODULE_ITEMS (
    COMPANY varchar(12) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    MODULE varchar(2) NOT NULL,
    GROUP_ID integer,
    DESCRIPTION varchar(200),
    RETAIL_PRICE double precision,
    ATTRIBUTE_CODE_1 varchar(12),
    ENTRY_CODE_1 varchar(12),
    ATTRIBUTE_CODE_2 varchar(12),
    ENTRY_CODE_2 varchar(12),
    PRIMARY KEY (COMPANY, ITEM_ID, MODULE)
);

CREATE TABLE DSDBA.MATRIX_ENTRIES (
    MATRIX_CODE varchar(12) NOT NULL,
    ATTRIBUTE_CODE varchar(12) NOT NULL,
    ENTRY_CODE varchar(12) NOT NULL,
    PRIMARY KEY (MATRIX_CODE, ATTRIBUTE_CODE, ENTRY_CODE)
);

CREATE TABLE DSDBA.STOCK_LOCATIONS (
    COMPANY varchar(12) NOT NULL,
    STOCK_LOCATION varchar(12) NOT NULL,
    DESCRIPTION varchar(100),
    PARENT_LOCATION varchar(12),
    PRIMARY KEY (COMPANY, STOCK_LOCATION)
);

CREATE TABLE DSDBA.STOCKLOCATION_ITEM (
    COMPANY varchar(12) NOT NULL,
    STOCK_LOCATION varchar(12) NOT NULL,
    SUBLOCATION varchar(12) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    QUANTITY double precision,
    PRIMARY KEY (COMPANY, STOCK_LOCATION, SUBLOCATION, ITEM_ID)
);

CREATE TABLE DSDBA.NOMINALS (
    COMPANY varchar(12) NOT NULL,
    NOMINAL varchar(20) NOT NULL,
    TITLE varchar(100),
    LEDGER varchar(12),
    L3LEDGER varchar(12),
    NOMINAL_TYPE varchar(1),
    INPUTALLOWED varchar(1),
    PRIMARY KEY (COMPANY, NOMINAL)
);

CREATE TABLE DSDBA.POSTING_NOMINALS (
    COMPANY varchar(12) NOT NULL,
    LEDGER varchar(12) NOT NULL,
    NOMINAL varchar(20) NOT NULL,
    PRIMARY KEY (COMPANY, LEDGER, NOMINAL)
);

CREATE TABLE DSDBA.PERIOD (
    COMPANY varchar(12) NOT NULL,
    YEARCODE varchar(4) NOT NULL,
    PERIOD varchar(2) NOT NULL,
    PERIODEND timestamp,
    PRIMARY KEY (COMPANY, YEARCODE, PERIOD)
);

CREATE TABLE DSDBA.BUDGETS_ACCOUNTS (
    COMPANY varchar(12) NOT NULL,
    BUDGETCODE varchar(12) NOT NULL,
    YEARCODE varchar(4) NOT NULL,
    PERIOD varchar(2),
    NOMINAL varchar(20) NOT NULL,
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    BALANCE numeric(18,2)
);

CREATE TABLE DSDBA.BUDGETS_NOMINALS (
    COMPANY varchar(12) NOT NULL,
    BUDGETCODE varchar(12) NOT NULL,
    YEARCODE varchar(4) NOT NULL,
    PERIOD varchar(2),
    NOMINAL varchar(20) NOT NULL,
    BALANCE numeric(18,2)
);

CREATE TABLE DSDBA.DOCUMENTS (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) PRIMARY KEY,
    DOCUMENT_TYPE varchar(12),
    DOCUMENT_TITLE varchar(100),
    DOCUMENT_DATE timestamp,
    DELIVERY_DATE timestamp,
    DEPARTMENT varchar(12),
    DIVISION varchar(12),
    REFERENCE varchar(50),
    REFERENCE_1 varchar(50),
    REFERENCE_2 varchar(50),
    REFERENCE_3 varchar(50),
    REFERENCE_4 varchar(50),
    REFERENCE_5 varchar(50),
    REFERENCE_6 varchar(50),
    DELIVERY_REFERENCE varchar(50),
    COLLECTION_REFERENCE varchar(50),
    PARENT_ORDER_NO varchar(15),
    CONTACT_DETAILS varchar(200),
    CONTACT_ID integer,
    START_DATE timestamp,
    END_DATE timestamp,
    CONTRACT_START timestamp,
    CONTRACT_END timestamp,
    COMMENTS text,
    INTERNAL_COMMENTS text,
    STATUS varchar(2),
    INVOICE_STATUS varchar(2),
    POSTED_DATE timestamp,
    DUE_DATE timestamp,
    AUTHORISED_DATE timestamp,
    CREATED_DATE timestamp,
    CREATOR varchar(30),
    AUTHORISOR varchar(30),
    LEDGER varchar(12),
    NOMINAL varchar(20),
    ACCOUNT varchar(12),
    ACCOUNT_TITLE varchar(100),
    HOME_NET_VALUE double precision,
    NET_RETAIL_VALUE double precision,
    TRADE_DISCOUNT numeric(9,4),
    SETTLEMENT_SEQNO integer,
    VAT_CODE_RATE1 varchar(6),
    VAT_CODE_RATE2 varchar(6),
    VAT_CODE_RATE3 varchar(6),
    VAT_TOTAL_RATE1 double precision,
    VAT_TOTAL_RATE2 double precision,
    VAT_TOTAL_RATE3 double precision,
    DOCUMENT_NET_VALUE double precision,
    DOCUMENT_CURRENCY varchar(3),
    DOCUMENT_VAT_TOTAL_RATE1 double precision,
    DOCUMENT_VAT_TOTAL_RATE2 double precision,
    DOCUMENT_VAT_TOTAL_RATE3 double precision,
    HOME_CURRENCY varchar(3),
    DOCUMENT_EXCH_RATE double precision,
    STOCK_LOCATION varchar(12),
    STOCK_SUBLOCATION varchar(12),
    TRANSF_FROM_LOC varchar(12),
    TRANSF_FROM_SUBLOC varchar(12),
    OBJECTS varchar(50),
    DELIVERY_TERMS varchar(6),
    TRANSPORT varchar(6),
    TRANSACTION_TYPE varchar(6),
    COUNTRY_OF_ORIGIN integer,
    EU_COUNTRY integer,
    PACKED_WITH_DOC varchar(15),
    REQUISITIONER integer,
    PARENT_DOCUMENT_NO varchar(15),
    REPLACES_DOC_NO varchar(15),
    COPIES_PRINTED integer,
    PROJECT1 integer,
    PROJECT2 integer,
    PROJECT3 integer,
    PAYMENT_TERM_CODE varchar(12),
    ADDRESS_ID varchar(20),
    ADDRESS_NAME varchar(100),
    ADDRESS1 varchar(100),
    ADDRESS2 varchar(100),
    ADDRESS3 varchar(100),
    COUNTY varchar(50),
    POST_TOWN varchar(50),
    POST_CODE varchar(12),
    COUNTRY varchar(50),
    DELY_ADDRESS_ID varchar(20),
    DELY_ADDRESS_NAME varchar(100),
    DELY_ADDRESS1 varchar(100),
    DELY_ADDRESS2 varchar(100),
    DELY_ADDRESS3 varchar(100),
    DELY_COUNTY varchar(50),
    DELY_POST_TOWN varchar(50),
    DELY_POST_CODE varchar(12),
    DELY_COUNTRY varchar(50),
    INV_ADDRESS_ID varchar(20),
    INV_ADDRESS_NAME varchar(100),
    INV_ADDRESS1 varchar(100),
    INV_ADDRESS2 varchar(100),
    INV_ADDRESS3 varchar(100),
    INV_COUNTY varchar(50),
    INV_POST_TOWN varchar(50),
    INV_POST_CODE varchar(12),
    INV_COUNTRY varchar(50)
);

CREATE TABLE DSDBA.DOCUMENT_ITEMS (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    LINE_NO integer,
    DESCRIPTION varchar(200),
    PRINT_DESCRIPTION text,
    CUSTOMER_ITEM_ID varchar(30),
    DELIVERY_DATE timestamp,
    COMMENTS text,
    INTERNAL_COMMENTS text,
    REFERENCE varchar(50),
    DEPARTMENT varchar(12),
    ACCOUNT varchar(12),
    L3_ACCOUNT varchar(12),
    NOMINAL varchar(20),
    STATUS varchar(2),
    INVOICE_STATUS varchar(2),
    QUANTITY double precision,
    DELIVERED_QUANTITY double precision,
    OUTSTANDING_QTY double precision,
    STOCKTAKE_QUANTITY double precision,
    PRICE double precision,
    DOCUMENT_PRICE double precision,
    ORIGINAL_NET_PRICE double precision,
    TRADE_DISCOUNT numeric(9,4),
    NET_RETAIL_PRICE double precision,
    HOME_NET_VALUE double precision,
    DOCUMENT_NET_VALUE double precision,
    TAX_CODE varchar(6),
    OVERRIDE_VAT_CODE varchar(6),
    TAX_RATE numeric(9,4),
    VAT_VALUE double precision,
    DOCUMENT_VAT_VALUE double precision,
    UOM_CODE varchar(12),
    STOCK_SUBLOCATION varchar(12),
    TRANSF_FROM_SUBLOC varchar(12),
    OBJECTS varchar(50),
    SPEC_ID integer,
    MASS double precision,
    COUNTRY_OF_ORIGIN integer,
    COMMODITY_CODE varchar(20),
    REQUISITIONER integer,
    REQUIRED_BY timestamp,
    PARENT_DOCUMENT_NO varchar(15),
    BATCH_NO varchar(20),
    PRIMARY KEY (COMPANY, DOCUMENT_NO, ITEM_ID, REPLICA_ITEM_SEQ)
);

CREATE TABLE DSDBA.DOC_ITEM_BATCHES (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    BATCH_NO varchar(20) NOT NULL,
    QUANTITY double precision,
    CONSTRAINT PK_DOC_ITEM_BATCHES PRIMARY KEY (COMPANY, DOCUMENT_NO, ITEM_ID, REPLICA_ITEM_SEQ, BATCH_NO)
);

-- The components a document line is made from.
CREATE TABLE DSDBA.DOC_ITEM_COMPONENTS (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    SOURCE_ITEM_ID varchar(30) NOT NULL,
    DESCRIPTION varchar(200),
    UNIT_QUANTITY double precision,
    QUANTITY double precision,
    PRIMARY KEY (COMPANY, DOCUMENT_NO, ITEM_ID, REPLICA_ITEM_SEQ, SOURCE_ITEM_ID)
);

CREATE TABLE DSDBA.PROVISIONAL_ALLOCS (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    QUANTITY double precision,
    UOM_CODE varchar(12)
);

CREATE TABLE DSDBA.WORKS_ORDER_ALLOCS (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    QUANTITY double precision,
    UOM_CODE varchar(12)
);

CREATE TABLE DSDBA.WRKS_ORD_UPDATES (
    DOCUMENT_NO varchar(15) NOT NULL,
    UPDATE_NO integer NOT NULL,
    DOCUMENT_DATE timestamp,
    START_DATE timestamp,
    END_DATE timestamp,
    STATUS varchar(2),
    COMMENTS text,
    PRIMARY KEY (DOCUMENT_NO, UPDATE_NO)
);

CREATE TABLE DSDBA.WRKS_ORD_UPD_ITEMS (
    DOCUMENT_NO varchar(15) NOT NULL,
    UPDATE_NO integer NOT NULL,
    PARENT_ITEM_ID varchar(30),
    PARENT_ITEM_SEQ integer,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    DESCRIPTION varchar(200),
    OUTSTANDING_QTY double precision,
    MANUFACTURED_QTY double precision,
    REMAINING_QTY double precision,
    UOM_CODE varchar(12),
    PRICE double precision,
    PRIMARY KEY (DOCUMENT_NO, UPDATE_NO, ITEM_ID, REPLICA_ITEM_SEQ)
);

-- Print types for Word/RTF, text, XML and HTML templates (Excel ones are in PCSDBA.PRINT_TYPES).
-- UDO_FILENAME is the template file; print_type_format points at PRINT_TYPE_FORMATS.
CREATE TABLE DSDBA.PRINT_TYPES (
    COMPANY varchar(12),
    DOCUMENT_TYPE varchar(12) NOT NULL,
    SEQNO integer NOT NULL,
    DESCRIPTION varchar(100),
    UDO_FILENAME varchar(260),
    HEADER_ROWS integer,
    PRICE_FORMAT varchar(30),
    QUANTITY_FORMAT varchar(30),
    DATE_FORMAT varchar(30),
    SORT_ORDER varchar(2),
    MATRIX_PRINT varchar(1),
    MATRIX_COLUMNS integer,
    PRINT_TYPE_FORMAT integer,
    IS_HOSPITALITY varchar(1),
    REQUIREMENT_PRINT varchar(1),
    AUTH_STATUS varchar(1),
    CURRENCY_REPORT varchar(1),
    PRIMARY KEY (DOCUMENT_TYPE, SEQNO)
);

CREATE TABLE DSDBA.PRINT_TYPE_FORMATS (
    FORMAT_ID integer PRIMARY KEY,
    FORMAT_DESCRIPTION varchar(100),
    FORMAT_EXTENSION varchar(10),
    SHUFFLE_BLANKS varchar(1),
    NEWLINE varchar(20),
    TAGPREFIX varchar(10),
    TAGSUFFIX varchar(10)
);

CREATE TABLE DSDBA.PRINT_TYPE_FORMAT_REPLACEMENTS (
    FORMAT_ID integer NOT NULL,
    CONTROL varchar(1) NOT NULL,
    REPLACEMENT varchar(20),
    PRIMARY KEY (FORMAT_ID, CONTROL)
);
