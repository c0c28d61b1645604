-- Sample data for the company catalog (DBName, e.g. DEMO). Load after db/company.sql.
-- One company with the same customers, items and locations in the CP tables and in the PBS
-- (COMPFI00, CUSFIL00, ITMFIL00, WHSFIL00) and GP (RM00101, IV00101, IV00105, IV40700) tables,
-- so any Platform setting finds them. Work orders use tax code PTLD.

---------------------------------------------------------------------------------------------
-- CP
---------------------------------------------------------------------------------------------
INSERT INTO [SY_COMP] ([KEY_ID],[NAM]) VALUES ('1','Lakeside Mechanical Services');

-- C1001 is a contract customer (price group CONTRACT: parts 10% off list).
INSERT INTO [AR_CUST] ([CUST_NO],[NAM],[ADRS_1],[ADRS_2],[CITY],[STATE],[ZIP_COD],[PHONE_1],[CONTCT_1],[EMAIL_ADRS_1],[EMAIL_ADRS_2],[TAX_COD],[TERMS_COD],[SLS_REP],[CATEG_COD]) VALUES
 ('C1001','HARBOR VIEW APARTMENTS',  '120 HARBOR VIEW DR','BLDG B',   'PORTLAND',      'ME','04101','207-555-0141','GRACE LIN',  'glin@harborview.example.com',          'office@harborview.example.com','PTLD','NET30','RJ','CONTRACT'),
 ('C1002','MAPLE STREET BAKERY',     '48 MAPLE ST',       '',         'PORTLAND',      'ME','04102','207-555-0177','ROSA MENDEZ','rosa@maplebakery.example.com',         '',                             'PTLD','NET15','RJ','RETAIL'),
 ('C1003','NORTHGATE MEDICAL CLINIC','900 NORTHGATE RD',  'SUITE 200','SOUTH PORTLAND','ME','04106','207-555-0122','AMIR HASSAN','facilities@northgateclinic.example.com','',                             'PTLD','NET30','MK','COMMERCIAL'),
 ('C1004','RIVERSIDE SCHOOL DISTRICT','15 RIVERSIDE AVE', '',         'WESTBROOK',     'ME','04092','207-555-0160','KEVIN OSEI', 'kosei@riverside.example.org',          '',                             'PTLD','NET30','MK','COMMERCIAL');

INSERT INTO [IM_ITEM] ([ITEM_NO],[DESCR],[CATEG_COD],[SUBCAT_COD],[PRC_1],[TAX_CATEG_COD]) VALUES
 ('FLT-1620','AIR FILTER 16X20X1',     'PARTS', 'FILTER',  8.50,'STD'),
 ('BELT-A42','V-BELT A42',             'PARTS', 'BELT',   12.75,'STD'),
 ('CAP-35-5','RUN CAPACITOR 35/5 MFD', 'PARTS', 'ELEC',   24.00,'STD'),
 ('MTR-0512','BLOWER MOTOR 1/2 HP',    'PARTS', 'MOTOR', 145.00,'MACH'),
 ('REF-410A','REFRIGERANT R-410A (LB)','REFRIG','REFRIG', 18.00,'STD');

INSERT INTO [IM_LOC] ([LOC_ID],[DESCR]) VALUES
 ('MAIN','MAIN WAREHOUSE'),
 ('VAN2','SERVICE VAN 2'),
 ('VAN3','SERVICE VAN 3');

-- MAIN stocks everything, VAN2 the small parts (BETH default location), VAN3 nothing.
INSERT INTO [IM_INV] ([ITEM_NO],[LOC_ID],[QTY_ON_HND],[AVG_COST],[LST_COST],[STD_COST]) VALUES
 ('FLT-1620','MAIN',120, 5.10, 5.25, 5.00),
 ('BELT-A42','MAIN', 40, 6.40, 6.50, 6.25),
 ('CAP-35-5','MAIN', 25, 9.80,10.10, 9.50),
 ('MTR-0512','MAIN',  4,98.00,99.50,97.00),
 ('REF-410A','MAIN', 60, 9.20, 9.60, 9.00),
 ('FLT-1620','VAN2', 12, 5.10, 5.25, 5.00),
 ('BELT-A42','VAN2',  4, 6.40, 6.50, 6.25),
 ('CAP-35-5','VAN2',  3, 9.80,10.10, 9.50),
 ('REF-410A','VAN2', 10, 9.20, 9.60, 9.00);

-- "*" prices apply at any location. REF-410A has its own prices on VAN2.
INSERT INTO [IM_PRC] ([ITEM_NO],[LOC_ID],[PRC_1],[PRC_2],[PRC_3],[PRC_4],[PRC_5],[PRC_6]) VALUES
 ('FLT-1620','*',    8.50,  7.25,  7.00,  6.75,  6.50,  6.25),
 ('BELT-A42','*',   12.75, 11.50, 11.00, 10.50, 10.00,  9.50),
 ('CAP-35-5','*',   24.00, 21.50, 20.50, 19.50, 18.50, 17.50),
 ('MTR-0512','*',  145.00,135.00,130.00,125.00,120.00,115.00),
 ('REF-410A','*',   18.00, 16.50, 16.00, 15.50, 15.00, 14.50),
 ('REF-410A','VAN2',19.50, 18.00, 17.50, 17.00, 16.50, 16.00);

-- Price groups: CONTRACT customers get parts 10% off price 1. Everyone buying 12 or more
-- filters gets price 2.
INSERT INTO [IM_PRC_GRP] ([GRP_TYP],[GRP_COD],[GRP_SEQ_NO],[DESCR],[ENABLED],[CUST_FILT]) VALUES
 ('C','CONTRACT',1,'CONTRACT CUSTOMERS','Y','AR_CUST.CATEG_COD = ''CONTRACT'''),
 ('S','VOLUME',  1,'VOLUME PRICING',    'Y','');

INSERT INTO [IM_PRC_RUL] ([GRP_TYP],[GRP_COD],[RUL_SEQ_NO],[DESCR],[CUST_FILT],[ITEM_FILT],[SAL_FILT]) VALUES
 ('C','CONTRACT',1,'CONTRACT PARTS 10% OFF','','IM_ITEM.CATEG_COD = ''PARTS''',''),
 ('S','VOLUME',  1,'FILTERS BY THE CASE',   '','IM_ITEM.SUBCAT_COD = ''FILTER''','');

INSERT INTO [IM_PRC_RUL_BRK] ([GRP_TYP],[GRP_COD],[RUL_SEQ_NO],[MIN_QTY],[PRC_BASIS],[PRC_METH],[AMT_OR_PCT]) VALUES
 ('C','CONTRACT',1, 1,'1','D',10),
 ('S','VOLUME',  1,12,'2','P', 0);

-- Tax code PTLD: state 6% (3% on category MACH), city 1.5% on everything.
INSERT INTO [TAX_COD_LIN] ([TAX_COD],[LIN_SEQ_NO],[AUTH_COD],[DESCR],[TAX_CATEG_COD],[TAX_PCT]) VALUES
 ('PTLD',1,'STATE','STATE SALES TAX','*',   6.0000),
 ('PTLD',1,'STATE','STATE SALES TAX','MACH',3.0000),
 ('PTLD',2,'CITY', 'CITY SALES TAX', '*',   1.5000);

---------------------------------------------------------------------------------------------
-- PBS
---------------------------------------------------------------------------------------------
INSERT INTO [COMPFI00] ([COMP_FIL_KEY],[COMP_DSPLY_NAM]) VALUES ('1','Lakeside Mechanical Services');

INSERT INTO [CUSFIL00] ([CUST_NO],[CUST_NAM],[ADDR_1],[ADDR_2],[CITY],[STATE],[ZIPCODE],[PRIMARY_PHONE],[PRIMARY_CONTACT],[PRIMARY_EMAIL],[TAX_COD],[TERMS_COD],[SLS_REP]) VALUES
 ('C1001','HARBOR VIEW APARTMENTS',  '120 HARBOR VIEW DR','BLDG B',   'PORTLAND',      'ME','04101','207-555-0141','GRACE LIN',  'glin@harborview.example.com',          'PTLD','NET30','RJ'),
 ('C1002','MAPLE STREET BAKERY',     '48 MAPLE ST',       '',         'PORTLAND',      'ME','04102','207-555-0177','ROSA MENDEZ','rosa@maplebakery.example.com',         'PTLD','NET15','RJ'),
 ('C1003','NORTHGATE MEDICAL CLINIC','900 NORTHGATE RD',  'SUITE 200','SOUTH PORTLAND','ME','04106','207-555-0122','AMIR HASSAN','facilities@northgateclinic.example.com','PTLD','NET30','MK'),
 ('C1004','RIVERSIDE SCHOOL DISTRICT','15 RIVERSIDE AVE', '',         'WESTBROOK',     'ME','04092','207-555-0160','KEVIN OSEI', 'kosei@riverside.example.org',          'PTLD','NET30','MK');

INSERT INTO [ITMFIL00] ([ITEM_NO],[ITEM_DESC_1],[ITEM_PROD_CAT],[ITEM_PRC_1]) VALUES
 ('FLT-1620','AIR FILTER 16X20X1',     'PARTS',   8.50),
 ('BELT-A42','V-BELT A42',             'PARTS',  12.75),
 ('CAP-35-5','RUN CAPACITOR 35/5 MFD', 'PARTS',  24.00),
 ('MTR-0512','BLOWER MOTOR 1/2 HP',    'PARTS', 145.00),
 ('REF-410A','REFRIGERANT R-410A (LB)','REFRIG', 18.00);

INSERT INTO [WHSFIL00] ([WHS],[WHS_NAM]) VALUES
 ('MAIN','MAIN WAREHOUSE'),
 ('VAN2','SERVICE VAN 2'),
 ('VAN3','SERVICE VAN 3');

---------------------------------------------------------------------------------------------
-- GP (the company name is in the DYNAMICS catalog)
---------------------------------------------------------------------------------------------
INSERT INTO [RM00101] ([CUSTNMBR],[PHONE1],[CUST_NO],[PRIMARY_EMAIL]) VALUES
 ('C1001','207-555-0141','C1001','glin@harborview.example.com'),
 ('C1002','207-555-0177','C1002','rosa@maplebakery.example.com'),
 ('C1003','207-555-0122','C1003','facilities@northgateclinic.example.com'),
 ('C1004','207-555-0160','C1004','kosei@riverside.example.org');

INSERT INTO [IV00101] ([ItemNmbr],[ItemDesc],[ITMCLSCD]) VALUES
 ('FLT-1620','AIR FILTER 16X20X1',     'PARTS'),
 ('BELT-A42','V-BELT A42',             'PARTS'),
 ('CAP-35-5','RUN CAPACITOR 35/5 MFD', 'PARTS'),
 ('MTR-0512','BLOWER MOTOR 1/2 HP',    'PARTS'),
 ('REF-410A','REFRIGERANT R-410A (LB)','REFRIG');

INSERT INTO [IV00105] ([ItemNmbr],[LISTPRCE]) VALUES
 ('FLT-1620',  8.50),
 ('BELT-A42', 12.75),
 ('CAP-35-5', 24.00),
 ('MTR-0512',145.00),
 ('REF-410A', 18.00);

INSERT INTO [IV40700] ([LOCNCODE],[LOCNDSCR]) VALUES
 ('MAIN','MAIN WAREHOUSE'),
 ('VAN2','SERVICE VAN 2'),
 ('VAN3','SERVICE VAN 3');
