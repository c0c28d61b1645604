-- Sample data for the service catalog (SVDBName, e.g. DEMOSV). Load after db/service.sql.
-- Dates are relative to the day the data is loaded: the unregistered demonstration lists work
-- orders scheduled up to one month back only (Home sets EndDate = today - 1 month, WOList clamps
-- the end date to it and has no start date), so every work order here is 36-62 days old.
-- Dates are stored as "yyyy-MM-dd HH:mm:ss" text. Times of day (*_TIME) on 1900-01-01, as SQL
-- Server keeps a time-only value. NOTE_IDs are text keys in the form the site writes them.
--
-- Logins (TECH_ID / WEB_USER_PWD):
--   ALAN / alan1  web user, sees other techs and unassigned work orders, may add work orders
--   BETH / beth1  web user limited to her own work orders, no adding, no manual time entry
--   CARL / carl1  inactive technician (login refused)
--   DANA / dana1  helper, not a web user (login refused)
-- Work orders: 1001 ALAN (scheduled, two tasks), 1002 BETH (in progress), 1003 ALAN (completed,
-- signed), 1004 BETH (scheduled), 1005 unassigned (logged). The next number is 1006.

INSERT INTO [SVC_TECH] ([TECH_ID],[NAME],[INACTIVE_FLG],[WEB_USER_FLG],[WEB_USER_PWD],[WEB_USER_SEE_OTHERS_FLG],[WEB_USER_SEE_UNASSIGNED_FLG],[WEB_USER_ADD_NEW_WOS_FLG],[WEB_USER_NO_MANUAL_TIME_ENTRY],[DFLT_PTS_LOC],[TYPE],[STD_COST],[OT_COST],[SPEC_COST],[EMAIL_ADRS]) VALUES
 ('ALAN','ALAN REYES', 'N','Y','alan1','Y','Y','Y','N','MAIN','T',28.00,42.00,56.00,'alan.reyes@example.com'),
 ('BETH','BETH CARTER','N','Y','beth1','N','N','N','Y','VAN2','T',26.00,39.00,52.00,'beth.carter@example.com'),
 ('CARL','CARL JENSEN','Y','Y','carl1','Y','Y','Y','N','MAIN','T',27.00,40.50,54.00,'carl.jensen@example.com'),
 ('DANA','DANA PRICE', 'N','N','dana1','N','N','N','N','MAIN','H',18.00,27.00,36.00,'dana.price@example.com');

INSERT INTO [SP_USER] ([USER_ID],[NAME],[EMAIL_ADDRESS]) VALUES
 ('OFFICE','OLIVIA GRANT','olivia.grant@example.com'),
 ('DISPATCH','DISPATCH DESK','dispatch@example.com');

-- Settings row "1". No row "0": the site stays an unregistered demonstration.
INSERT INTO [CONTROL_INFO] ([CTL_KEY],[LAST_WO_INVC_COMMENT],[NXT_CALL_NO],
 [DFLT_LOGGED_STATUS],[DFLT_SCHED_STATUS],[DFLT_DISP_STATUS],[DFLT_COMPL_STATUS],[DFLT_INCOMPL_STATUS],
 [DFLT_INVC_CODE],[NOTE_DFLT_PRINT_ON_WO],[NOTE_DFLT_PRINT_ON_INVOICE],[SUPPRESS_AUTO_ITEM_LOOKUP_FLG],[USE_ADDRESS_FORMAT],
 [UDEF_1_TYPE],[UDEF_1_DESC],[UDEF_2_TYPE],[UDEF_2_DESC],[UDEF_3_TYPE],[UDEF_3_DESC],[UDEF_4_TYPE],[UDEF_4_DESC],
 [MOBILE_LBR_BUTTON],[MOBILE_PTS_BUTTON],[MOBILE_NOTES_BUTTON],[MOBILE_ADDLCHG_BUTTON],
 [MOBILE_SIG_CLOCKS_OUT_FLG],[MOBILE_NO_CLOCK_OUT_IF_NO_SIG_FLG],[MOBILE_SIG_MSG],
 [EMAIL_SERVER],[EMAIL_USERNAME],[EMAIL_PASSWORD],[EMAIL_PORT_NO],[EMAIL_USE_SSL],[EMAIL_FROM_ADDRESS],[EMAIL_CC_ADDRESS]) VALUES
 ('1',NULL,1006,
  'LOG','SCHED','DISP','COMPL','INCOMPL',
  'STD','Y','N','N','N',
  'T','Gate code','T','Equipment location','','','','',
  'Y','Y','Y','Y',
  'Y','N','By signing, you confirm the work above was completed to your satisfaction.',
  '127.0.0.1','portal','portal',2525,'N','service@lakeside-mech.example.com','');

INSERT INTO [STATUS_CODE] ([CODE],[DESCRIPTION],[EMAIL_CHNG_FROM_FLG],[EMAIL_CHNG_TO_FLG],
 [EMAIL_CUST_FLG],[EMAIL_CUST_FORM],[EMAIL_TECH_FLG],[EMAIL_TECH_FORM],
 [EMAIL_ENTRY_USER_FLG],[EMAIL_ENTRY_USER_FORM],[EMAIL_LAST_USER_FLG],[EMAIL_LAST_USER_FORM],
 [EMAIL_THIS_ADDR],[EMAIL_THIS_FORM],[EMAIL_THIS_ADDR_2],[EMAIL_THIS_FORM_2]) VALUES
 ('LOG',    'LOGGED',     'N','N', 'N','',       'N','',   'N','',   'N','',   '','',                         '',''),
 ('SCHED',  'SCHEDULED',  'N','Y', 'N','',       'Y','WO', 'N','',   'N','',   '','',                         '',''),
 ('DISP',   'DISPATCHED', 'N','Y', 'Y','WO',     'N','',   'N','',   'N','',   '','',                         '',''),
 ('COMPL',  'COMPLETED',  'N','Y', 'Y','INVOICE','N','',   'Y','WO', 'N','',   'dispatch@example.com','WO',   '',''),
 ('INCOMPL','INCOMPLETE', 'Y','Y', 'N','',       'N','',   'N','',   'Y','WO', '','',                         '','');

INSERT INTO [PROBLEM_CODE] ([CODE],[DESCRIPTION]) VALUES
 ('NOCOOL','NO COOLING'),
 ('NOHEAT','NO HEAT'),
 ('LEAK',  'WATER LEAK'),
 ('NOISE', 'UNUSUAL NOISE'),
 ('PM',    'PREVENTIVE MAINTENANCE');

-- FLAT includes the first 60 minutes of labour (spread over the task lines, "T").
-- CONTRACT prices parts through price group CONTRACT only.
INSERT INTO [INVOICING_CODE] ([CODE],[DESCRIPTION],
 [TECH_RATE_REG],[TECH_RATE_OT],[TECH_RATE_SPEC],[HELP_RATE_REG],[HELP_RATE_OT],[HELP_RATE_SPEC],
 [MIN_LBR_TIME_REG],[MIN_LBR_TIME_OT],[MIN_LBR_TIME_SPEC],[LBR_TIME_INCR_REG],[LBR_TIME_INCR_OT],[LBR_TIME_INCR_SPEC],
 [TIME_FOR_FLAT_CHG],[APPLY_LBR_TIMES_FLG],[PARTS_PRICING_GROUP]) VALUES
 ('STD',     'TIME AND MATERIAL',      95.00,142.50,190.00, 65.00, 97.50,130.00, 60,60,120, 15,15,30,  0,'', NULL),
 ('FLAT',    'FLAT RATE SERVICE CALL', 95.00,142.50,190.00, 65.00, 97.50,130.00, 30,30, 60, 15,15,30, 60,'T',NULL),
 ('CONTRACT','SERVICE CONTRACT',       85.00,127.50,170.00, 60.00, 90.00,120.00, 60,60,120, 15,15,30,  0,'', 'CONTRACT');

INSERT INTO [PREDEF_NOTES] ([NOTE_ID],[DESCRIPTION],[RAW_TEXT]) VALUES
 ('FILTER',  'FILTERS REPLACED',   'Replaced all air filters, old filters removed from site.'),
 ('CLEAN',   'COILS CLEANED',      'Cleaned condenser and evaporator coils and checked the refrigerant charge.'),
 ('NOACCESS','NO ACCESS TO SITE',  'Arrived on site but could not get access. Customer to call to reschedule.'),
 ('FOLLOWUP','FOLLOW-UP REQUIRED', 'Follow-up visit required: parts on order.');

INSERT INTO [WORK_ORDER] ([WORK_ORDER_NO],[CUSTOMER],[ADDRESS_ID],[STATUS],[PRIORITY],[OPEN_DATE],[OPEN_TIME],
 [SVC_SITE_NAME],[SVC_ADDR_1],[SVC_ADDR_2],[SVC_CITY],[SVC_STATE],[SVC_ZIP_CODE],
 [CONTACT_1_NAME],[CONTACT_1_PHONE],[CONTACT_1_EMAIL],[TAX_CODE],[SALES_REP],[TERMS_CODE],
 [ENTRY_USER],[ENTRY_DATE],[LAST_MAINT_USER],[DISPATCH_NOTE],
 [USR_DEFINED_1],[USR_DEFINED_2],[USR_DEFINED_3],[USR_DEFINED_4],
 [TOT_PAYMENTS],[TOT_TAX_AMT],[TOTAL_SALES]) VALUES
 ('1001','C1001','MAIN','SCHED','2',
  datetime('now','start of day','-47 days'),'1900-01-01 08:30:00',
  'HARBOR VIEW APARTMENTS','120 HARBOR VIEW DR','BLDG B','PORTLAND','ME','04101',
  'GRACE LIN','207-555-0141','glin@harborview.example.com','PTLD','RJ','NET30',
  'OFFICE',datetime('now','start of day','-47 days','+8 hours','+30 minutes'),'OFFICE',
  'Tenant in 4B reports no cooling. Quarterly PM on the rooftop units is due as well.',
  '4521','ROOF, EAST SIDE','','',
  0,0,0),
 ('1002','C1002','MAIN','DISP','1',
  datetime('now','start of day','-43 days'),'1900-01-01 07:15:00',
  'MAPLE STREET BAKERY','48 MAPLE ST','','PORTLAND','ME','04102',
  'ROSA MENDEZ','207-555-0177','rosa@maplebakery.example.com','PTLD','RJ','NET15',
  'OFFICE',datetime('now','start of day','-43 days','+7 hours','+15 minutes'),'DISPATCH',
  'Walk-in cooler making a grinding noise. Product at risk, please prioritise.',
  '','BACK ALLEY','','',
  0,0,0),
 ('1003','C1003','MAIN','COMPL','1',
  datetime('now','start of day','-62 days'),'1900-01-01 11:05:00',
  'NORTHGATE MEDICAL CLINIC','900 NORTHGATE RD','SUITE 200','SOUTH PORTLAND','ME','04106',
  'AMIR HASSAN','207-555-0122','facilities@northgateclinic.example.com','PTLD','MK','NET30',
  'OFFICE',datetime('now','start of day','-62 days','+11 hours','+5 minutes'),'OFFICE',
  'No heat in exam room 2. Flat rate call quoted.',
  '8810','MECHANICAL ROOM','','',
  400.39,23.89,400.39),
 ('1004','C1004','MAIN','SCHED','3',
  datetime('now','start of day','-40 days'),'1900-01-01 14:00:00',
  'RIVERSIDE SCHOOL DISTRICT','15 RIVERSIDE AVE','','WESTBROOK','ME','04092',
  'KEVIN OSEI','207-555-0160','kosei@riverside.example.org','PTLD','MK','NET30',
  'OFFICE',datetime('now','start of day','-40 days','+14 hours'),'OFFICE',
  'Annual boiler maintenance before the heating season.',
  '','BOILER ROOM, BASEMENT','','',
  0,0,0),
 ('1005','C1001','MAIN','LOG','2',
  datetime('now','start of day','-37 days'),'1900-01-01 16:20:00',
  'HARBOR VIEW APARTMENTS','120 HARBOR VIEW DR','LOBBY','PORTLAND','ME','04101',
  'GRACE LIN','207-555-0141','glin@harborview.example.com','PTLD','RJ','NET30',
  'OFFICE',datetime('now','start of day','-37 days','+16 hours','+20 minutes'),'OFFICE',
  'Water dripping from the lobby ceiling near the elevator. Not yet assigned.',
  '4521','LOBBY CEILING','','',
  0,0,0);

INSERT INTO [WO_TASK] ([WORK_ORDER_NO],[TASK_SEQ_NO],[NAME],[MODEL],[SERIAL_NO],[DESCRIPTION],[INVOICING_CODE],[PROBLEM],[IS_REPAIR],[IS_PM],[ESTIMATED_TTR]) VALUES
 ('1001',10,'NO COOLING UNIT 4B',   'RTU-5T',  'RT5-118822','ROOFTOP UNIT 5 TON',             'CONTRACT','NOCOOL','Y','N',2),
 ('1001',20,'PM ROOFTOP UNITS',     'RTU-5T',  '',          'QUARTERLY MAINTENANCE, 3 UNITS', 'FLAT',    'PM',    'N','Y',3),
 ('1002',10,'WALK-IN COOLER NOISE', 'WIC-8X10','WC-20931',  'WALK-IN COOLER CONDENSING UNIT', 'STD',     'NOISE', 'Y','N',1.5),
 ('1003',10,'NO HEAT EXAM ROOM 2',  'FURN-80K','FN80-55410','GAS FURNACE 80K BTU',            'FLAT',    'NOHEAT','Y','N',2),
 ('1004',10,'PM BOILER ROOM',       'BLR-400', 'BL4-7781',  'HOT WATER BOILER',               'STD',     'PM',    'N','Y',4),
 ('1005',10,'WATER LEAK LOBBY',     '',        '',          'CEILING LEAK NEAR ELEVATOR',     'STD',     'LEAK',  'Y','N',1);

-- 1001: task 10 done by ALAN, task 20 scheduled for ALAN (not started) -> SCHED.
-- 1002: BETH started, not stopped -> DISP.  1003: ALAN done, 2.5 h -> COMPL.
-- 1004: scheduled for BETH -> SCHED.  1005: no labour -> unassigned.
INSERT INTO [WO_LABOR] ([WORK_ORDER_NO],[TASK_SEQ_NO],[LBR_SEQ_NO],[TECH_ID],[TYPE_FLG],[WORK_DESCRIPTION],
 [DATE_FOR_SCHED],[TIME_FOR_SCHED],[SCHED_TIME],[DISP_DATE],[START_DATE],[START_TIME],[STOP_DATE],[STOP_TIME],[RETURN_DATE],
 [HOURLY_COST],[HOURLY_PRICE],[HOURS_TO_BILL],[HRS_ADJ_FOR_FLAT],[IS_TAXABLE],[GEN_USAGE_FLG]) VALUES
 ('1001',10,10,'ALAN','R','Run capacitor failed, replaced. Replaced filters. Unit cooling normally.',
  datetime('now','start of day','-45 days'),'1900-01-01 08:00:00',2,
  datetime('now','start of day','-45 days'),datetime('now','start of day','-45 days'),'1900-01-01 08:15:00',
  datetime('now','start of day','-45 days'),'1900-01-01 09:45:00',NULL,
  28.00,85.00,1.50,0,'Y','Y'),
 ('1001',20,10,'ALAN','R','',
  datetime('now','start of day','-38 days'),'1900-01-01 09:00:00',3,
  NULL,NULL,NULL,NULL,NULL,NULL,
  28.00,95.00,NULL,NULL,'Y','N'),
 ('1002',10,10,'BETH','R','Condenser fan motor bearing is noisy. Motor to be replaced.',
  datetime('now','start of day','-42 days'),'1900-01-01 10:00:00',1.5,
  datetime('now','start of day','-42 days'),datetime('now','start of day','-42 days'),'1900-01-01 10:10:00',
  NULL,NULL,NULL,
  26.00,95.00,NULL,NULL,'Y','N'),
 ('1003',10,10,'ALAN','R','Blower motor seized, replaced. Tested heat in all rooms.',
  datetime('now','start of day','-60 days'),'1900-01-01 13:00:00',2,
  datetime('now','start of day','-60 days'),datetime('now','start of day','-60 days'),'1900-01-01 13:05:00',
  datetime('now','start of day','-60 days'),'1900-01-01 15:35:00',NULL,
  28.00,95.00,2.50,0,'Y','Y'),
 ('1004',10,10,'BETH','R','',
  datetime('now','start of day','-36 days'),'1900-01-01 07:30:00',4,
  NULL,NULL,NULL,NULL,NULL,NULL,
  26.00,95.00,NULL,NULL,'Y','N');

INSERT INTO [WO_LABOR_NOTES] ([WORK_ORDER_NO],[TASK_SEQ_NO],[LBR_SEQ_NO],[NOTE_ID],[DESCRIPTION],[NOTE_TEXT],[RAW_TEXT],[PRT_ON_WO],[PRT_ON_INVOICE]) VALUES
 ('1001',10,10,strftime('%Y/%m/%d %H:%M:%S','now','start of day','-45 days','+9 hours','+46 minutes'),
  'Capacitor was bulging, replaced','Capacitor was bulging, replaced with a 35/5 MFD. Amp draw now normal.',
  'Capacitor was bulging, replaced with a 35/5 MFD. Amp draw now normal.','Y','N'),
 ('1003',10,10,strftime('%Y/%m/%d %H:%M:%S','now','start of day','-60 days','+15 hours','+36 minutes'),
  'Old motor left with customer','Old motor left with customer at their request.',
  'Old motor left with customer at their request.','Y','Y');

INSERT INTO [WO_PARTS] ([WORK_ORDER_NO],[TASK_SEQ_NO],[PTS_SEQ_NO],[ITEM_NO],[INV_LOC],[DESCRIPTION],[QTY_USED],[UNIT_COST],[UNIT_PRICE],[DISCOUNT_PCT],[IS_TAXABLE]) VALUES
 ('1001',10,10,'FLT-1620','MAIN','AIR FILTER 16X20X1',      2, 5.10,  7.65,0,'Y'),
 ('1001',10,20,'CAP-35-5','MAIN','RUN CAPACITOR 35/5 MFD',  1, 9.80, 21.60,0,'Y'),
 ('1003',10,10,'MTR-0512','MAIN','BLOWER MOTOR 1/2 HP',     1,98.00,145.00,0,'Y');

INSERT INTO [WO_NOTES] ([WORK_ORDER_NO],[NOTE_ID],[TASK_SEQ_NO],[LBR_SEQ_NO],[DESCRIPTION],[NOTE_TEXT],[RAW_TEXT],[PRT_ON_WO],[PRT_ON_INVOICE]) VALUES
 ('1001',strftime('%Y/%m/%d %H:%M:%S','now','start of day','-47 days','+8 hours','+31 minutes'),NULL,NULL,
  'Call tenant 30 minutes ahead','Call tenant 30 minutes ahead of arrival: 207-555-0199.',
  'Call tenant 30 minutes ahead of arrival: 207-555-0199.','Y','N'),
 ('1002',strftime('%Y/%m/%d %H:%M:%S','now','start of day','-43 days','+7 hours','+16 minutes'),NULL,NULL,
  'Use the back door','Deliveries and service through the back door on the alley.',
  'Deliveries and service through the back door on the alley.','Y','N'),
 ('1003',strftime('%Y/%m/%d %H:%M:%S','now','start of day','-60 days','+15 hours','+38 minutes'),NULL,NULL,
  'Customer satisfied','Customer satisfied, heat restored to all exam rooms.',
  'Customer satisfied, heat restored to all exam rooms.','Y','Y');

INSERT INTO [WO_ADDL_CHG] ([WORK_ORDER_NO],[TASK_SEQ_NO],[ADDL_SEQ_NO],[DESCRIPTION],[AMOUNT],[IS_TAXABLE]) VALUES
 ('1001',10,10,'TRIP CHARGE',35.00,'N'),
 ('1003',10,10,'FLAT RATE SERVICE CALL',89.00,'Y');

INSERT INTO [WO_SIGNATURES] ([WORK_ORDER_NO],[TASK_SEQ_NO],[LBR_SEQ_NO],[DATE],[NAME],[SIG_DATA],[SIG_IMAGE]) VALUES
 ('1003',0,0,datetime('now','start of day','-60 days','+15 hours','+40 minutes'),'AMIR HASSAN',
  '<svg xmlns="http://www.w3.org/2000/svg" width="300" height="80"><path d="M10 60 C 40 10, 65 10, 95 55 S 150 100, 180 50 L 200 40 Q 240 70 290 30" stroke="black" stroke-width="2" fill="none"/></svg>',
  NULL);
