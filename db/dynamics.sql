-- DYNAMICS catalog: the system database that the GP platform (Platform = GP) opens for the
-- company name. Home.GetCompanyName runs "SELECT [CMPNYNAM] FROM [SY01500]" with no filter and
-- shows the first row. Nothing else in the code reads this catalog.
CREATE TABLE [SY01500] (
    [CMPNYNAM] varchar(64) NOT NULL
);
