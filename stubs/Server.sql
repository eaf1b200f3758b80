-- Stand-in for the vendor's update and registration server: the database that openRemote opens.
-- It stands for a licence server and refuses every registration: Customers stays empty.
CREATE TABLE Updates (Version TEXT PRIMARY KEY, URL TEXT, Hits INTEGER, RPrice TEXT, RUrl TEXT);
CREATE TABLE Customers (ID INTEGER PRIMARY KEY AUTOINCREMENT, FullName TEXT, RegCode TEXT, hdNum TEXT);
CREATE TABLE BadReg (FullName TEXT, RegCode TEXT, hdNum TEXT);
CREATE TABLE Registration (RegCode TEXT, CustID TEXT, HdNum TEXT);
INSERT INTO Updates VALUES ('1.6', 'http://www.quatetec.example/popup/update.asp', 0, '$19.95', 'http://www.quatetec.example/popup/purchase.asp');
