-- Settings file AppSett.mdb (read by DatabaseHelper.LoadSettings through the OLEDB stand-in, an
-- SQLite file here): one row per setting, all values text. make-settings.sh builds it and wraps
-- it as Appett.ASI.
CREATE TABLE Settings (SettingName TEXT PRIMARY KEY, SettingValue TEXT);
INSERT INTO Settings (SettingName, SettingValue) VALUES
 ('SecurityLevel', '51'),
 ('SQLServerComputerName', 'localhost'),
 ('SQLServerInstanceName', ''),
 ('SQLServerUsername', 'ticket'),
 ('SQLServerPassword', 'ticket'),
 ('DatabaseName', 'TicketManager'),
 ('PrinterName', 'PDF'),
 ('FastPrint', 'True'),
 ('POSIP', 'Saman,LAN,127.0.0.1,17000,SSP,QR'),
 ('POSEnabled', 'True'),
 ('StoreID', '1'),
 ('NaghdEnabled', '3'),
 ('PriceUnit', '0'),
 ('DisplayType', '0'),
 ('UsePartnersCategories', 'False');
