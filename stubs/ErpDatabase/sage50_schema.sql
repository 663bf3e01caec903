-- Stand-in for the Sage 50 company database of the SAGE_ODBC data source (009 SageOdbcGateway, FuenteDatos
-- "SAGE_ODBC"), which the gateway reads through System.Data.Odbc from the DSN named by Credenciales(0). Here that DSN
-- is a SQLite file reached through unixODBC and the SQLite3 ODBC driver (Debian unixodbc, libsqliteodbc), e.g. in an
-- odbc.ini that the ODBCINI environment variable names:
--   [SAGE50]
--   Driver=SQLite3
--   Database=/path/to/sage.db
-- Its queries are the project's resx My/Resources.resx, whose text the sources do not hold; they and these tables
-- were written from their callers and the cSG* classes, whose member names are the Sage 50 columns: journal headers
-- (JrnlHdr: sales invoices JournalEx 8, credit notes 9; receipts carry a PaymentMethod) and rows (JrnlRow: items
-- RowType 0, sales tax 5, freight 6; a receipt row links to the invoice it pays through LinkToAnotherTrx), customers,
-- items, employees, units of measure, jobs and customer addresses. Sage returns empty text and zeros, not NULLs.
CREATE TABLE IF NOT EXISTS JrnlHdr (PostOrder INTEGER PRIMARY KEY, JournalEx INTEGER DEFAULT 0, CustVendId INTEGER DEFAULT 0,
  Reference TEXT DEFAULT '', SalesTaxCode TEXT DEFAULT '', TransactionDate DATE, DateDue DATE, Description TEXT DEFAULT '',
  EmpRecordNumber INTEGER DEFAULT 0, ShipToName TEXT DEFAULT '', ShipToAddress1 TEXT DEFAULT '', ShipToAddress2 TEXT DEFAULT '',
  PurchOrder TEXT DEFAULT '', Comment TEXT DEFAULT '', MainAmount NUMERIC DEFAULT 0, PaymentMethod TEXT DEFAULT '');
CREATE TABLE IF NOT EXISTS JrnlRow (PostOrder INTEGER, RowNumber INTEGER DEFAULT 0, ItemRecordNumber INTEGER DEFAULT 0,
  RowDescription TEXT DEFAULT '', Quantity NUMERIC DEFAULT 0, UnitCost NUMERIC DEFAULT 0, Amount NUMERIC DEFAULT 0,
  SalesTaxType INTEGER DEFAULT 0, UMGUID TEXT DEFAULT '', RowType INTEGER DEFAULT 0, DistNumber INTEGER DEFAULT 0,
  LinkToAnotherTrx INTEGER DEFAULT 0, JobRecordNumber INTEGER DEFAULT 0);
CREATE TABLE IF NOT EXISTS Customers (CustomerRecordNumber INTEGER PRIMARY KEY, CustomerID TEXT DEFAULT '',
  Customer_Bill_Name TEXT DEFAULT '', Phone_Number TEXT DEFAULT '', CustomField1 TEXT DEFAULT '', CustomField2 TEXT DEFAULT '',
  CustomField3 TEXT DEFAULT '', CustomField4 TEXT DEFAULT '', CustomField5 TEXT DEFAULT '', eMail_Address TEXT DEFAULT '',
  WEB_Address TEXT DEFAULT '');
CREATE TABLE IF NOT EXISTS LineItem (ItemRecordNumber INTEGER PRIMARY KEY, ItemID TEXT DEFAULT '', ItemDescription TEXT DEFAULT '',
  CustomField1 TEXT DEFAULT '', CustomField2 TEXT DEFAULT '', CustomField3 TEXT DEFAULT '', CustomField4 TEXT DEFAULT '',
  CustomField5 TEXT DEFAULT '', PurchasingUMGUID TEXT DEFAULT '', SalesUMGUID TEXT DEFAULT '', StockingUM TEXT DEFAULT '',
  UPC_SKU TEXT DEFAULT '');
CREATE TABLE IF NOT EXISTS Employee (EmpRecordNumber INTEGER PRIMARY KEY, EmployeeID TEXT DEFAULT '', EmployeeName TEXT DEFAULT '');
CREATE TABLE IF NOT EXISTS UnitMeasure (UMGUID TEXT PRIMARY KEY, UMID TEXT DEFAULT '');
CREATE TABLE IF NOT EXISTS Jobs (JobRecordNumber INTEGER PRIMARY KEY, CustRecordNumber INTEGER DEFAULT 0);
CREATE TABLE IF NOT EXISTS Address (CustomerRecordNumber INTEGER, AddressLine1 TEXT DEFAULT '', AddressLine2 TEXT DEFAULT '');
CREATE TABLE IF NOT EXISTS Company (CompanyName TEXT DEFAULT '');
