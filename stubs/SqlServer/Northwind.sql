-- Sample database for the SQL Server stand-in: a few tables joined by foreign keys, made-up rows.
CREATE TABLE Customers (CustomerID TEXT PRIMARY KEY, CompanyName TEXT NOT NULL, City TEXT);
CREATE TABLE Products (ProductID INTEGER PRIMARY KEY, ProductName TEXT NOT NULL, UnitPrice REAL);
CREATE TABLE Orders (OrderID INTEGER PRIMARY KEY, CustomerID TEXT REFERENCES Customers (CustomerID), OrderDate TEXT);
CREATE TABLE [Order Details] (
  OrderID INTEGER REFERENCES Orders (OrderID),
  ProductID INTEGER REFERENCES Products (ProductID),
  Quantity INTEGER,
  PRIMARY KEY (OrderID, ProductID));
INSERT INTO Customers VALUES ('ALPIN', 'Alpine Kettle Works', 'Innsbruck'), ('BLUFI', 'Blue Fig Traders', 'Porto'), ('CEDAR', 'Cedar Lane Grocers', 'Halifax');
INSERT INTO Products VALUES (1, 'Rye Crackers', 3.5), (2, 'Plum Jam', 6.25), (3, 'Smoked Trout', 12);
INSERT INTO Orders VALUES (100, 'ALPIN', '2026-01-05'), (101, 'BLUFI', '2026-01-09'), (102, 'ALPIN', '2026-02-14');
INSERT INTO [Order Details] VALUES (100, 1, 4), (100, 2, 1), (101, 3, 2), (102, 2, 6);
