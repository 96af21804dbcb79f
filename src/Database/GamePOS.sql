-- GamePOS database schema (SQL Server). Log tables carry dbDateTime, filled by getdate().
CREATE TABLE tbl_POS (dbID INT IDENTITY(1,1) PRIMARY KEY, dbPOSMACID NVARCHAR(50) NOT NULL, dbPOSName NVARCHAR(100),
    dbPOSRecharge NVARCHAR(10), dbPOSTickets NVARCHAR(10), dbPOSTicketsCash NVARCHAR(10), dbPOSGifts NVARCHAR(10),
    dbPOSSales NVARCHAR(10), dbPOSSalesCash NVARCHAR(10), dbVIPSales NVARCHAR(10), dbVIPSalesCash NVARCHAR(10),
    dbVoucherEnabled NVARCHAR(10), dbManualLogin NVARCHAR(10), dbReturnEnabled NVARCHAR(10), dbPOSNFC NVARCHAR(10),
    dbActive NVARCHAR(10), dbisKiosk NVARCHAR(10), dbPrintCopy INT, dbisClubbed NVARCHAR(10), dbVouchers NVARCHAR(10));
CREATE TABLE tbl_ServerConfiguration (dbServerIP NVARCHAR(50), dbSystemID NVARCHAR(50), dbOperationStartTime NVARCHAR(5),
    dbOperationEndTime NVARCHAR(5), dbOperationSameDayEnd NVARCHAR(10), dbCardExpiryMonths INT, dbBlanketCoverValue DECIMAL(18,2),
    dbQRorBar NVARCHAR(10), dbPOSReportPrint NVARCHAR(10), dbDefaultCustomerRegistration NVARCHAR(10));
CREATE TABLE tbl_Staff (dbID INT IDENTITY(1,1) PRIMARY KEY, dbName NVARCHAR(100), dbRFID NVARCHAR(50), dbAccessRights NVARCHAR(50),
    dbManager NVARCHAR(10), dbFinance NVARCHAR(10), dbFinancePassword NVARCHAR(100), dbActive NVARCHAR(10));
CREATE TABLE tbl_GameTickets (dbID INT IDENTITY(1,1) PRIMARY KEY, dbName NVARCHAR(100), dbPrice DECIMAL(18,2), dbImage NVARCHAR(MAX),
    dbCategory NVARCHAR(50), dbActive NVARCHAR(10));
CREATE TABLE tbl_Card (dbRFID NVARCHAR(50) PRIMARY KEY, dbName NVARCHAR(100), dbSerial NVARCHAR(50), dbCardCategory NVARCHAR(50),
    dbCardLocation NVARCHAR(50), dbGameCategory NVARCHAR(50), dbActualCost DECIMAL(18,2), dbBonusCost DECIMAL(18,2), dbExpiry NVARCHAR(8),
    dbAvatar NVARCHAR(100), dbTimeStart NVARCHAR(5), dbTimeEnd NVARCHAR(5), dbActive NVARCHAR(10), dbPoints INT, dbSystemID NVARCHAR(50),
    dbIssued NVARCHAR(10), dbLastUpdated DATETIME);
CREATE TABLE tbl_LogsCard (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbRFID NVARCHAR(50), dbName NVARCHAR(100),
    dbSerial NVARCHAR(50), dbCardCategory NVARCHAR(50), dbCardLocation NVARCHAR(50), dbGameCategory NVARCHAR(50), dbActualCost DECIMAL(18,2),
    dbBonusCost DECIMAL(18,2), dbExpiry NVARCHAR(8), dbAvatar NVARCHAR(100), dbTimeStart NVARCHAR(5), dbTimeEnd NVARCHAR(5), dbActive NVARCHAR(10),
    dbPoints INT, dbSystemID NVARCHAR(50), dbIssued NVARCHAR(10), dbRemarks NVARCHAR(200), dbValue DECIMAL(18,2), dbPOSID NVARCHAR(50));
CREATE TABLE tbl_Cardtranstemp (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbRFID NVARCHAR(50));
CREATE TABLE tbl_LogsDeviceTrans (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbDeviceID NVARCHAR(100),
    dbRFID NVARCHAR(50), dbRemarks NVARCHAR(200), dbTransaction NVARCHAR(10), dbAmount DECIMAL(18,2), dbType NVARCHAR(20));
CREATE TABLE tbl_VoucherBonus (dbVoucher NVARCHAR(50) PRIMARY KEY, dbAmountPercentage DECIMAL(18,2), dbBonusPercentage DECIMAL(18,2),
    dbDate DATETIME DEFAULT getdate(), dbExpirable NVARCHAR(10), dbExpired DATETIME, dbExpiry DATETIME);
CREATE TABLE tbl_LogsVoucherBonus (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbPOSID NVARCHAR(50),
    dbVoucher NVARCHAR(50), dbAmountPercentage DECIMAL(18,2), dbBonusPercentage DECIMAL(18,2), dbDate DATETIME, dbExpirable NVARCHAR(10),
    dbExpired DATETIME, dbExpiry DATETIME, dbUsageRemarks NVARCHAR(400), dbRemarks NVARCHAR(200), dbAmount DECIMAL(18,2), dbBonus DECIMAL(18,2));
CREATE TABLE tbl_LogsGameTicketTrans (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbTicketName NVARCHAR(100),
    dbRFID NVARCHAR(50), dbRemarks NVARCHAR(200), dbTransaction NVARCHAR(10), dbAmount DECIMAL(18,2));
CREATE TABLE tbl_LogsGameTicket (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbName NVARCHAR(100),
    dbRemarks NVARCHAR(200), dbValue DECIMAL(18,2), dbPOSID NVARCHAR(50));
CREATE TABLE tbl_TransPOS (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbPOSID NVARCHAR(50),
    dbUserID NVARCHAR(100), dbTillOpen NVARCHAR(50), dbTransaction DECIMAL(18,2));
CREATE TABLE tbl_Till (dbID INT IDENTITY(1,1) PRIMARY KEY, dbPOSID NVARCHAR(50), dbOpenedBy NVARCHAR(50), dbOpeningBalance DECIMAL(18,2),
    dbOpenTime DATETIME DEFAULT getdate(), dbClosedBy NVARCHAR(50), dbExpectedBalance DECIMAL(18,2), dbClosingBalance DECIMAL(18,2),
    dbCloseTime DATETIME);
CREATE TABLE tbl_LogsReprint (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbAuthorisedBy NVARCHAR(100),
    dbPOSID NVARCHAR(50), dbUserID NVARCHAR(100), dbTicketName NVARCHAR(100), dbTicketValue NVARCHAR(50));
CREATE TABLE tbl_Customers (dbID INT IDENTITY(1,1) PRIMARY KEY, dbDateTime DATETIME DEFAULT getdate(), dbName NVARCHAR(100),
    dbPhone NVARCHAR(50), dbPOSID NVARCHAR(50));
