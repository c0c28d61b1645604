-- Sample data for the DYNAMICS catalog (GP platform only). Load after db/dynamics.sql.
INSERT INTO [SY01500] ([CMPNYNAM]) VALUES ('Lakeside Mechanical Services');
