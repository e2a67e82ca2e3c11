-- Stand-in for the POS's BK35MENU SQL Server database (users), as a SQLite script with sample rows.
-- Passwords of 4 characters or more are stored in DecryptPWD's encoding (stubs/Fits/FitsBase.vb):
-- '7654' is 1234 and 'gfed' is abcd; shorter ones are plain text.
CREATE TABLE ID_USER (GrpID TEXT, UserID TEXT, UserName TEXT, UserPwd TEXT);
INSERT INTO ID_USER VALUES ('01', 'admin', '店長', '7654'), ('02', 'c01', '櫃台', 'gfed'), ('02', 'c02', '工讀生', '99');
