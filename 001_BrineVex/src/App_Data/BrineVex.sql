CREATE TABLE JalriZaUsers (UserName TEXT, Password TEXT);
CREATE TABLE JalriZaMenu (ID INTEGER PRIMARY KEY AUTOINCREMENT, Title TEXT, URL TEXT, DisplaySequence INTEGER);
INSERT INTO JalriZaUsers VALUES ('admin', 'admin');
