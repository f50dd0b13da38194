-- PCSDBA: quotations, requirements, document extras, print types for Excel and the messaging
-- tables that src's SQL reads and writes.

CREATE TABLE PCSDBA.M_QUOTATIONS (
    COMPANY varchar(12) NOT NULL,
    QUOTATION_NO varchar(15) NOT NULL,
    REVISION_NO integer NOT NULL,
    DOCUMENT_TYPE varchar(12),
    DOCUMENT_TITLE varchar(100),
    QUOTATION_DATE timestamp,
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
    START_DATE timestamp,
    END_DATE timestamp,
    INTERNAL_COMMENTS text,
    STATUS varchar(2),
    CREATED_DATE timestamp,
    AUTHORISATION_DATE timestamp,
    CREATED_BY varchar(30),
    AUTHORISED_BY varchar(30),
    SALES_PERSON varchar(100),
    VALIDITY_DAYS integer,
    PROJECT_ID integer,
    LEDGER varchar(12),
    ACCOUNT varchar(12),
    HOME_NET_VALUE double precision,
    TRADE_DISCOUNT numeric(9,4),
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
    DELIVERY_TERMS varchar(6),
    TRANSPORT varchar(6),
    TRANSACTION_TYPE varchar(6),
    COUNTRY_OF_ORIGIN integer,
    EU_COUNTRY integer,
    COPIES_PRINTED integer,
    ADDRESS_NAME varchar(100),
    ADDRESS1 varchar(100),
    ADDRESS2 varchar(100),
    ADDRESS3 varchar(100),
    COUNTY varchar(50),
    POST_TOWN varchar(50),
    POST_CODE varchar(12),
    COUNTRY varchar(50),
    DELY_ADDRESS_NAME varchar(100),
    DELY_ADDRESS1 varchar(100),
    DELY_ADDRESS2 varchar(100),
    DELY_ADDRESS3 varchar(100),
    DELY_COUNTY varchar(50),
    DELY_POST_TOWN varchar(50),
    DELY_POST_CODE varchar(12),
    DELY_COUNTRY varchar(50),
    INV_ADDRESS_NAME varchar(100),
    INV_ADDRESS1 varchar(100),
    INV_ADDRESS2 varchar(100),
    INV_ADDRESS3 varchar(100),
    INV_COUNTY varchar(50),
    INV_POST_TOWN varchar(50),
    INV_POST_CODE varchar(12),
    INV_COUNTRY varchar(50),
    PRIMARY KEY (QUOTATION_NO, REVISION_NO)
);

CREATE TABLE PCSDBA.D_QUOTATION_ITEMS (
    QUOTATION_NO varchar(15) NOT NULL,
    REVISION_NO integer NOT NULL,
    COMPANY varchar(12) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    LINE_NO integer,
    SPOOF_ITEM varchar(1),
    DESCRIPTION varchar(200),
    PRINT_DESCRIPTION text,
    DELIVERY_DATE timestamp,
    COMMENTS text,
    INTERNAL_COMMENTS text,
    REFERENCE varchar(50),
    ACCOUNT varchar(12),
    L3_ACCOUNT varchar(12),
    NOMINAL varchar(20),
    STATUS varchar(2),
    QUANTITY double precision,
    PRICE double precision,
    DOCUMENT_PRICE double precision,
    ORIGINAL_NET_PRICE double precision,
    TRADE_DISCOUNT numeric(9,4),
    HOME_NET_VALUE double precision,
    DOCUMENT_NET_VALUE double precision,
    TAX_CODE varchar(6),
    TAX_RATE numeric(9,4),
    VAT_VALUE double precision,
    DOCUMENT_VAT_VALUE double precision,
    UOM_CODE varchar(12),
    MASS double precision,
    PRIMARY KEY (QUOTATION_NO, REVISION_NO, ITEM_ID, REPLICA_ITEM_SEQ)
);

-- Quotation clauses and comments, printed between Start_Clauses/End_Clauses and the comment tags.
CREATE TABLE PCSDBA.D_QUOTATION_CLAUSES (
    QUOTATION_NO varchar(15) NOT NULL,
    REVISION_NO integer NOT NULL,
    CLAUSE_SEQ integer NOT NULL,
    CLAUSE_TEXT text,
    PRIMARY KEY (QUOTATION_NO, REVISION_NO, CLAUSE_SEQ)
);

CREATE TABLE PCSDBA.D_QUOTATION_COMMENTS (
    QUOTATION_NO varchar(15) NOT NULL,
    REVISION_NO integer NOT NULL,
    COMMENT_SEQ integer NOT NULL,
    IS_EXTERNAL varchar(1),
    COMMENT text,
    PRIMARY KEY (QUOTATION_NO, REVISION_NO, COMMENT_SEQ)
);

-- Documents are numbered as a 4-character label followed by a number, e.g. SINV1001.
CREATE TABLE PCSDBA.D_DOCUMENT_COMMENTS (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_LABEL varchar(4) NOT NULL,
    DOCUMENT_NO integer NOT NULL,
    COMMENT_SEQ integer NOT NULL,
    COMMENT_TYPE varchar(12),
    COMMENTS text,
    PRIMARY KEY (COMPANY, DOCUMENT_LABEL, DOCUMENT_NO, COMMENT_SEQ)
);

CREATE TABLE PCSDBA.M_SURCHARGES (
    COMPANY varchar(12) NOT NULL,
    SURCHARGE_CODE varchar(12) NOT NULL,
    PRINT_SEQ integer,
    PRIMARY KEY (COMPANY, SURCHARGE_CODE)
);

CREATE TABLE PCSDBA.D_DOCUMENT_SURCHARGES (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_LABEL varchar(4) NOT NULL,
    DOCUMENT_NO integer NOT NULL,
    SURCHARGE_CODE varchar(12) NOT NULL,
    SURCHARGE_REPLICA_SEQ integer NOT NULL,
    SURCHARGE_DETAIL varchar(200),
    SURCHARGE_VALUE double precision,
    SURCHARGE_PERCENTAGE double precision,
    SURCHARGE_PRICE double precision,
    SURCHARGE_QUANTITY double precision,
    SURCHARGE_ISNEGATIVE varchar(1),
    PRIMARY KEY (COMPANY, DOCUMENT_LABEL, DOCUMENT_NO, SURCHARGE_CODE, SURCHARGE_REPLICA_SEQ)
);

CREATE TABLE PCSDBA.D_DOCUMENT_WORKSHEET_DATA (
    DOCUMENT_LABEL varchar(4) NOT NULL,
    DOCUMENT_NO integer NOT NULL,
    PRODUCT_DETAILS_TEXT_1 varchar(200),
    PRODUCT_DETAILS_TEXT_2 varchar(200),
    PRODUCT_DETAILS_TEXT_3 varchar(200),
    PRODUCT_DETAILS_TEXT_4 varchar(200),
    PRODUCT_DETAILS_TEXT_5 varchar(200),
    PRODUCT_DETAILS_TEXT_6 varchar(200),
    PRODUCT_DETAILS_TEXT_7 varchar(200),
    PRODUCT_DETAILS_TEXT_8 varchar(200),
    PRODUCT_DETAILS_TEXT_9 varchar(200),
    PRODUCT_DETAILS_TEXT_10 varchar(200),
    PRODUCT_DETAILS_TEXT_11 varchar(200),
    PRODUCT_DETAILS_TEXT_12 varchar(200),
    PRODUCT_DETAILS_TEXT_13 varchar(200),
    PRODUCT_DETAILS_TEXT_14 varchar(200),
    PRODUCT_DETAILS_TEXT_15 varchar(200),
    PRODUCT_DETAILS_TEXT_16 varchar(200),
    PRODUCT_DETAILS_BIT_1 smallint,
    PRODUCT_DETAILS_BIT_2 smallint,
    PRODUCT_DETAILS_BIT_3 smallint,
    PRODUCT_DETAILS_BIT_4 smallint,
    PRODUCT_DETAILS_BIT_5 smallint,
    PRODUCT_DETAILS_BIT_6 smallint,
    PRODUCT_DETAILS_BIT_7 smallint,
    PRODUCT_DETAILS_BIT_8 smallint,
    PRIMARY KEY (DOCUMENT_LABEL, DOCUMENT_NO)
);

CREATE TABLE PCSDBA.DOCUMENT_CONSIGNMENT_DETAILS (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    CONFIRMATION_DATE timestamp,
    CONSIGNOR_LEDGER varchar(12),
    CONSIGNOR_ACCOUNT varchar(12),
    CONSIGNMENT_NOTE_NO varchar(30),
    NUMBER_OF_PACKAGES integer,
    PRIMARY KEY (COMPANY, DOCUMENT_NO)
);

CREATE TABLE PCSDBA.DOCUMENT_ITEM_INSTRUCTIONS (
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    TARGET_ITEM_ID varchar(30),
    TARGET_ITEM_PURCH_DOC_NO varchar(15),
    TARGET_ITEM_PURCH_SEQ integer,
    TARGET_ITEM_PURCH_QTY double precision,
    TARGET_ITEM_SALES_DOC_NO varchar(15),
    TARGET_ITEM_SALES_SEQ integer,
    TARGET_ITEM_SALES_QTY double precision,
    ZERO_VALUE_REASON varchar(200),
    PRIMARY KEY (DOCUMENT_NO, ITEM_ID, REPLICA_ITEM_SEQ)
);

CREATE TABLE PCSDBA.D_DOCUMENT_ITEM_ATTRIBUTES (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    ATTRIBUTE_CODE varchar(12) NOT NULL,
    ENTRY_CODE varchar(12),
    PRIMARY KEY (COMPANY, DOCUMENT_NO, ITEM_ID, REPLICA_ITEM_SEQ, ATTRIBUTE_CODE)
);

CREATE TABLE PCSDBA.D_DOCUMENT_ITEM_FINISHING (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    REISSUE_SEQ integer NOT NULL,
    ISSUE_ITEM_ID varchar(30),
    ISSUE_QUANTITY double precision,
    ISSUE_DOCUMENT_NO varchar(15)
);

CREATE TABLE PCSDBA.M_CORPORATE_PACKAGES (
    PACKAGE_ID integer PRIMARY KEY,
    PACKAGE_NAME varchar(100)
);

CREATE TABLE PCSDBA.D_DOCUMENT_ITEM_PACKAGE_DETAILS (
    DOCUMENT_NO varchar(15) NOT NULL,
    ITEM_ID varchar(30) NOT NULL,
    REPLICA_ITEM_SEQ integer NOT NULL,
    PERFORMANCE_CODE varchar(12),
    PACKAGE_ID integer,
    PRIMARY KEY (DOCUMENT_NO, ITEM_ID, REPLICA_ITEM_SEQ)
);

CREATE TABLE PCSDBA.M_CONTACTS (
    CONTACT_ID integer PRIMARY KEY,
    CONTACT_NAME varchar(100)
);

CREATE TABLE PCSDBA.D_REQUIREMENTS (
    REQUIREMENT_ID integer PRIMARY KEY,
    REQUIREMENT_BATCH integer,
    REQUIREMENT_INT_1 integer,
    COMPANY varchar(12),
    DOCUMENT_NO varchar(15),
    ITEM_ID varchar(30),
    REPLICA_ITEM_SEQ integer,
    ITEM_REFERENCE varchar(30),
    DESCRIPTION varchar(200),
    QUANTITY double precision,
    PRICE double precision,
    REQUIRED_DATE timestamp,
    EXPIRY_DATE timestamp,
    CREATE_USER varchar(30),
    LEDGER varchar(12),
    ACCOUNT varchar(12),
    REFERENCE varchar(50),
    REFERENCE_1 varchar(50),
    REFERENCE_2 varchar(50),
    REFERENCE_3 varchar(50),
    REFERENCE_4 varchar(50),
    REFERENCE_5 varchar(50),
    REFERENCE_6 varchar(50)
);

CREATE TABLE PCSDBA.D_REQUIREMENT_COMMENTS (
    COMPANY varchar(12) NOT NULL,
    REQUIREMENT_ID integer NOT NULL,
    COMMENTS text
);

-- Print types for Excel templates (the others are in DSDBA.PRINT_TYPES).
CREATE TABLE PCSDBA.PRINT_TYPES (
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

CREATE TABLE PCSDBA.S_PRINT_TYPE_FORMATS (
    FORMAT_ID integer PRIMARY KEY,
    FORMAT_DESCRIPTION varchar(100),
    FORMAT_EXTENSION varchar(10),
    NEWLINE varchar(20),
    TAGPREFIX varchar(10),
    TAGSUFFIX varchar(10)
);

CREATE TABLE PCSDBA.M_MESSAGE_MASTERS (
    MESSAGE_ID integer PRIMARY KEY,
    MESSAGE_NAME varchar(100),
    MESSAGE_OWNER varchar(30),
    MESSAGE_IS_PRIVATE varchar(1),
    MESSAGE_IS_DUNNING varchar(1),
    MESSAGE_IS_QUOTING varchar(1),
    STATUS varchar(1),
    LANGUAGE_CODE varchar(10),
    MESSAGE_TYPE varchar(10)
);

-- One row per message sent; SqlCommandBuilder inserts rows and the key is generated here.
CREATE TABLE PCSDBA.D_MESSAGING_LOG (
    MESSAGING_ID integer GENERATED BY DEFAULT AS IDENTITY PRIMARY KEY,
    MESSAGE_ID integer,
    SEND_METHOD varchar(10),
    MESSAGE_SUBJECT varchar(255),
    MESSAGE_BODY text,
    MESSAGE_ATTACHMENT varchar(255),
    SEND_USER varchar(30),
    SEND_DATE timestamp,
    MESSAGE_RESULT varchar(255),
    RECIPIENT_TO varchar(255),
    RECIPIENT_CC varchar(255),
    RECIPIENT_BCC varchar(255)
);

-- Audit entries: who used which object (OBJECT_TYPE R: a report) and when.
CREATE TABLE PCSDBA.D_OBJECT_AUDIT (
    AUDIT_DATE timestamp NOT NULL,
    COMPANY varchar(12),
    USERID varchar(30),
    OBJECT_TYPE varchar(1),
    OBJECT_CODE varchar(50)
);

-- A document's electronic-trading messages, received (DIRECTION I) or sent (O).
CREATE TABLE PCSDBA.D_DOCUMENT_EHISTORY (
    COMPANY varchar(12) NOT NULL,
    DOCUMENT_NO varchar(15) NOT NULL,
    EVENT_DATE timestamp NOT NULL,
    DIRECTION varchar(1),
    ELECTRONIC_DOC_TAG varchar(10),
    DETAILS varchar(255)
);
