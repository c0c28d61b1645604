-- A second company (catalogs DEMO2 and DEMO2SV): the sample company's data under another name,
-- for the login page's company choice (web.config DBName2).
UPDATE [SY_COMP] SET [NAM] = 'Harbor Field Services' WHERE [KEY_ID] = '1';
UPDATE [COMPFI00] SET [COMP_DSPLY_NAM] = 'Harbor Field Services' WHERE [COMP_FIL_KEY] = '1';
