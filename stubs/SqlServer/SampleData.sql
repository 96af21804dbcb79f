-- Sample data for trying GamePOS on the SQL Server stand-in. The start command puts this machine's MAC
-- (as SplashFrm reads it) in place of __POSMAC__.
INSERT INTO tbl_POS (dbPOSMACID, dbPOSName, dbPOSRecharge, dbPOSTickets, dbPOSTicketsCash, dbPOSGifts, dbPOSSales, dbPOSSalesCash, dbVIPSales, dbVIPSalesCash, dbVoucherEnabled, dbManualLogin, dbReturnEnabled, dbPOSNFC, dbActive, dbisKiosk, dbPrintCopy, dbisClubbed, dbVouchers)
    VALUES ('__POSMAC__', 'Ticket Counter 1', 'True', 'True', 'True', 'False', 'False', 'False', 'False', 'False', 'True', 'True', 'False', 'True', 'True', 'False', 1, 'False', 'True');
INSERT INTO tbl_ServerConfiguration (dbServerIP, dbSystemID, dbOperationStartTime, dbOperationEndTime, dbOperationSameDayEnd, dbCardExpiryMonths, dbBlanketCoverValue, dbQRorBar, dbPOSReportPrint, dbDefaultCustomerRegistration)
    VALUES ('127.0.0.1', '1', '06:00', '05:59', 'False', 12, 100, 'True', 'True', 'False');
INSERT INTO tbl_Staff (dbName, dbRFID, dbAccessRights, dbManager, dbFinance, dbFinancePassword, dbActive) VALUES ('Ali Cashier', 'A1B2C3D4', 'Cashier', 'False', 'False', NULL, 'True');
INSERT INTO tbl_Staff (dbName, dbRFID, dbAccessRights, dbManager, dbFinance, dbFinancePassword, dbActive) VALUES ('Sara Manager', 'B5C6D7E8', 'Manager', 'True', 'True', '4321', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Bumper Cars', 100, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Carousel', 50, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Ferris Wheel', 80, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Go Karts', 150, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Haunted House', 70, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Mini Golf', 60, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Roller Coaster', 120, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Swing Ride', 40, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Train Ride', 30, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Water Slide', 90, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category A', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Air Hockey', 20, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category B', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Basketball Hoops', 25, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category B', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Bowling Lane', 200, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category C', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Laser Tag', 180, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category D', 'True');
INSERT INTO tbl_GameTickets (dbName, dbPrice, dbImage, dbCategory, dbActive) VALUES ('Virtual Reality', 250, 'iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg==', 'Category E', 'True');
INSERT INTO tbl_Card (dbRFID, dbName, dbSerial, dbCardCategory, dbCardLocation, dbGameCategory, dbActualCost, dbBonusCost, dbExpiry, dbAvatar, dbTimeStart, dbTimeEnd, dbActive, dbPoints, dbSystemID, dbIssued)
    VALUES ('04A1B2C3', 'Guest', 'GC-0001', 'Game', 'Counter', 'Game', 500, 50, '20271231', '', '00:00', '00:00', 'TRUE', 0, '1', 'TRUE');
INSERT INTO tbl_Card (dbRFID, dbName, dbSerial, dbCardCategory, dbCardLocation, dbGameCategory, dbActualCost, dbBonusCost, dbExpiry, dbAvatar, dbTimeStart, dbTimeEnd, dbActive, dbPoints, dbSystemID, dbIssued)
    VALUES ('04D5E6F7', 'Guest', 'GC-0002', 'Game', 'Counter', 'Game', 60, 0, '20271231', '', '00:00', '00:00', 'TRUE', 0, '1', 'TRUE');
INSERT INTO tbl_VoucherBonus (dbVoucher, dbAmountPercentage, dbBonusPercentage, dbExpirable, dbExpired, dbExpiry) VALUES ('ONCE10', 10, 0, 'TRUE', NULL, '2099-12-31 00:00:00');
INSERT INTO tbl_VoucherBonus (dbVoucher, dbAmountPercentage, dbBonusPercentage, dbExpirable, dbExpired, dbExpiry) VALUES ('ALWAYS20', 20, 0, 'FALSE', NULL, NULL);
