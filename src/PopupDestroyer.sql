-- The program's database, made beside the program at its first start (see App.config).
CREATE TABLE WhiteList (ID INTEGER PRIMARY KEY AUTOINCREMENT, URL TEXT);
CREATE TABLE Logs (ID INTEGER PRIMARY KEY AUTOINCREMENT, URL TEXT, Time TEXT, Date TEXT);
