-- Company (accounting) catalog: the database named by DBName (e.g. DEMO), and DBName2..5 when
-- several companies are offered at login. Every table and column the code of the site names on a
-- connection whose Initial Catalog is Session("DBName"), for the three platforms that the
-- Platform setting selects:
--   CP  (default): SY_COMP, AR_CUST, IM_ITEM, IM_INV, IM_LOC, IM_PRC, IM_PRC_GRP, IM_PRC_RUL,
--                  IM_PRC_RUL_BRK, and TAX_COD_LIN (read by clsUtilities.CalcTaxAmts)
--   PBS:           COMPFI00, CUSFIL00, ITMFIL00, WHSFIL00
--   GP:            RM00101, IV00101, IV00105, IV40700 (the company name is in DYNAMICS.SY01500)
-- Columns are spelled as the code spells them (GP ItemNmbr / ItemDesc in mixed case).

---------------------------------------------------------------------------------------------
-- CP
---------------------------------------------------------------------------------------------

-- Company record. The login page shows NAM of KEY_ID "1".
CREATE TABLE [SY_COMP] (
    [KEY_ID] char(1)     NOT NULL,
    [NAM]    varchar(40) NOT NULL,
    PRIMARY KEY ([KEY_ID])
);

-- Customers. CATEG_COD is not named by the code. Price-group and price-rule filters
-- (IM_PRC_GRP.CUST_FILT, IM_PRC_RUL.CUST_FILT) test it as AR_CUST.CATEG_COD.
CREATE TABLE [AR_CUST] (
    [CUST_NO]      varchar(15) NOT NULL,
    [NAM]          varchar(40),
    [ADRS_1]       varchar(40),
    [ADRS_2]       varchar(40),
    [CITY]         varchar(30),
    [STATE]        varchar(10),
    [ZIP_COD]      varchar(15),
    [PHONE_1]      varchar(25),
    [CONTCT_1]     varchar(40),
    [EMAIL_ADRS_1] varchar(60),
    [EMAIL_ADRS_2] varchar(60),
    [TAX_COD]      varchar(10),       -- becomes WORK_ORDER.TAX_CODE on WOEnter
    [TERMS_COD]    varchar(10),
    [SLS_REP]      varchar(10),
    [CATEG_COD]    varchar(10),
    PRIMARY KEY ([CUST_NO])
);

-- Items. PRC_1 is the list price. TAX_CATEG_COD picks the TAX_COD_LIN rows of a part.
-- Keep DESCR, CATEG_COD and PRC_1 out of IM_INV: the item lookup joins the two tables and
-- names those columns unqualified.
CREATE TABLE [IM_ITEM] (
    [ITEM_NO]       varchar(20) NOT NULL,
    [DESCR]         varchar(40) NOT NULL,   -- Trim() on WOParts: not NULL
    [CATEG_COD]     varchar(10),
    [SUBCAT_COD]    varchar(10),
    [PRC_1]         decimal(12,2) NOT NULL, -- copied into a TextBox: not NULL
    [TAX_CATEG_COD] varchar(10),
    PRIMARY KEY ([ITEM_NO])
);

-- Stock locations.
CREATE TABLE [IM_LOC] (
    [LOC_ID] varchar(10) NOT NULL,
    [DESCR]  varchar(40),
    PRIMARY KEY ([LOC_ID])
);

-- Stock of an item at a location, with its costs (the costs are assigned to Doubles: not NULL).
-- QTY_ON_HND is not named by the code.
CREATE TABLE [IM_INV] (
    [ITEM_NO]    varchar(20) NOT NULL,
    [LOC_ID]     varchar(10) NOT NULL,
    [QTY_ON_HND] decimal(12,2),
    [AVG_COST]   decimal(12,2) NOT NULL,
    [LST_COST]   decimal(12,2) NOT NULL,
    [STD_COST]   decimal(12,2) NOT NULL,
    PRIMARY KEY ([ITEM_NO], [LOC_ID])
);

-- Price levels 1-6 of an item at a location. LOC_ID "*" is the price at any location.
CREATE TABLE [IM_PRC] (
    [ITEM_NO] varchar(20)   NOT NULL,
    [LOC_ID]  varchar(10)   NOT NULL,
    [PRC_1]   decimal(12,2) NOT NULL,
    [PRC_2]   decimal(12,2) NOT NULL,
    [PRC_3]   decimal(12,2) NOT NULL,
    [PRC_4]   decimal(12,2) NOT NULL,
    [PRC_5]   decimal(12,2) NOT NULL,
    [PRC_6]   decimal(12,2) NOT NULL,
    PRIMARY KEY ([ITEM_NO], [LOC_ID])
);

-- Price groups (GRP_TYP "C" or "S" are used), tried in GRP_TYP, GRP_SEQ_NO order. CUST_FILT is a
-- SQL condition appended to "select * from AR_CUST where CUST_NO = @CustNo and ". Blank matches
-- every customer.
CREATE TABLE [IM_PRC_GRP] (
    [GRP_TYP]    char(1)      NOT NULL,
    [GRP_COD]    varchar(10)  NOT NULL,
    [GRP_SEQ_NO] int,
    [DESCR]      varchar(40),
    [ENABLED]    char(1),
    [CUST_FILT]  varchar(255),
    PRIMARY KEY ([GRP_TYP], [GRP_COD])
);

-- Rules of a price group, tried in RUL_SEQ_NO order. CUST_FILT and ITEM_FILT are SQL conditions
-- over "from AR_CUST, IM_ITEM" (qualify the columns). Any SAL_FILT makes the rule match nothing.
CREATE TABLE [IM_PRC_RUL] (
    [GRP_TYP]    char(1)      NOT NULL,
    [GRP_COD]    varchar(10)  NOT NULL,
    [RUL_SEQ_NO] int          NOT NULL,
    [DESCR]      varchar(40),
    [CUST_FILT]  varchar(255),
    [ITEM_FILT]  varchar(255),
    [SAL_FILT]   varchar(255),
    PRIMARY KEY ([GRP_TYP], [GRP_COD], [RUL_SEQ_NO])
);

-- Quantity breaks of a rule. PRC_BASIS "1".."6" (IM_PRC.PRC_n), "L" last cost, "A" average cost,
-- "S" standard cost. PRC_METH "P" basis price, "F" fixed AMT_OR_PCT, "D" % discount,
-- "U" add amount, "M" % markup. Compared as strings: not NULL.
CREATE TABLE [IM_PRC_RUL_BRK] (
    [GRP_TYP]    char(1)       NOT NULL,
    [GRP_COD]    varchar(10)   NOT NULL,
    [RUL_SEQ_NO] int           NOT NULL,
    [MIN_QTY]    decimal(12,2) NOT NULL,
    [PRC_BASIS]  char(1)       NOT NULL,
    [PRC_METH]   char(1)       NOT NULL,
    [AMT_OR_PCT] decimal(12,4) NOT NULL,
    PRIMARY KEY ([GRP_TYP], [GRP_COD], [RUL_SEQ_NO], [MIN_QTY])
);

-- Tax lines of a tax code (clsUtilities.CalcTaxAmts(amount, taxCode, taxCategory)): one row per
-- tax line and tax category. TAX_CATEG_COD "*" is the rate for any category without its own row
-- (labour and extra charges are passed category "*").
CREATE TABLE [TAX_COD_LIN] (
    [TAX_COD]       varchar(10)  NOT NULL,
    [LIN_SEQ_NO]    int          NOT NULL,
    [AUTH_COD]      varchar(10),
    [DESCR]         varchar(30),
    [TAX_CATEG_COD] varchar(10)  NOT NULL,
    [TAX_PCT]       decimal(9,4),
    PRIMARY KEY ([TAX_COD], [LIN_SEQ_NO], [TAX_CATEG_COD])
);

---------------------------------------------------------------------------------------------
-- PBS (Platform = PBS)
---------------------------------------------------------------------------------------------

-- Company record. The login page shows COMP_DSPLY_NAM of COMP_FIL_KEY "1".
CREATE TABLE [COMPFI00] (
    [COMP_FIL_KEY]   char(1)     NOT NULL,
    [COMP_DSPLY_NAM] varchar(40) NOT NULL,
    PRIMARY KEY ([COMP_FIL_KEY])
);

CREATE TABLE [CUSFIL00] (
    [CUST_NO]         varchar(15) NOT NULL,
    [CUST_NAM]        varchar(40),
    [ADDR_1]          varchar(40),
    [ADDR_2]          varchar(40),
    [CITY]            varchar(30),
    [STATE]           varchar(10),
    [ZIPCODE]         varchar(15),
    [PRIMARY_PHONE]   varchar(25),
    [PRIMARY_CONTACT] varchar(40),
    [PRIMARY_EMAIL]   varchar(60),
    [TAX_COD]         varchar(10),
    [TERMS_COD]       varchar(10),
    [SLS_REP]         varchar(10),
    PRIMARY KEY ([CUST_NO])
);

CREATE TABLE [ITMFIL00] (
    [ITEM_NO]       varchar(20)   NOT NULL,
    [ITEM_DESC_1]   varchar(40)   NOT NULL,
    [ITEM_PROD_CAT] varchar(10),
    [ITEM_PRC_1]    decimal(12,2) NOT NULL,
    PRIMARY KEY ([ITEM_NO])
);

-- Warehouses (the part location lookup).
CREATE TABLE [WHSFIL00] (
    [WHS]     varchar(10) NOT NULL,
    [WHS_NAM] varchar(40),
    PRIMARY KEY ([WHS])
);

---------------------------------------------------------------------------------------------
-- GP (Platform = GP)
---------------------------------------------------------------------------------------------

-- Customers. The code reads PHONE1 by CUSTNMBR (status e-mails, result unused on GP). It also
-- builds "Select PRIMARY_EMAIL from RM00101 where CUST_NO = @CUST_NO" for the ticket e-mail but
-- never runs it on GP. CUST_NO and PRIMARY_EMAIL are here so that statement would resolve.
CREATE TABLE [RM00101] (
    [CUSTNMBR]      varchar(15) NOT NULL,
    [PHONE1]        varchar(25),
    [CUST_NO]       varchar(15),
    [PRIMARY_EMAIL] varchar(60),
    PRIMARY KEY ([CUSTNMBR])
);

-- Items.
CREATE TABLE [IV00101] (
    [ItemNmbr] varchar(30) NOT NULL,
    [ItemDesc] varchar(100) NOT NULL,
    [ITMCLSCD] varchar(10),
    PRIMARY KEY ([ItemNmbr])
);

-- Item list prices. No key: the lookup takes the first row of an item (OUTER APPLY TOP 1),
-- so an item may have several.
CREATE TABLE [IV00105] (
    [ItemNmbr] varchar(30)   NOT NULL,
    [LISTPRCE] decimal(12,2) NOT NULL
);

-- Sites (the part location lookup).
CREATE TABLE [IV40700] (
    [LOCNCODE] varchar(10) NOT NULL,
    [LOCNDSCR] varchar(40),
    PRIMARY KEY ([LOCNCODE])
);
