-- The site's tables in their plainest form, with the rows a first try needs: customer code C1
-- whose database is on the same server, customer 42, trip 1001, card request R1 and invoice
-- request R7 for trip 1002.
CREATE TABLE CustomerDatabase (CustCode NVARCHAR(20) PRIMARY KEY, CompanyName NVARCHAR(100), ConnectString NVARCHAR(400), ILiveryWebServiceURL NVARCHAR(200), ZenveRelWebServiceURL NVARCHAR(200));
CREATE TABLE Settings (Name NVARCHAR(100) PRIMARY KEY, Value NVARCHAR(4000));
CREATE TABLE Country (Name NVARCHAR(100), GroundPayCountry NVARCHAR(10));
CREATE TABLE CardTypeSaveAs (Name NVARCHAR(50));
CREATE TABLE GroundPayInfo (OwnerID INT, HostName NVARCHAR(200), ProviderID NVARCHAR(50), TerminalID NVARCHAR(50), PaymentName NVARCHAR(100));
CREATE TABLE Customers (CustomerID INT PRIMARY KEY, Name NVARCHAR(100), ContactName NVARCHAR(100), Country NVARCHAR(50));
CREATE TABLE Reservations (TripID INT PRIMARY KEY, CustomerID INT, OwnerID INT, TotalDue DECIMAL(10,2), PickUpDate DATETIME, CustomerAcct NVARCHAR(30), AcctName NVARCHAR(100), Card_ExpDt DATETIME, Card_Street NVARCHAR(200), Card_Zip NVARCHAR(20), Card_Type NVARCHAR(50), PayMethod INT);
CREATE TABLE ResdetailExtension (TripID INT, EncryptedCCData NVARCHAR(400), GroundPayCountry NVARCHAR(10), ResponseCode NVARCHAR(20));
CREATE TABLE iDataCustomerReq (InvoiceNumReq NVARCHAR(50) PRIMARY KEY, Status INT, iManual INT, AccountGroup NVARCHAR(50));
CREATE TABLE CustAcctHist (AcctHistKey INTEGER PRIMARY KEY, CustomerID INT, TripID INT, AcctName NVARCHAR(100), CustomerAcct NVARCHAR(30), Card_ExpDt DATETIME, Card_Street NVARCHAR(200), Card_Zip NVARCHAR(20), PayMethod INT, Token NVARCHAR(100), OrderDate DATETIME, InvoiceNumReq NVARCHAR(50), EntityID NVARCHAR(50), GroundPay_CountryCode NVARCHAR(10), Card_Type NVARCHAR(50), Card_Default BIT, ResponseCode NVARCHAR(20));
CREATE TABLE CreditCardHolderUsedForBillingAccount (ID INTEGER PRIMARY KEY, BillingAccount NVARCHAR(50), AcctName NVARCHAR(100), CustomerAcct NVARCHAR(30), Card_ExpDt DATETIME, Card_Street NVARCHAR(200), Card_Zip NVARCHAR(20), PayMethod INT, Token NVARCHAR(100), OrderDate DATETIME, InvoiceNumReq NVARCHAR(50), GroundPay_CountryCode NVARCHAR(10), Card_Type NVARCHAR(50), iManual INT, AccountGroup NVARCHAR(50), ResponseCode NVARCHAR(20));
CREATE TABLE WebDefaultBooking (CustomerID INT PRIMARY KEY, PayMethod INT, CustomerAcct NVARCHAR(30), AcctName NVARCHAR(100), Card_ExpDt DATETIME, Card_Street NVARCHAR(200), Card_Zip NVARCHAR(20), GroundPay_CountryCode NVARCHAR(10), Card_Type NVARCHAR(50), Card_Default BIT);
CREATE TABLE EventLog (DateTimeStamp DATETIME, OperatorID NVARCHAR(100), TripID NVARCHAR(20), Category NVARCHAR(100), FromData NVARCHAR(4000), ToData NVARCHAR(4000));
CREATE TABLE Deposit (DepositID INTEGER PRIMARY KEY, TripID INT, PayMethod INT, Amount DECIMAL(10,2), Description NVARCHAR(1000), PNRef NVARCHAR(100), AuthCode NVARCHAR(50), Refunded INT, CustomerAcct NVARCHAR(30), UserID NVARCHAR(50), TransactionType NVARCHAR(10), DepositDate DATETIME);
CREATE TABLE InvoiceRequest (TripID INT PRIMARY KEY, DueDate DATETIME, Customer_Company NVARCHAR(100), Customer_FirstName NVARCHAR(100), Customer_LastName NVARCHAR(100), Customer_Email NVARCHAR(100), Customer_Address1 NVARCHAR(200), Customer_City NVARCHAR(100), Customer_State NVARCHAR(50), Customer_Zip NVARCHAR(20), Customer_Country NVARCHAR(50));
CREATE TABLE GroundPayAccountsReceivable (TripID INT PRIMARY KEY, GroupInvoiceNum NVARCHAR(50), GroundPayUUID NVARCHAR(100), IsArchived INT, FirstTripID NVARCHAR(20), InvoiceID NVARCHAR(50), GroundPayAmountPaid DECIMAL(10,2), CustFullName NVARCHAR(200), InvoiceDate DATETIME, Status NVARCHAR(20));
CREATE TABLE TripBookProcessedHoldList (Sequence INT, ProcessedKey NVARCHAR(400), LogDate DATETIME, Caption NVARCHAR(1000), LinkItem NVARCHAR(100), OwnerID INT, TripID INT);

INSERT INTO CustomerDatabase VALUES ('C1', 'Sample Limousine', 'Data Source=127.0.0.1,14330;Initial Catalog=C1;User ID=site;Password=site;Encrypt=false', 'http://127.0.0.1:8091/ws/Service.svc', 'http://127.0.0.1:8091/ws/Service.svc');
INSERT INTO Settings VALUES ('ExpireInHour', '24');
INSERT INTO Settings VALUES ('DefaultCountry', 'USA');
INSERT INTO Settings VALUES ('HideCaptcha', '0');
INSERT INTO Settings VALUES ('IsFullSteamCA', '0');
INSERT INTO Settings VALUES ('IsElmeRenCA', '0');
INSERT INTO Settings VALUES ('MilitaryTime', '1');
INSERT INTO Settings VALUES ('EnforceEnteringStreetAddressAndZIP', '1');
INSERT INTO Settings VALUES ('CompanyPolicy', 'Cancellations within 24 hours of pick-up are charged in full.');
INSERT INTO Settings VALUES ('CompanyFullTitle', 'Sample Limousine');
INSERT INTO Settings VALUES ('CompanyAddress', '1 Main Street');
INSERT INTO Settings VALUES ('CompanyCityStateZipCode', 'Boston, MA 02110');
INSERT INTO Settings VALUES ('CompanyEmail', 'office@example.com');
INSERT INTO Settings VALUES ('CompanyPhone', '555-0100');
INSERT INTO Country VALUES ('United States', 'USA');
INSERT INTO Country VALUES ('Canada', 'CAN');
INSERT INTO CardTypeSaveAs VALUES ('Personal');
INSERT INTO CardTypeSaveAs VALUES ('Business');
INSERT INTO GroundPayInfo VALUES (0, '127.0.0.1', 'P1', 'T1', 'GroundPay');
INSERT INTO Customers VALUES (42, 'Jane Doe', 'Jane', 'USA');
INSERT INTO Reservations VALUES (1001, 42, 0, 125.50, '2027-01-15 10:00:00', '', '', NULL, '', '', '', 0);
INSERT INTO Reservations VALUES (1002, 42, 0, 80.00, '2027-01-20 09:00:00', '', '', NULL, '', '', '', 0);
INSERT INTO iDataCustomerReq VALUES ('R1', 0, 0, 'A');
INSERT INTO iDataCustomerReq VALUES ('R7', 0, 0, 'A');
INSERT INTO CustAcctHist (CustomerID, TripID, AcctName, CustomerAcct, Card_ExpDt, Card_Street, Card_Zip, PayMethod, Token, GroundPay_CountryCode, Card_Type, Card_Default) VALUES (42, 0, 'Jane Doe', '4111XXX1111', '2028-05-31 00:00:00', '1 Elm St', '02110', 3, '4111tok-seed1111', 'USA', 'Personal', 1);
INSERT INTO InvoiceRequest VALUES (1002, NULL, 'Acme', 'Jane', 'Doe', 'jane@example.com', '1 Elm St', 'Boston', 'MA', '02110', 'United States');
INSERT INTO GroundPayAccountsReceivable VALUES (1002, 'G500', 'uuid-1002', 1, '1002', 'INV1002', 80.00, 'Jane Doe', '2026-12-01 00:00:00', 'Open');
