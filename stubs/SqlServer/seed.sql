-- Demo data for the SQL Server stand-in: one settings row at version 7.5, build 7500, and no
-- Licenses rows, so the licence check sends a new user to the record-not-found page.
INSERT INTO [SystemSettings] ([Version], [BuildNo], [MobileBuildNo], [InitialisationVector])
VALUES ('7.5', '7500', '7500', NULL);
