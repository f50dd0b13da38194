-- SQSDBA: the ledger tables (accounts, names and addresses, periods, nominals, ledger documents
-- and their details, pay lists, balances) that src's SQL reads.

CREATE TABLE SQSDBA.M_LEDGER (
    LEDGER varchar(12) PRIMARY KEY,
    TITLE varchar(100),
    TYPE varchar(1)
);

CREATE TABLE SQSDBA.M_CURRENCY (
    CURRENCY varchar(3) PRIMARY KEY,
    TITLE varchar(50),
    SYMBOL varchar(5)
);

CREATE TABLE SQSDBA.M_ACCOUNT (
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    TITLE varchar(100),
    CURRENCY varchar(3),
    INPUTALLOWED varchar(1),
    TAXCTRYCODE varchar(2),
    TAXNUMBER varchar(20),
    PRIMARY KEY (LEDGER, ACCOUNT)
);

CREATE TABLE SQSDBA.M_NAMEACCOUNT (
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    DEFAULTADDRESS varchar(1),
    ADDRESSNAME varchar(100),
    ADDRESS1 varchar(100),
    ADDRESS2 varchar(100),
    ADDRESS3 varchar(100),
    POSTTOWN varchar(50),
    COUNTY varchar(50),
    COUNTRY varchar(50),
    POSTCODE1 varchar(6),
    POSTCODE2 varchar(6),
    CONTACT varchar(100),
    SALUTATION varchar(50),
    EMAILADDRESS varchar(200),
    FAXNO varchar(30),
    TELEPHONE varchar(30),
    URL varchar(200),
    TAXCTRYCODE varchar(2),
    TAXNUMBER varchar(20)
);

CREATE TABLE SQSDBA.D_NAMETERMS (
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    TERMS integer NOT NULL,
    TERMMONTHS integer,
    TERMDAYS integer,
    TERMRATE numeric(9,4),
    PRIMARY KEY (LEDGER, ACCOUNT, TERMS)
);

CREATE TABLE SQSDBA.E_PERFORMANCE (
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    DATE1 timestamp,
    PRIMARY KEY (LEDGER, ACCOUNT)
);

CREATE TABLE SQSDBA.M_PERIOD (
    COMPANYCODE varchar(12) NOT NULL,
    YEARCODE varchar(4) NOT NULL,
    PERIOD varchar(2) NOT NULL,
    PERIODEND timestamp,
    PRIMARY KEY (COMPANYCODE, YEARCODE, PERIOD)
);

CREATE TABLE SQSDBA.M_NOMINAL (
    COMPANYCODE varchar(12) NOT NULL,
    NOMINAL varchar(20) NOT NULL,
    TITLE varchar(100),
    LEDGER varchar(12),
    L3LEDGER varchar(12),
    TYPE varchar(1),
    INPUTALLOWED varchar(1),
    PRIMARY KEY (COMPANYCODE, NOMINAL)
);

-- Transaction types; BUDGET = 'Y' marks the budget ones.
CREATE TABLE SQSDBA.M_TRANTYPE (
    TRANTYPE varchar(12) PRIMARY KEY,
    TITLE varchar(100),
    BUDGET varchar(1),
    DOCTYPE varchar(12),
    NOMINAL varchar(20)
);

CREATE TABLE SQSDBA.M_PROCESSTEMPLATE (
    PROCESS varchar(30) NOT NULL,
    TRANTYPE varchar(12) NOT NULL,
    CONFIGXML text,
    PRIMARY KEY (PROCESS, TRANTYPE)
);

CREATE TABLE SQSDBA.M_APBAL (
    COMPANYCODE varchar(12) NOT NULL,
    NOMINAL varchar(20) NOT NULL,
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    YEARCODE varchar(4),
    PERIOD varchar(2),
    TRANTYPE varchar(12),
    BALANCE numeric(18,2)
);

CREATE TABLE SQSDBA.M_NPBAL (
    COMPANYCODE varchar(12) NOT NULL,
    NOMINAL varchar(20) NOT NULL,
    YEARCODE varchar(4),
    PERIOD varchar(2),
    TRANTYPE varchar(12),
    BALANCE numeric(18,2)
);

-- A ledger document is DOCTYPE + DOCNUM; DSDBA.DOCUMENTS holds it as DOCTYPE || DOCNUM.
CREATE TABLE SQSDBA.M_DOCUMENT (
    COMPANYCODE varchar(12) NOT NULL,
    DOCTYPE varchar(12) NOT NULL,
    DOCNUM integer NOT NULL,
    CURRENCY varchar(3),
    PRIMARY KEY (COMPANYCODE, DOCTYPE, DOCNUM)
);

CREATE TABLE SQSDBA.D_DETAILS (
    COMPANYCODE varchar(12) NOT NULL,
    DOCTYPE varchar(12) NOT NULL,
    DOCNUM integer NOT NULL,
    DETAILLINE integer NOT NULL DEFAULT 1,
    LEDGER varchar(12),
    ACCOUNT varchar(12),
    NOMINAL varchar(20),
    YEARCODE varchar(4),
    PERIOD varchar(2),
    TRANTYPE varchar(12),
    DETAILSTATUS varchar(1),
    DESCRIPTION varchar(200),
    VALUE numeric(18,2),
    ACCCURRENCY numeric(18,2),
    UNALLOCATED numeric(18,2),
    DOCDATE timestamp,
    DUEDATE timestamp,
    HIGHDATE timestamp,
    PAYLIST varchar(12),
    USERVALUEFIELD4 numeric(18,2)
);

CREATE TABLE SQSDBA.M_PAYLIST (
    PAYLIST varchar(12) PRIMARY KEY,
    AMOUNT numeric(18,2)
);

CREATE TABLE SQSDBA.D_PAYLISTDET (
    PAYLIST varchar(12) NOT NULL,
    LEDGER varchar(12) NOT NULL,
    ACCOUNT varchar(12) NOT NULL,
    PRIMARY KEY (PAYLIST, LEDGER, ACCOUNT)
);

-- Performance titles and dates.
CREATE VIEW SQSDBA.V_PERF_DATE AS
SELECT A.LEDGER, A.ACCOUNT, A.TITLE AS PERF_TITLE, P.DATE1 AS PERF_DATE
FROM SQSDBA.M_ACCOUNT A
LEFT JOIN SQSDBA.E_PERFORMANCE P ON P.LEDGER = A.LEDGER AND P.ACCOUNT = A.ACCOUNT;
