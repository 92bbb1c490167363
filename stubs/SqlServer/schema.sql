-- Stand-in schema for the vendor's databases Progress and SupportCenter, in one SQLite file.
-- The SQL Server stand-in (TdsServer.vb) runs this on its first start. Columns are named as the
-- program reads and writes them.

-- Progress
CREATE TABLE Logos (Company_ID INTEGER PRIMARY KEY, [Company Name] TEXT, [Company Address] TEXT,
    [Company Address2] TEXT, [Company City] TEXT, [Company State] TEXT, [Company Zip] TEXT,
    [Company Phone] TEXT, [Company Fax] TEXT, [Company Email] TEXT, [Company URL] TEXT,
    DisplayCompanyName TEXT, DisplayCompanyAddress TEXT, DisplayCompanyAddress2 TEXT,
    DisplayCompanyCity TEXT, DisplayCompanyState TEXT, DisplayCompanyZip TEXT,
    DisplayCompanyPhone TEXT, DisplayCompanyFax TEXT, DisplayCompanyEmail TEXT,
    RegistrationKey TEXT, AdminFirstName TEXT, AdminLastName TEXT, SupportURL TEXT);
CREATE TABLE FootPrints (FootPrintID INTEGER PRIMARY KEY, FootPrintTypeID INTEGER, Public_IP TEXT,
    Local_IP TEXT, Company_ID INTEGER, CompanyName TEXT, CompanyPhone TEXT, CompanyEmail TEXT,
    DownloadPercent INTEGER, Success INTEGER, ErrorText TEXT, GUIDCode TEXT, DateTimeStamp TEXT);
CREATE TABLE InstallerMessages (BrandCode INTEGER PRIMARY KEY, Message TEXT);
CREATE TABLE DownloadServers (DownloadServerID INTEGER PRIMARY KEY, DownloadServerAddress TEXT,
    DownloadServerUserID TEXT, DownloadServerPassword TEXT, DownloadServerPath TEXT, Active INTEGER);
CREATE TABLE DownloadServerHistory (DownloadServerHistoryID INTEGER PRIMARY KEY,
    DownloadServerID INTEGER, DowloadTimeStamp TEXT, FootPrintGUID TEXT);
CREATE TABLE FreeDownloadLicenses (FreeDownloadLicenseID INTEGER PRIMARY KEY, Company_ID INTEGER,
    LicenseText TEXT);
CREATE TABLE MailOutbox (MailID INTEGER PRIMARY KEY, [From] TEXT, [To] TEXT, Subject TEXT,
    Body TEXT, Queued TEXT);

-- SupportCenter
CREATE TABLE Companies (Company_ID INTEGER PRIMARY KEY, CompanyName TEXT, StreetAddr1 TEXT,
    StreetAddr2 TEXT, City TEXT, State TEXT, Zip TEXT, CompanyPhone TEXT, CompanyFax TEXT,
    CompanyFullName TEXT, EMail TEXT, WebAddress TEXT, CompanySyncID INTEGER, FranchiseID INTEGER);
CREATE TABLE [Phone Book] (Phone_ID INTEGER PRIMARY KEY, Company_ID INTEGER, [Last Name] TEXT,
    [First Name] TEXT, [Phone Number] TEXT, [Email Address] TEXT, [Fax Number] TEXT, Title TEXT);

-- Seed rows. Logos 1001 is a registered office; its workstation registration code is
-- E010B45E (1001 RC4-encrypted with the registration code key). Download server 1 is the FTP
-- stand-in on this machine; its password "download" is stored RC4-encrypted with the key
-- InstallProgress decrypts it with.
INSERT INTO Logos (Company_ID, [Company Name], [Company Phone]) VALUES (1001, 'Lakeside Realty', '(555) 010-2000');
INSERT INTO InstallerMessages (BrandCode, Message) VALUES
    (1, 'Did you know? Pro Gold i2 keeps every Century 21 listing a click away.'),
    (10, 'Did you know? Pro Gold i2 works for every independent office.');
INSERT INTO DownloadServers VALUES (1, '127.0.0.1', 'progold', '50BF44DE10904357', 'ProGoldInstallFiles', 1);
