-- Sample data for FenbeNix Pro: company MAIN (home currency GBP), a sales ledger SL and a
-- purchase ledger PL, a few accounts, sales invoices and an order with items, a quotation,
-- print types, years 2024-2025, budgets, open ledger items for statements and a pay list.

INSERT INTO DSDBA.USERS VALUES ('MANAGER', 'System Manager'), ('JSMITH', 'John Smith');
INSERT INTO DSDBA.HOME_CURRENCY VALUES ('GBP', '£');
INSERT INTO SQSDBA.M_CURRENCY VALUES ('GBP', 'Sterling', '£'), ('EUR', 'Euro', '€');

INSERT INTO DSDBA.LEDGERS VALUES ('MAIN', 'SL', 'Sales Ledger', 'S'), ('MAIN', 'PL', 'Purchase Ledger', 'P');
INSERT INTO SQSDBA.M_LEDGER VALUES ('SL', 'Sales Ledger', 'S'), ('PL', 'Purchase Ledger', 'P');

-- Accounts
INSERT INTO DSDBA.ACCOUNTS (COMPANY, LEDGER, ACCOUNT, TITLE, CURRENCY, INPUTALLOWED, ADDRESSNAME, ADDRESS1, ADDRESS2,
    POSTTOWN, COUNTY, POSTCODE1, POSTCODE2, COUNTRY, CONTACT, SALUTATION, TELEPHONE, EMAILADDRESS, URL, TAXCTRYCODE, TAXNUMBER,
    COMMENTS, REFERENCE_1) VALUES
('MAIN', 'SL', 'ACME01', 'Acme Trading Ltd', 'GBP', 'Y', 'Acme Trading Ltd', '1 High Street', 'Northgate', 'Leeds', 'West Yorkshire',
    'LS1', '4AB', 'United Kingdom', 'Anne Archer', 'Dear Anne', '0113 496 0001', 'accounts@acme.test', 'www.acme.test', 'GB', '123456789',
    'Pays promptly', 'A1'),
('MAIN', 'SL', 'BETA02', 'Beta Retail plc', 'GBP', 'Y', 'Beta Retail plc', '22 Market Square', NULL, 'York', 'North Yorkshire',
    'YO1', '7CD', 'United Kingdom', 'Bill Brown', 'Dear Bill', '01904 496 002', 'ledger@beta.test', NULL, 'GB', '987654321', NULL, NULL),
('MAIN', 'SL', 'EURO03', 'Euro Imports GmbH', 'EUR', 'Y', 'Euro Imports GmbH', 'Hauptstrasse 5', NULL, 'Hamburg', NULL,
    '20095', NULL, 'Germany', 'Eva Engel', 'Dear Eva', '+49 40 0000', 'buchhaltung@euro.test', NULL, 'DE', 'DE111222333', NULL, NULL),
('MAIN', 'PL', 'SUPP01', 'Supply Co Ltd', 'GBP', 'Y', 'Supply Co Ltd', 'Unit 4 Trade Park', NULL, 'Bradford', 'West Yorkshire',
    'BD1', '2EF', 'United Kingdom', 'Sam Supplier', 'Dear Sam', '01274 496 004', 'sales@supply.test', NULL, 'GB', '555666777', NULL, NULL);

-- The trading account's own address for documents, beside the ledger's.
UPDATE DSDBA.ACCOUNTS SET EMAIL = 'invoices@acme.test' WHERE ACCOUNT = 'ACME01';

INSERT INTO SQSDBA.M_ACCOUNT (LEDGER, ACCOUNT, TITLE, CURRENCY, INPUTALLOWED, TAXCTRYCODE, TAXNUMBER)
SELECT LEDGER, ACCOUNT, TITLE, CURRENCY, INPUTALLOWED, TAXCTRYCODE, TAXNUMBER FROM DSDBA.ACCOUNTS;
INSERT INTO SQSDBA.M_ACCOUNT (LEDGER, ACCOUNT, TITLE, INPUTALLOWED) VALUES
('SL', 'DUMY', 'Dummy Account', 'Y'), ('PL', 'DUMY', 'Dummy Account', 'Y');
INSERT INTO SQSDBA.M_NAMEACCOUNT (LEDGER, ACCOUNT, DEFAULTADDRESS, ADDRESSNAME, ADDRESS1, ADDRESS2, ADDRESS3, POSTTOWN, COUNTY,
    COUNTRY, POSTCODE1, POSTCODE2, CONTACT, SALUTATION, EMAILADDRESS, FAXNO, TELEPHONE, URL, TAXCTRYCODE, TAXNUMBER)
SELECT LEDGER, ACCOUNT, 'Y', ADDRESSNAME, ADDRESS1, ADDRESS2, ADDRESS3, POSTTOWN, COUNTY, COUNTRY, POSTCODE1, POSTCODE2,
    CONTACT, SALUTATION, EMAILADDRESS, FAXNO, TELEPHONE, URL, TAXCTRYCODE, TAXNUMBER FROM DSDBA.ACCOUNTS;

INSERT INTO DSDBA.ACCOUNT_COMMENTS VALUES
('MAIN', 'SL', 'ACME01', '2025-01-20 10:30', 'MANAGER', 'Statement sent by e-mail'),
('MAIN', 'SL', 'ACME01', '2025-02-03 09:15', 'JSMITH', 'Promised payment of SINV1001 by Friday');
INSERT INTO DSDBA.ACCOUNT_DISCOUNTS VALUES ('SL', 'ACME01', 1, 'SD', 0, 10, 2.5);
INSERT INTO SQSDBA.D_NAMETERMS VALUES ('SL', 'ACME01', 1, 0, 10, 2.5);
INSERT INTO DSDBA.ACCOUNT_ITEMS VALUES ('MAIN', 'SL', 'ACME01', 'WIDGET', '2024-01-01', NULL, 'ACME-W1', 'Widget (Acme pack)', 48);

-- Nominals, periods and budgets
INSERT INTO DSDBA.NOMINALS VALUES
('MAIN', '1100', 'Debtors Control', 'SL', NULL, 'B', 'Y'),
('MAIN', '2100', 'Creditors Control', 'PL', NULL, 'B', 'Y'),
('MAIN', '1200', 'Bank Current Account', NULL, NULL, 'B', 'Y'),
('MAIN', '4000', 'Sales', NULL, NULL, 'T', 'Y'),
('MAIN', '5000', 'Purchases', NULL, NULL, 'T', 'Y'),
('MAIN', '7000', 'Rent', NULL, NULL, 'T', 'Y'),
('MAIN', '9999', 'Budget Contra', NULL, NULL, 'B', 'Y');
INSERT INTO SQSDBA.M_NOMINAL SELECT COMPANY, NOMINAL, TITLE, LEDGER, L3LEDGER, NOMINAL_TYPE, INPUTALLOWED FROM DSDBA.NOMINALS;
INSERT INTO DSDBA.POSTING_NOMINALS VALUES ('MAIN', 'SL', '1100'), ('MAIN', 'PL', '2100');

INSERT INTO SQSDBA.M_PERIOD
SELECT 'MAIN', y::text, lpad(m::text, 2, '0'), make_date(y, m, 1) + interval '1 month' - interval '1 day'
FROM generate_series(2024, 2025) y, generate_series(1, 12) m;
INSERT INTO SQSDBA.M_PERIOD VALUES ('MAIN', '2024', '00', '2024-01-01'), ('MAIN', '2025', '00', '2025-01-01');
INSERT INTO DSDBA.PERIOD SELECT COMPANYCODE, YEARCODE, PERIOD, PERIODEND FROM SQSDBA.M_PERIOD;

INSERT INTO SQSDBA.M_TRANTYPE VALUES
('ACT', 'Actuals', 'N', NULL, NULL),
('BUD', 'Budget', 'Y', 'BUDG', '9999'),
('FCST', 'Forecast', 'Y', 'BUDG', '9999');
INSERT INTO SQSDBA.M_PROCESSTEMPLATE VALUES
('BUDGET_NOM', 'BUD', '<CONFIG><DOCTYPE>BUDG</DOCTYPE><NOMINAL>9999</NOMINAL></CONFIG>'),
('BUDGET_NOM', 'FCST', '<CONFIG><DOCTYPE>BUDG</DOCTYPE><NOMINAL>9999</NOMINAL></CONFIG>');
-- The ledger's budget documents (against the contra nominal 9999) and the balances they make.
INSERT INTO SQSDBA.M_DOCUMENT VALUES
('MAIN', 'BUDG', 1, 'GBP'), ('MAIN', 'BUDG', 2, 'GBP'), ('MAIN', 'BUDG', 3, 'GBP'), ('MAIN', 'BUDG', 4, 'GBP'), ('MAIN', 'BUDG', 5, 'GBP');
INSERT INTO SQSDBA.D_DETAILS (COMPANYCODE, DOCTYPE, DOCNUM, DETAILLINE, LEDGER, ACCOUNT, NOMINAL, YEARCODE, PERIOD, TRANTYPE, DETAILSTATUS,
    DESCRIPTION, VALUE, ACCCURRENCY, UNALLOCATED, DOCDATE, DUEDATE)
SELECT 'MAIN', 'BUDG', d, l, lg, a, n, '2025', p, 'BUD', 'O', 'Budget Posting', v, v, v, PERIODEND, PERIODEND FROM (VALUES
(1, 1, NULL, NULL, '4000', '01', -10000), (1, 2, NULL, 'DUMY', '9999', '01', 10000),
(2, 1, NULL, NULL, '4000', '02', -12000), (2, 2, NULL, 'DUMY', '9999', '02', 12000),
(3, 1, NULL, NULL, '7000', '01', 1500), (3, 2, NULL, 'DUMY', '9999', '01', -1500),
(4, 1, NULL, NULL, '7000', '02', 1500), (4, 2, NULL, 'DUMY', '9999', '02', -1500),
(5, 1, 'SL', 'ACME01', '1100', '01', 2500), (5, 2, NULL, 'DUMY', '9999', '01', -2500)) AS t(d, l, lg, a, n, p, v)
JOIN SQSDBA.M_PERIOD ON COMPANYCODE = 'MAIN' AND YEARCODE = '2025' AND PERIOD = p;
INSERT INTO SQSDBA.M_NPBAL VALUES
('MAIN', '4000', '2025', '01', 'BUD', -10000), ('MAIN', '4000', '2025', '02', 'BUD', -12000),
('MAIN', '7000', '2025', '01', 'BUD', 1500), ('MAIN', '7000', '2025', '02', 'BUD', 1500),
('MAIN', '1100', '2025', '01', 'BUD', 2500), ('MAIN', '9999', '2025', '01', 'BUD', 6000), ('MAIN', '9999', '2025', '02', 'BUD', 10500);
INSERT INTO SQSDBA.M_APBAL VALUES ('MAIN', '1100', 'SL', 'ACME01', '2025', '01', 'BUD', 2500);
INSERT INTO DSDBA.BUDGETS_NOMINALS VALUES ('MAIN', 'BUD', '2025', '01', '4000', -10000), ('MAIN', 'BUD', '2025', '01', '7000', 1500);
INSERT INTO DSDBA.BUDGETS_ACCOUNTS VALUES ('MAIN', 'BUD', '2025', '01', '1100', 'SL', 'ACME01', 2500);

-- Lookups for the document print queries
INSERT INTO DSDBA.DOC_TYPES VALUES ('SI', 'SA', 'Sales Invoice'), ('SC', 'SA', 'Sales Credit Note'),
    ('SO', 'SA', 'Sales Order'), ('PO', 'PU', 'Purchase Order'), ('QT', 'SA', 'Quotation');
INSERT INTO DSDBA.DOC_STATUS VALUES ('O', 'Open'), ('A', 'Authorised'), ('I', 'Invoiced'), ('P', 'Posted'), ('ZZ', 'Cancelled');
INSERT INTO DSDBA.DOC_ITEM_STATUS VALUES ('O', 'Open'), ('D', 'Delivered'), ('I', 'Invoiced');
INSERT INTO DSDBA.DEPARTMENTS VALUES ('MAIN', 'SLS', 'Sales Office');
INSERT INTO DSDBA.DIVISIONS VALUES ('MAIN', 'NTH', 'Northern Division');
INSERT INTO DSDBA.COUNTRIES VALUES (1, 'United Kingdom', 'GB'), (2, 'Germany', 'DE');
INSERT INTO DSDBA.DELIVERY_MSGS VALUES ('1', 'Delivered at place', 'CARR');
INSERT INTO DSDBA.TRANSPORT_MSGS VALUES ('3', 'Road transport');
INSERT INTO DSDBA.PAYMENT_TERMS VALUES ('MAIN', '30D', 'Payment due 30 days from invoice date');
INSERT INTO DSDBA.UNITS_OF_MEASURE VALUES ('EA', 'EA', 'ea', 'Each', 1), ('BOX10', 'BOX', 'box', 'Box of 10', 10);
INSERT INTO DSDBA.STOCK_LOCATIONS VALUES ('MAIN', 'WH1', 'Main Warehouse', NULL), ('MAIN', 'WH1A', 'Main Warehouse bay A', 'WH1');
INSERT INTO DSDBA.ADDRESSES VALUES
('1', 'ACME-HQ', 'Acme Trading Ltd', '1 High Street', 'Northgate', NULL, 'Leeds', 'West Yorkshire', 'LS1 4AB', 'United Kingdom'),
('2', 'ACME-DEPOT', 'Acme Depot', '9 Canal Road', NULL, NULL, 'Leeds', 'West Yorkshire', 'LS12 6GH', 'United Kingdom');
INSERT INTO PCSDBA.M_CONTACTS VALUES (1, 'Anne Archer'), (2, 'Bill Brown');

INSERT INTO DSDBA.ITEMS VALUES
('MAIN', 'WIDGET', 'EA', 'EA', 'EA', 'W-100', 'Blue', 'Steel', NULL, NULL, NULL, NULL, '73269098', 'N', '5012345678900'),
('MAIN', 'GADGET', 'EA', 'EA', 'EA', 'G-200', 'Red', 'Plastic', NULL, NULL, NULL, NULL, '39269097', 'N', '5012345678917'),
('MAIN', 'CARR', 'EA', 'EA', 'EA', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 'Y', NULL);
INSERT INTO DSDBA.ITEM_GROUPS VALUES ('MAIN', 'SA', 1, NULL, NULL), ('MAIN', 'PU', 1, NULL, NULL);
INSERT INTO DSDBA.MODULE_ITEMS (COMPANY, ITEM_ID, MODULE, GROUP_ID, DESCRIPTION, RETAIL_PRICE) VALUES
('MAIN', 'WIDGET', 'SA', 1, 'Widget', 60), ('MAIN', 'GADGET', 'SA', 1, 'Gadget', 120), ('MAIN', 'CARR', 'SA', 1, 'Carriage', 0),
('MAIN', 'WIDGET', 'PU', 1, 'Widget', NULL);
INSERT INTO DSDBA.STOCKLOCATION_ITEM VALUES ('MAIN', 'WH1', 'WH1A', 'WIDGET');

-- Documents: two sales invoices from one order, and a purchase order
INSERT INTO DSDBA.DOCUMENTS (COMPANY, DOCUMENT_NO, DOCUMENT_TYPE, DOCUMENT_TITLE, DOCUMENT_DATE, DELIVERY_DATE, DEPARTMENT, DIVISION,
    REFERENCE, REFERENCE_6, DELIVERY_REFERENCE, COMMENTS, STATUS, INVOICE_STATUS, POSTED_DATE, DUE_DATE, CREATED_DATE, CREATOR,
    AUTHORISOR, AUTHORISED_DATE, LEDGER, NOMINAL, ACCOUNT, ACCOUNT_TITLE, HOME_NET_VALUE, NET_RETAIL_VALUE, TRADE_DISCOUNT,
    VAT_CODE_RATE1, VAT_TOTAL_RATE1, DOCUMENT_NET_VALUE, DOCUMENT_CURRENCY, DOCUMENT_VAT_TOTAL_RATE1, HOME_CURRENCY, DOCUMENT_EXCH_RATE,
    STOCK_LOCATION, DELIVERY_TERMS, TRANSPORT, COUNTRY_OF_ORIGIN, PARENT_DOCUMENT_NO, COPIES_PRINTED, PAYMENT_TERM_CODE, CONTACT_ID,
    ADDRESS_ID, ADDRESS_NAME, ADDRESS1, ADDRESS2, POST_TOWN, COUNTY, POST_CODE, COUNTRY,
    DELY_ADDRESS_ID, DELY_ADDRESS_NAME, DELY_ADDRESS1, DELY_POST_TOWN, DELY_COUNTY, DELY_POST_CODE, DELY_COUNTRY,
    INV_ADDRESS_ID, INV_ADDRESS_NAME, INV_ADDRESS1, INV_ADDRESS2, INV_POST_TOWN, INV_COUNTY, INV_POST_CODE, INV_COUNTRY) VALUES
('MAIN', 'SORD1001', 'SO', 'Sales Order', '2025-01-10', '2025-01-14', 'SLS', 'NTH', 'ACME-PO-4471', 'PO-4471', NULL,
    'Deliver to the depot', 'I', 'I', NULL, NULL, '2025-01-10', 'JSMITH', 'MANAGER', '2025-01-10', 'SL', '4000', 'ACME01',
    'Acme Trading Ltd', 1500, 1800, 0, 'S', 300, 1500, 'GBP', 300, 'GBP', 1, 'WH1', '1', '3', 1, NULL, 1, '30D', 1,
    '1', 'Acme Trading Ltd', '1 High Street', 'Northgate', 'Leeds', 'West Yorkshire', 'LS1 4AB', 'United Kingdom',
    '2', 'Acme Depot', '9 Canal Road', 'Leeds', 'West Yorkshire', 'LS12 6GH', 'United Kingdom',
    '1', 'Acme Trading Ltd', '1 High Street', 'Northgate', 'Leeds', 'West Yorkshire', 'LS1 4AB', 'United Kingdom'),
('MAIN', 'SINV1001', 'SI', 'Sales Invoice', '2025-01-15', '2025-01-14', 'SLS', 'NTH', 'ACME-PO-4471', 'PO-4471', 'DN-881',
    'Thank you for your order', 'P', 'P', '2025-01-15', '2025-02-14', '2025-01-15', 'JSMITH', 'MANAGER', '2025-01-15', 'SL', '4000',
    'ACME01', 'Acme Trading Ltd', 1000, 1200, 0, 'S', 200, 1000, 'GBP', 200, 'GBP', 1, 'WH1', '1', '3', 1, 'SORD1001', 0, '30D', 1,
    '1', 'Acme Trading Ltd', '1 High Street', 'Northgate', 'Leeds', 'West Yorkshire', 'LS1 4AB', 'United Kingdom',
    '2', 'Acme Depot', '9 Canal Road', 'Leeds', 'West Yorkshire', 'LS12 6GH', 'United Kingdom',
    '1', 'Acme Trading Ltd', '1 High Street', 'Northgate', 'Leeds', 'West Yorkshire', 'LS1 4AB', 'United Kingdom'),
('MAIN', 'SINV1002', 'SI', 'Sales Invoice', '2025-02-05', '2025-02-04', 'SLS', 'NTH', 'ACME-PO-4471', 'PO-4471', 'DN-902',
    NULL, 'P', 'P', '2025-02-05', '2025-03-07', '2025-02-05', 'JSMITH', 'MANAGER', '2025-02-05', 'SL', '4000',
    'ACME01', 'Acme Trading Ltd', 500, 600, 0, 'S', 100, 500, 'GBP', 100, 'GBP', 1, 'WH1', '1', '3', 1, 'SORD1001', 2, '30D', 1,
    '1', 'Acme Trading Ltd', '1 High Street', 'Northgate', 'Leeds', 'West Yorkshire', 'LS1 4AB', 'United Kingdom',
    '2', 'Acme Depot', '9 Canal Road', 'Leeds', 'West Yorkshire', 'LS12 6GH', 'United Kingdom',
    '1', 'Acme Trading Ltd', '1 High Street', 'Northgate', 'Leeds', 'West Yorkshire', 'LS1 4AB', 'United Kingdom'),
('MAIN', 'PORD1001', 'PO', 'Purchase Order', '2025-01-05', '2025-01-09', 'SLS', 'NTH', 'REQ-17', NULL, NULL,
    NULL, 'A', 'O', NULL, NULL, '2025-01-05', 'MANAGER', 'MANAGER', '2025-01-05', 'PL', '5000', 'SUPP01',
    'Supply Co Ltd', 400, NULL, 0, 'S', 80, 400, 'GBP', 80, 'GBP', 1, 'WH1', '1', '3', 1, NULL, 0, '30D', NULL,
    NULL, 'Supply Co Ltd', 'Unit 4 Trade Park', NULL, 'Bradford', 'West Yorkshire', 'BD1 2EF', 'United Kingdom',
    NULL, 'Main Warehouse', '1 Mill Lane', 'Leeds', 'West Yorkshire', 'LS2 1AA', 'United Kingdom',
    NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL);

INSERT INTO DSDBA.DOCUMENT_ITEMS (COMPANY, DOCUMENT_NO, ITEM_ID, REPLICA_ITEM_SEQ, LINE_NO, DESCRIPTION, PRINT_DESCRIPTION,
    DELIVERY_DATE, REFERENCE, DEPARTMENT, ACCOUNT, NOMINAL, STATUS, INVOICE_STATUS, QUANTITY, DELIVERED_QUANTITY, OUTSTANDING_QTY,
    PRICE, DOCUMENT_PRICE, ORIGINAL_NET_PRICE, TRADE_DISCOUNT, NET_RETAIL_PRICE, HOME_NET_VALUE, DOCUMENT_NET_VALUE, TAX_CODE,
    TAX_RATE, VAT_VALUE, DOCUMENT_VAT_VALUE, UOM_CODE, STOCK_SUBLOCATION, MASS, COUNTRY_OF_ORIGIN, COMMODITY_CODE, PARENT_DOCUMENT_NO) VALUES
('MAIN', 'SORD1001', 'WIDGET', 1, 1, 'Widget', NULL, '2025-01-14', 'L1', 'SLS', 'ACME01', '4000', 'I', 'I', 20, 20, 0,
    50, 50, 50, 0, 60, 1000, 1000, 'S', 0.2, 200, 200, 'EA', 'WH1A', 2.5, 1, '73269098', NULL),
('MAIN', 'SORD1001', 'GADGET', 1, 2, 'Gadget', 'Gadget, red', '2025-01-14', 'L2', 'SLS', 'ACME01', '4000', 'I', 'I', 5, 5, 0,
    100, 100, 100, 0, 120, 500, 500, 'S', 0.2, 100, 100, 'EA', 'WH1A', 1.0, 1, '39269097', NULL),
('MAIN', 'SINV1001', 'WIDGET', 1, 1, 'Widget', NULL, '2025-01-14', 'L1', 'SLS', 'ACME01', '4000', 'I', 'I', 10, 10, 0,
    50, 50, 50, 0, 60, 500, 500, 'S', 0.2, 100, 100, 'EA', 'WH1A', 1.25, 1, '73269098', 'SORD1001'),
('MAIN', 'SINV1001', 'GADGET', 1, 2, 'Gadget', 'Gadget, red', '2025-01-14', 'L2', 'SLS', 'ACME01', '4000', 'I', 'I', 5, 5, 0,
    100, 100, 100, 0, 120, 500, 500, 'S', 0.2, 100, 100, 'EA', 'WH1A', 1.0, 1, '39269097', 'SORD1001'),
('MAIN', 'SINV1002', 'WIDGET', 1, 1, 'Widget', NULL, '2025-02-04', 'L1', 'SLS', 'ACME01', '4000', 'I', 'I', 10, 10, 0,
    50, 50, 50, 0, 60, 500, 500, 'S', 0.2, 100, 100, 'EA', 'WH1A', 1.25, 1, '73269098', 'SORD1001'),
('MAIN', 'PORD1001', 'WIDGET', 1, 1, 'Widget', NULL, '2025-01-09', NULL, 'SLS', 'SUPP01', '5000', 'O', 'O', 20, 0, 20,
    20, 20, 20, 0, NULL, 400, 400, 'S', 0.2, 80, 80, 'EA', 'WH1A', 2.5, 1, '73269098', NULL);
INSERT INTO PCSDBA.D_DOCUMENT_COMMENTS VALUES
('MAIN', 'SINV', 1001, 1, 'EXTERNAL', 'Goods remain our property until paid for in full.'),
('MAIN', 'QUOT', 1001, 1, 'EXTERNAL', 'Prices held for 30 days.');

-- A quotation with items, clauses and comments
INSERT INTO PCSDBA.M_QUOTATIONS (COMPANY, QUOTATION_NO, REVISION_NO, DOCUMENT_TYPE, DOCUMENT_TITLE, QUOTATION_DATE, DELIVERY_DATE,
    DEPARTMENT, DIVISION, REFERENCE, STATUS, CREATED_DATE, AUTHORISATION_DATE, CREATED_BY, AUTHORISED_BY, SALES_PERSON, VALIDITY_DAYS,
    LEDGER, ACCOUNT, HOME_NET_VALUE, TRADE_DISCOUNT, VAT_CODE_RATE1, VAT_TOTAL_RATE1, DOCUMENT_NET_VALUE, DOCUMENT_CURRENCY,
    DOCUMENT_VAT_TOTAL_RATE1, HOME_CURRENCY, DOCUMENT_EXCH_RATE, DELIVERY_TERMS, TRANSPORT, COUNTRY_OF_ORIGIN, COPIES_PRINTED,
    ADDRESS_NAME, ADDRESS1, POST_TOWN, POST_CODE, COUNTRY, DELY_ADDRESS_NAME, DELY_ADDRESS1, DELY_POST_TOWN, DELY_POST_CODE,
    INV_ADDRESS_NAME, INV_ADDRESS1, INV_POST_TOWN, INV_POST_CODE) VALUES
('MAIN', 'QUOT1001', 1, 'QT', 'Quotation', '2025-03-01', '2025-03-20', 'SLS', 'NTH', 'Spring range', 'A', '2025-03-01',
    '2025-03-02', 'JSMITH', 'MANAGER', 'John Smith', 30, 'SL', 'BETA02', 1100, 0, 'S', 220, 1100, 'GBP', 220, 'GBP', 1, '1', '3', 1, 0,
    'Beta Retail plc', '22 Market Square', 'York', 'YO1 7CD', 'United Kingdom', 'Beta Retail plc', '22 Market Square', 'York',
    'YO1 7CD', 'Beta Retail plc', '22 Market Square', 'York', 'YO1 7CD'),
('MAIN', 'QUOT1001', 2, 'QT', 'Quotation', '2025-03-10', '2025-03-30', 'SLS', 'NTH', 'Spring range', 'A', '2025-03-10',
    '2025-03-10', 'JSMITH', 'MANAGER', 'John Smith', 30, 'SL', 'BETA02', 900, 0, 'S', 180, 900, 'GBP', 180, 'GBP', 1, '1', '3', 1, 0,
    'Beta Retail plc', '22 Market Square', 'York', 'YO1 7CD', 'United Kingdom', 'Beta Retail plc', '22 Market Square', 'York',
    'YO1 7CD', 'Beta Retail plc', '22 Market Square', 'York', 'YO1 7CD');
INSERT INTO PCSDBA.D_QUOTATION_ITEMS (QUOTATION_NO, REVISION_NO, COMPANY, ITEM_ID, REPLICA_ITEM_SEQ, LINE_NO, SPOOF_ITEM,
    DESCRIPTION, STATUS, QUANTITY, PRICE, DOCUMENT_PRICE, ORIGINAL_NET_PRICE, TRADE_DISCOUNT, HOME_NET_VALUE, DOCUMENT_NET_VALUE,
    TAX_CODE, TAX_RATE, VAT_VALUE, DOCUMENT_VAT_VALUE, UOM_CODE, MASS) VALUES
('QUOT1001', 1, 'MAIN', 'WIDGET', 1, 1, 'N', 'Widget', 'O', 10, 50, 50, 50, 0, 500, 500, 'S', 0.2, 100, 100, 'EA', 1.25),
('QUOT1001', 1, 'MAIN', 'GADGET', 1, 2, 'N', 'Gadget', 'O', 5, 120, 120, 120, 0, 600, 600, 'S', 0.2, 120, 120, 'EA', 1.0),
('QUOT1001', 2, 'MAIN', 'WIDGET', 1, 1, 'N', 'Widget', 'O', 20, 45, 45, 45, 0, 900, 900, 'S', 0.2, 180, 180, 'EA', 2.5);
INSERT INTO PCSDBA.D_QUOTATION_CLAUSES VALUES
('QUOT1001', 1, 1, 'This quotation is valid for 30 days.'),
('QUOT1001', 1, 2, 'Delivery within 10 working days of order.');
INSERT INTO PCSDBA.D_QUOTATION_COMMENTS VALUES
('QUOT1001', 1, 1, 'Y', 'Volume discounts available on request.'),
('QUOT1001', 1, 2, 'N', 'Customer asked for red gadgets.');

-- Print types, one per template kind. Text templates are read from PCSDBA by clsUDO and from
-- DSDBA by clsNewUDO, so the text type is in both tables with the same number. Quotations print
-- as type QT. After a block tag (Start_Table, End_Table, ...) the engines skip two characters and,
-- but in .html output, the format's newline: so the text and XML templates have a blank line after
-- each block tag, the RTF one "\par " and the line end. The RTF newline keeps the space that ends
-- the control word, as both engines need it.
INSERT INTO DSDBA.PRINT_TYPE_FORMATS VALUES
(1, 'Text', 'TXT', 'Y', E'\r\n', '<<', '>>'),
(2, 'Rich text (Word)', 'RTF', 'Y', '\par ', '<<', '>>'),
(3, 'XML', 'XML', 'N', E'\r\n', '<<', '>>'),
(4, 'HTML', 'HTM', 'Y', '<Br>', '<<', '>>');
INSERT INTO DSDBA.PRINT_TYPE_FORMAT_REPLACEMENTS VALUES
(1, E'\t', ' '),
(2, '\', '\\'), (2, '{', '\{'), (2, '}', '\}'),
(3, '&', '&amp;'), (3, '<', '&lt;'), (3, '>', '&gt;'),
(4, '&', '&amp;'), (4, '<', '&lt;'), (4, '>', '&gt;');
INSERT INTO PCSDBA.S_PRINT_TYPE_FORMATS VALUES (1, 'Excel', 'XLSX', E'\n', '<<', '>>'), (2, 'Text', 'TXT', E'\r\n', '<<', '>>');

INSERT INTO DSDBA.PRINT_TYPES (COMPANY, DOCUMENT_TYPE, SEQNO, DESCRIPTION, UDO_FILENAME, HEADER_ROWS, PRICE_FORMAT, QUANTITY_FORMAT,
    DATE_FORMAT, SORT_ORDER, PRINT_TYPE_FORMAT) VALUES
('MAIN', 'SI', 1, 'Invoice (text)', 'templates/Invoice.txt', 0, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 1),
('MAIN', 'SI', 2, 'Invoice (Word)', 'templates/Invoice.rtf', 0, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 2),
('MAIN', 'SI', 3, 'Invoice (XML, electronic)', 'templates/Invoice.xml', 0, '0.00', '0', 'yyyy-MM-dd', 'L', 3),
('MAIN', 'SI', 4, 'Invoice (HTML)', 'templates/Invoice.html', 0, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 4),
('MAIN', 'SO', 1, 'Order acknowledgement (text)', 'templates/Order.txt', 0, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 1),
('MAIN', 'QT', 1, 'Quotation (text)', 'templates/Quotation.txt', 0, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 1);
INSERT INTO PCSDBA.PRINT_TYPES (COMPANY, DOCUMENT_TYPE, SEQNO, DESCRIPTION, UDO_FILENAME, HEADER_ROWS, PRICE_FORMAT, QUANTITY_FORMAT,
    DATE_FORMAT, SORT_ORDER, PRINT_TYPE_FORMAT) VALUES
('MAIN', 'SI', 1, 'Invoice (text)', 'templates/Invoice.txt', 0, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 2),
('MAIN', 'SI', 5, 'Invoice (Excel)', 'templates/Invoice.xlsx', 7, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 1),
('MAIN', 'SO', 1, 'Order acknowledgement (text)', 'templates/Order.txt', 0, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 2),
('MAIN', 'QT', 1, 'Quotation (text)', 'templates/Quotation.txt', 0, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 2),
('MAIN', 'QT', 5, 'Quotation (Excel)', 'templates/Quotation.xlsx', 7, '###,##0.00', '###,##0', 'dd/MM/yyyy', 'L', 1);

INSERT INTO PCSDBA.M_MESSAGE_MASTERS VALUES
(1, 'Invoice covering e-mail', 'MANAGER', 'N', 'N', 'N', 'A', 'EN', 'E'),
(2, 'Overdue account reminder', 'MANAGER', 'N', 'Y', 'N', 'A', 'EN', 'E'),
(3, 'Quotation covering e-mail', 'JSMITH', 'Y', 'N', 'Y', 'A', 'EN', 'E');

-- Ledger documents for statements: ACME01 has an open invoice, a part-paid invoice, a credit
-- note and a paid receipt; EURO03 has a euro invoice. Status O open, Z part allocated, P paid.
INSERT INTO SQSDBA.M_DOCUMENT VALUES
('MAIN', 'SINV', 1001, 'GBP'), ('MAIN', 'SINV', 1002, 'GBP'), ('MAIN', 'SCRN', 1001, 'GBP'), ('MAIN', 'SRCT', 1001, 'GBP'),
('MAIN', 'SINV', 1003, 'GBP'), ('MAIN', 'SINV', 1004, 'EUR'), ('MAIN', 'PINV', 2001, 'GBP'), ('MAIN', 'PINV', 2002, 'GBP');
INSERT INTO SQSDBA.D_DETAILS (COMPANYCODE, DOCTYPE, DOCNUM, LEDGER, ACCOUNT, NOMINAL, YEARCODE, PERIOD, TRANTYPE, DETAILSTATUS,
    DESCRIPTION, VALUE, ACCCURRENCY, UNALLOCATED, DOCDATE, DUEDATE, HIGHDATE, PAYLIST) VALUES
('MAIN', 'SINV', 1001, 'SL', 'ACME01', '1100', '2025', '01', 'ACT', 'O', 'Invoice SINV1001', 1200, 1200, 1200, '2025-01-15', '2025-02-14', NULL, NULL),
('MAIN', 'SINV', 1002, 'SL', 'ACME01', '1100', '2025', '02', 'ACT', 'Z', 'Invoice SINV1002', 600, 600, 200, '2025-02-05', '2025-03-07', '2025-02-20', NULL),
('MAIN', 'SCRN', 1001, 'SL', 'ACME01', '1100', '2025', '02', 'ACT', 'O', 'Credit note SCRN1001', -120, -120, -120, '2025-02-10', '2025-02-10', NULL, NULL),
('MAIN', 'SRCT', 1001, 'SL', 'ACME01', '1100', '2025', '02', 'ACT', 'P', 'Receipt', -400, -400, 0, '2025-02-20', '2025-02-20', '2025-02-20', NULL),
('MAIN', 'SINV', 1003, 'SL', 'BETA02', '1100', '2024', '11', 'ACT', 'O', 'Invoice SINV1003', 240, 240, 240, '2024-11-12', '2024-12-12', NULL, NULL),
('MAIN', 'SINV', 1004, 'SL', 'EURO03', '1100', '2025', '01', 'ACT', 'O', 'Invoice SINV1004', 850, 1000, 1000, '2025-01-20', '2025-02-19', NULL, NULL),
('MAIN', 'PINV', 2001, 'PL', 'SUPP01', '2100', '2025', '01', 'ACT', 'O', 'Supplier invoice 7781', -480, -480, -480, '2025-01-12', '2025-02-11', NULL, 'PL001'),
('MAIN', 'PINV', 2002, 'PL', 'SUPP01', '2100', '2025', '02', 'ACT', 'O', 'Supplier invoice 7790', -240, -240, -240, '2025-02-02', '2025-03-04', NULL, 'PL001');
INSERT INTO SQSDBA.M_PAYLIST VALUES ('PL001', 720);
INSERT INTO SQSDBA.D_PAYLISTDET VALUES ('PL001', 'PL', 'SUPP01');

-- Purchase orders of the stock system (clsUDOQueries) and a week of staff whereabouts
INSERT INTO dbo.M_Contract VALUES ('C100');
INSERT INTO dbo.M_Suppliers VALUES (1, 'Supply Co Ltd', 'Unit 4 Trade Park, Bradford', 'BD1 2EF', 'PL', 'SUPP01', 'Sam Supplier',
    '01274 496 004', NULL);
INSERT INTO dbo.M_Employees VALUES ('jsmith');
INSERT INTO dbo.D_Documents (Document_No, Document_Date, Delivery_Date, DELIVERY_REFERENCE, SEP_COMMENTS, Status, Created_Date,
    Creator, LEDGER, ACCOUNT, ContractNo, SupplierID, DeliveryID, IDType) VALUES
(5001, '2025-03-03', '2025-03-10', 'Site 12', 'Leave at the site office', 'Open', '2025-03-03', 'jsmith', 'PL', 'SUPP01', 'C100', 1,
    '2', 'Address');
INSERT INTO dbo.D_Document_Items VALUES
(5001, 'WIDGET', 'Widget', 'Blue only', 20, 20, 'EA', 'W-100', '5012345678900', 'WH1A');
INSERT INTO dbo.D_Whereabouts (PlanStartDate, Supervisor, Employee, AEM, Customer, "iEng", "MonDesc", "MonSite", "MonEng",
    "TueDesc", "TueSite", "TueEng", "MonOS", "TueOS", "MoncP", "TuecP") VALUES
('2025-03-03', 'MANAGER', 'JSMITH', 'AEM1', 'ACME01', 1, 'Installation', 'Acme Depot', 'John Smith',
    'Service visit', 'Beta Retail', 'John Smith', false, false, 1, 2);

-- A requirement for BETA02, and works order WORD1001 (gadgets made from widgets): an update with
-- its parent and component lines, the widgets allocated to it and a finishing issue of widgets.
INSERT INTO PCSDBA.D_REQUIREMENTS (REQUIREMENT_ID, REQUIREMENT_BATCH, COMPANY, ITEM_ID, REPLICA_ITEM_SEQ, ITEM_REFERENCE,
    DESCRIPTION, QUANTITY, PRICE, REQUIRED_DATE, EXPIRY_DATE, CREATE_USER, LEDGER, ACCOUNT, REFERENCE) VALUES
(1, 0, 'MAIN', 'WIDGET', 1, 'R1', 'Widget', 40, 50, '2025-04-01', '2025-04-30', 'JSMITH', 'SL', 'BETA02', 'Spring range');
INSERT INTO DSDBA.MODULE_ITEMS (COMPANY, ITEM_ID, MODULE, DESCRIPTION) VALUES ('MAIN', 'WIDGET', 'ST', 'Widget');
INSERT INTO DSDBA.WRKS_ORD_UPDATES VALUES ('WORD1001', 1, '2025-03-05', '2025-03-03', '2025-03-05', 'O', 'First gadgets made');
INSERT INTO DSDBA.WRKS_ORD_UPD_ITEMS VALUES
('WORD1001', 1, 'GADGET', 1, 'GADGET', 1, 'Gadget', 10, 4, 6, 'EA', 100),
('WORD1001', 1, 'GADGET', 1, 'WIDGET', 1, 'Widget', 20, 8, 12, 'EA', NULL);
INSERT INTO DSDBA.WORKS_ORDER_ALLOCS VALUES ('MAIN', 'WORD1001', 'WIDGET', 20, 'EA');
INSERT INTO PCSDBA.D_DOCUMENT_ITEM_FINISHING VALUES ('MAIN', 'WORD1001', 'GADGET', 1, 0, 'WIDGET', 8, NULL);
