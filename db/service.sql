-- Service catalog (the database named by SVDBName, by default DBName & "SV", e.g. DEMOSV).
-- Every table and column the code of the site names on a connection whose Initial Catalog is
-- Session("SVDBName") (or Session("1stDBName") & "SV"), for every platform (CP, PBS, GP):
-- technicians, work orders with their tasks, labour, parts, notes, extra charges and signatures,
-- the control row, and the code tables behind the lookups.
--
-- Types: char(1) "Y"/"N" flags, int sequence numbers, decimal amounts, datetime dates, text for
-- long notes, varbinary for the signature image. Dates written by the site arrive as text in the
-- server culture ("12/2/2025", "2:05 PM", "2025/12/02 14:05:00"), *_TIME columns hold a time of
-- day on 1900-01-01 as SQL Server stores a time-only string in a datetime column.
-- Columns are spelled as the code spells them. The code mixes case (Work_Order_No, WORK_ORDER_NO)
-- and one column serves both.

-- Technicians. Login (Home), labour cost (WOLabor), status e-mails (EMAIL_ADRS).
CREATE TABLE [SVC_TECH] (
    [TECH_ID]                       varchar(10)   NOT NULL,
    [NAME]                          varchar(40),
    [INACTIVE_FLG]                  char(1),
    [WEB_USER_FLG]                  char(1),
    [WEB_USER_PWD]                  varchar(20),
    [WEB_USER_SEE_OTHERS_FLG]       char(1),
    [WEB_USER_SEE_UNASSIGNED_FLG]   char(1),
    [WEB_USER_ADD_NEW_WOS_FLG]      char(1),
    [WEB_USER_NO_MANUAL_TIME_ENTRY] char(1),
    [DFLT_PTS_LOC]                  varchar(10),
    [TYPE]                          char(1),          -- "T" technician, "H" helper (helper rates)
    [STD_COST]                      decimal(12,2),
    [OT_COST]                       decimal(12,2),
    [SPEC_COST]                     decimal(12,2),
    [EMAIL_ADRS]                    varchar(60),      -- read with > "" and no & "": keep "" not NULL
    PRIMARY KEY ([TECH_ID])
);

-- Office users named as a work order ENTRY_USER / LAST_MAINT_USER (status e-mails).
CREATE TABLE [SP_USER] (
    [USER_ID]       varchar(10) NOT NULL,
    [NAME]          varchar(40),
    [EMAIL_ADDRESS] varchar(60),
    PRIMARY KEY ([USER_ID])
);

-- Control settings. Row "1" holds the settings. Row "0" would hold the licence registration
-- (LAST_WO_INVC_COMMENT, enciphered) and is left absent, so the site runs as a demonstration.
-- NXT_CALL_NO is the next work order number (WOEnter uses it and stores it plus one).
CREATE TABLE [CONTROL_INFO] (
    [CTL_KEY]                           char(1)      NOT NULL,
    [LAST_WO_INVC_COMMENT]              varchar(255),
    [NXT_CALL_NO]                       int,
    [DFLT_LOGGED_STATUS]                varchar(10),
    [DFLT_SCHED_STATUS]                 varchar(10),
    [DFLT_DISP_STATUS]                  varchar(10),
    [DFLT_COMPL_STATUS]                 varchar(10),
    [DFLT_INCOMPL_STATUS]               varchar(10),
    [DFLT_INVC_CODE]                    varchar(10),
    [NOTE_DFLT_PRINT_ON_WO]             char(1),
    [NOTE_DFLT_PRINT_ON_INVOICE]        char(1),
    [SUPPRESS_AUTO_ITEM_LOOKUP_FLG]     char(1),
    [USE_ADDRESS_FORMAT]                char(1),      -- WODetails assigns it to a String: not NULL
    [UDEF_1_TYPE]                       char(1),      -- blank hides the UDEF row on WODetails
    [UDEF_1_DESC]                       varchar(30),
    [UDEF_2_TYPE]                       char(1),
    [UDEF_2_DESC]                       varchar(30),
    [UDEF_3_TYPE]                       char(1),
    [UDEF_3_DESC]                       varchar(30),
    [UDEF_4_TYPE]                       char(1),
    [UDEF_4_DESC]                       varchar(30),
    [MOBILE_LBR_BUTTON]                 char(1),
    [MOBILE_PTS_BUTTON]                 char(1),
    [MOBILE_NOTES_BUTTON]               char(1),
    [MOBILE_ADDLCHG_BUTTON]             char(1),
    [MOBILE_SIG_CLOCKS_OUT_FLG]         char(1),
    [MOBILE_NO_CLOCK_OUT_IF_NO_SIG_FLG] char(1),
    [MOBILE_SIG_MSG]                    varchar(255),
    [EMAIL_SERVER]                      varchar(60),
    [EMAIL_USERNAME]                    varchar(60),
    [EMAIL_PASSWORD]                    varchar(60),
    [EMAIL_PORT_NO]                     int,
    [EMAIL_USE_SSL]                     char(1),
    [EMAIL_FROM_ADDRESS]                varchar(60),
    [EMAIL_CC_ADDRESS]                  varchar(60),
    PRIMARY KEY ([CTL_KEY])
);

-- Work order statuses and who is e-mailed when a work order changes from / to one.
-- EMAIL_THIS_ADDR(_2) are compared with > "" without & "" in WOSummary: keep "" not NULL.
CREATE TABLE [STATUS_CODE] (
    [CODE]                  varchar(10) NOT NULL,
    [DESCRIPTION]           varchar(30),
    [EMAIL_CHNG_FROM_FLG]   char(1),
    [EMAIL_CHNG_TO_FLG]     char(1),
    [EMAIL_CUST_FLG]        char(1),
    [EMAIL_CUST_FORM]       varchar(20),
    [EMAIL_TECH_FLG]        char(1),
    [EMAIL_TECH_FORM]       varchar(20),
    [EMAIL_ENTRY_USER_FLG]  char(1),
    [EMAIL_ENTRY_USER_FORM] varchar(20),
    [EMAIL_LAST_USER_FLG]   char(1),
    [EMAIL_LAST_USER_FORM]  varchar(20),
    [EMAIL_THIS_ADDR]       varchar(60),
    [EMAIL_THIS_FORM]       varchar(20),
    [EMAIL_THIS_ADDR_2]     varchar(60),
    [EMAIL_THIS_FORM_2]     varchar(20),
    PRIMARY KEY ([CODE])
);

CREATE TABLE [PROBLEM_CODE] (
    [CODE]        varchar(10) NOT NULL,
    [DESCRIPTION] varchar(30) NOT NULL,   -- CStr() fills the task name: not NULL
    PRIMARY KEY ([CODE])
);

-- Invoicing codes of a task: hourly rates by labour type, minimum time and rounding increment
-- (minutes), flat-charge time allowance (minutes, APPLY_LBR_TIMES_FLG "T" spreads it over the
-- task labour lines), and the parts pricing group (IM_PRC_GRP.GRP_COD in the company catalog).
CREATE TABLE [INVOICING_CODE] (
    [CODE]                varchar(10) NOT NULL,
    [DESCRIPTION]         varchar(30),
    [TECH_RATE_REG]       decimal(12,2),
    [TECH_RATE_OT]        decimal(12,2),
    [TECH_RATE_SPEC]      decimal(12,2),
    [HELP_RATE_REG]       decimal(12,2),
    [HELP_RATE_OT]        decimal(12,2),
    [HELP_RATE_SPEC]      decimal(12,2),
    [MIN_LBR_TIME_REG]    int,
    [MIN_LBR_TIME_OT]     int,
    [MIN_LBR_TIME_SPEC]   int,
    [LBR_TIME_INCR_REG]   int,
    [LBR_TIME_INCR_OT]    int,
    [LBR_TIME_INCR_SPEC]  int,
    [TIME_FOR_FLAT_CHG]   int,
    [APPLY_LBR_TIMES_FLG] char(1),
    [PARTS_PRICING_GROUP] varchar(10),
    PRIMARY KEY ([CODE])
);

CREATE TABLE [PREDEF_NOTES] (
    [NOTE_ID]     varchar(10) NOT NULL,
    [DESCRIPTION] varchar(30),
    [RAW_TEXT]    text,
    PRIMARY KEY ([NOTE_ID])
);

-- Work orders. WORK_ORDER_NO is text (WOEnter writes "1006" and every read compares it with a
-- string). TOT_PAYMENTS / TOT_TAX_AMT / TOTAL_SALES default to 0 because WOEnter does not set
-- them and WOLabor passes them through CDbl(... & "").
CREATE TABLE [WORK_ORDER] (
    [WORK_ORDER_NO]   varchar(10) NOT NULL,
    [CUSTOMER]        varchar(15),
    [ADDRESS_ID]      varchar(15),
    [STATUS]          varchar(10),
    [PRIORITY]        varchar(10),
    [OPEN_DATE]       datetime,              -- Convert.ToDateTime on WODetails: not NULL
    [OPEN_TIME]       datetime,
    [SVC_SITE_NAME]   varchar(40),
    [SVC_ADDR_1]      varchar(40),
    [SVC_ADDR_2]      varchar(40),
    [SVC_CITY]        varchar(30),
    [SVC_STATE]       varchar(10),
    [SVC_ZIP_CODE]    varchar(15),
    [CONTACT_1_NAME]  varchar(40),
    [CONTACT_1_PHONE] varchar(25),
    [CONTACT_1_EMAIL] varchar(60),
    [TAX_CODE]        varchar(10),           -- TAX_COD_LIN.TAX_COD in the company catalog
    [SALES_REP]       varchar(10),
    [TERMS_CODE]      varchar(10),
    [ENTRY_USER]      varchar(10),
    [ENTRY_DATE]      datetime,
    [LAST_MAINT_USER] varchar(10),
    [DISPATCH_NOTE]   text,
    [USR_DEFINED_1]   varchar(30),
    [USR_DEFINED_2]   varchar(30),
    [USR_DEFINED_3]   varchar(30),
    [USR_DEFINED_4]   varchar(30),
    [TOT_PAYMENTS]    decimal(12,2) DEFAULT 0,
    [TOT_TAX_AMT]     decimal(12,2) DEFAULT 0,
    [TOTAL_SALES]     decimal(12,2) DEFAULT 0,
    PRIMARY KEY ([WORK_ORDER_NO])
);

-- Tasks of a work order (WOEnter creates sequence 10. WODetails may insert others).
CREATE TABLE [WO_TASK] (
    [WORK_ORDER_NO]  varchar(10) NOT NULL,
    [TASK_SEQ_NO]    int         NOT NULL,
    [NAME]           varchar(30),
    [MODEL]          varchar(30),
    [SERIAL_NO]      varchar(30),
    [DESCRIPTION]    varchar(60),
    [INVOICING_CODE] varchar(10),
    [PROBLEM]        varchar(10),            -- PROBLEM_CODE.CODE
    [IS_REPAIR]      char(1),
    [IS_PM]          char(1),
    [ESTIMATED_TTR]  decimal(9,2),
    PRIMARY KEY ([WORK_ORDER_NO], [TASK_SEQ_NO])
);

-- Labour lines of a task. A tech with a line on a work order is "assigned" to it (WOList).
-- TYPE_FLG "R" regular, "O" overtime, "S" special. Dates are date-only, *_TIME on 1900-01-01.
CREATE TABLE [WO_LABOR] (
    [WORK_ORDER_NO]    varchar(10) NOT NULL,
    [TASK_SEQ_NO]      int         NOT NULL,
    [LBR_SEQ_NO]       int         NOT NULL,
    [TECH_ID]          varchar(10),
    [TYPE_FLG]         char(1),
    [WORK_DESCRIPTION] text,
    [DATE_FOR_SCHED]   datetime,
    [TIME_FOR_SCHED]   datetime,
    [SCHED_TIME]       decimal(9,2),         -- selected by the labour grid, never shown
    [DISP_DATE]        datetime,
    [START_DATE]       datetime,
    [START_TIME]       datetime,
    [STOP_DATE]        datetime,
    [STOP_TIME]        datetime,
    [RETURN_DATE]      datetime,
    [HOURLY_COST]      decimal(12,2),
    [HOURLY_PRICE]     decimal(12,2),
    [HOURS_TO_BILL]    decimal(9,2),
    [HRS_ADJ_FOR_FLAT] decimal(9,2),
    [IS_TAXABLE]       char(1),
    [GEN_USAGE_FLG]    char(1),
    PRIMARY KEY ([WORK_ORDER_NO], [TASK_SEQ_NO], [LBR_SEQ_NO])
);

-- One note per labour line (NOTE_ID is the entry time as text "yyyy/MM/dd HH:mm:ss").
CREATE TABLE [WO_LABOR_NOTES] (
    [WORK_ORDER_NO]  varchar(10) NOT NULL,
    [TASK_SEQ_NO]    int         NOT NULL,
    [LBR_SEQ_NO]     int         NOT NULL,
    [NOTE_ID]        varchar(30) NOT NULL,
    [DESCRIPTION]    varchar(30),
    [NOTE_TEXT]      text,
    [RAW_TEXT]       text,
    [PRT_ON_WO]      char(1),
    [PRT_ON_INVOICE] char(1),
    PRIMARY KEY ([WORK_ORDER_NO], [TASK_SEQ_NO], [LBR_SEQ_NO], [NOTE_ID])
);

-- Parts used on a task. PTS_SEQ_NO steps by 10.
CREATE TABLE [WO_PARTS] (
    [WORK_ORDER_NO] varchar(10) NOT NULL,
    [TASK_SEQ_NO]   int         NOT NULL,
    [PTS_SEQ_NO]    int         NOT NULL,
    [ITEM_NO]       varchar(20),
    [INV_LOC]       varchar(10),
    [DESCRIPTION]   varchar(40),
    [QTY_USED]      decimal(12,2),
    [UNIT_COST]     decimal(12,2),
    [UNIT_PRICE]    decimal(12,2),
    [DISCOUNT_PCT]  decimal(9,2),
    [IS_TAXABLE]    char(1),
    PRIMARY KEY ([WORK_ORDER_NO], [TASK_SEQ_NO], [PTS_SEQ_NO])
);

-- Work order notes. NOTE_ID is text: the entry time as WOEnter ("12/2/2025 2:05 PM") or WONotes
-- ("yyyy/MM/dd HH:mm:ss") writes it, and WONotes compares it with "Signature".
-- TASK_SEQ_NO / LBR_SEQ_NO are named only by the WOLabor (never called) SetLaborNoteDataSource.
CREATE TABLE [WO_NOTES] (
    [WORK_ORDER_NO]  varchar(10) NOT NULL,
    [NOTE_ID]        varchar(30) NOT NULL,
    [TASK_SEQ_NO]    int,
    [LBR_SEQ_NO]     int,
    [DESCRIPTION]    varchar(30),
    [NOTE_TEXT]      text,
    [RAW_TEXT]       text,
    [PRT_ON_WO]      char(1),
    [PRT_ON_INVOICE] char(1),
    PRIMARY KEY ([WORK_ORDER_NO], [NOTE_ID])
);

-- Extra charges (the code reads only WORK_ORDER_NO, AMOUNT and IS_TAXABLE. The sequence and
-- description make a row identifiable).
CREATE TABLE [WO_ADDL_CHG] (
    [WORK_ORDER_NO] varchar(10) NOT NULL,
    [TASK_SEQ_NO]   int         NOT NULL,
    [ADDL_SEQ_NO]   int         NOT NULL,
    [DESCRIPTION]   varchar(40),
    [AMOUNT]        decimal(12,2),
    [IS_TAXABLE]    char(1),
    PRIMARY KEY ([WORK_ORDER_NO], [TASK_SEQ_NO], [ADDL_SEQ_NO])
);

-- Customer signature: the work-order-level row is TASK_SEQ_NO 0, LBR_SEQ_NO 0.
-- SIG_DATA is the SVG markup (shown as HTML on WOSummary), SIG_IMAGE a JPEG.
CREATE TABLE [WO_SIGNATURES] (
    [WORK_ORDER_NO] varchar(10) NOT NULL,
    [TASK_SEQ_NO]   int         NOT NULL,
    [LBR_SEQ_NO]    int         NOT NULL,
    [DATE]          datetime,
    [NAME]          varchar(40),
    [SIG_DATA]      text,
    [SIG_IMAGE]     varbinary,
    PRIMARY KEY ([WORK_ORDER_NO], [TASK_SEQ_NO], [LBR_SEQ_NO])
);
