-- Security database: tables, stored procedures and the rows a first run needs.
-- Run once against an empty server; batches are separated by GO lines.

CREATE DATABASE [Security]
GO

USE [Security]
GO

-- ---------------------------------------------------------------------------
-- Settings
-- ---------------------------------------------------------------------------

CREATE TABLE cmnSettings (
    Market int NOT NULL,
    [Group] int NOT NULL,
    Item int NOT NULL,
    [Value] nvarchar(500) NULL,
    PRIMARY KEY (Market, [Group], Item)
)

CREATE TABLE cmnSecuritySettings (
    [Group] int NOT NULL,
    Item int NOT NULL,
    [Value] nvarchar(50) NULL,
    PRIMARY KEY ([Group], Item)
)

CREATE TABLE cmnRelatedConnections (
    DataConnection nvarchar(500) NOT NULL
)

CREATE TABLE cmnCompanyBranches (
    ID int NOT NULL PRIMARY KEY,
    BranchNameAr nvarchar(50) NULL,
    BranchNameEn nvarchar(50) NULL
)

-- ---------------------------------------------------------------------------
-- Users, groups, systems and privileges
-- ---------------------------------------------------------------------------

CREATE TABLE cmnUsers (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    fullNameAr nvarchar(50) NULL,
    fullNameEn nvarchar(50) NULL,
    userId nvarchar(50) NOT NULL,
    password nvarchar(50) NULL,
    passwordExpiryDate datetime NULL,
    userLevel int NULL,
    wordNumber int NULL,
    Branch int NULL
)

CREATE TABLE cmnUserGroups (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GroupNameAr nvarchar(50) NULL,
    GroupNameEn nvarchar(50) NULL
)

CREATE TABLE cmnPasswords (
    userId int NOT NULL,
    password nvarchar(50) NULL,
    [date] datetime NULL
)

CREATE TABLE cmnSystems (
    systemNo int NOT NULL PRIMARY KEY,
    systemNameAr nvarchar(50) NULL,
    systemNameEn nvarchar(50) NULL
)

CREATE TABLE cmnAccessLevels (
    system int NOT NULL,
    procedureNameAr nvarchar(100) NULL,
    procedureNameEn nvarchar(100) NULL,
    procedurLevel float NOT NULL,
    wordNumber int NOT NULL,
    Active bit NOT NULL
)

CREATE TABLE cmnPrivilages (
    [user] int NOT NULL,
    system int NOT NULL,
    accessLevel nvarchar(4000) NULL,
    active bit NULL,
    expiryDate datetime NULL,
    interfaceLanguage int NULL,
    PRIMARY KEY ([user], system)
)

CREATE TABLE cmnGroupPrivilages (
    [group] int NOT NULL,
    system int NOT NULL,
    accessLevel nvarchar(4000) NULL,
    PRIMARY KEY ([group], system)
)

-- ---------------------------------------------------------------------------
-- Advanced security
-- ---------------------------------------------------------------------------

CREATE TABLE cmnAdvancedSecurityTypes (
    ID int NOT NULL PRIMARY KEY,
    NameAr nvarchar(50) NULL,
    NameEn nvarchar(50) NULL
)

CREATE TABLE cmnAdvancedSecurity (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [User] int NULL,
    Type int NULL,
    [Value] int NULL
)

-- ---------------------------------------------------------------------------
-- Activity written by the login code and the screens
-- ---------------------------------------------------------------------------

CREATE TABLE cmnUserActions (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    actionType nvarchar(100) NULL,
    details nvarchar(4000) NULL,
    userId int NULL,
    logDate datetime NULL
)

CREATE TABLE cmnActiveUsers (
    UserID int NULL,
    LoginDate datetime NULL,
    Active bit NULL
)

CREATE TABLE cmnLoginTrials (
    logDate datetime NULL,
    logDate1 datetime NULL,
    IPAddress nvarchar(50) NULL,
    ComputerName nvarchar(50) NULL,
    userId nvarchar(50) NULL,
    Password nvarchar(50) NULL
)

CREATE TABLE cmnSecurityActions (
    userId int NULL,
    userId1 int NULL,
    system int NULL,
    procedurLevel float NULL,
    wordNumber int NULL,
    logDate datetime NULL,
    logDate1 datetime NULL,
    IPAddress nvarchar(50) NULL,
    computerName nvarchar(50) NULL,
    sucessful bit NULL
)

-- ---------------------------------------------------------------------------
-- Entry log
-- ---------------------------------------------------------------------------

CREATE TABLE logReports (
    logReport int NOT NULL PRIMARY KEY,
    TableNameAr nvarchar(100) NULL,
    TableNameEn nvarchar(100) NULL,
    tableName nvarchar(128) NOT NULL,
    idFieldName nvarchar(128) NOT NULL
)

CREATE TABLE logReportFieldIdentifier (
    logReport int NOT NULL,
    fieldName nvarchar(128) NOT NULL
)

CREATE TABLE logReportDetails (
    logReport int NOT NULL,
    fieldName nvarchar(128) NOT NULL,
    fieldNameAr nvarchar(100) NULL,
    fieldNameEn nvarchar(100) NULL
)

CREATE TABLE Log_cmnUsers (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    recordId int NULL,
    logDate datetime NULL,
    userId nvarchar(50) NULL,
    action nvarchar(20) NULL
)

CREATE TABLE Log_cmnUserGroups (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    recordId int NULL,
    logDate datetime NULL,
    userId nvarchar(50) NULL,
    action nvarchar(20) NULL
)

CREATE TABLE Log_cmnAdvancedSecurity (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    recordId int NULL,
    logDate datetime NULL,
    userId nvarchar(50) NULL,
    action nvarchar(20) NULL
)

-- ---------------------------------------------------------------------------
-- Accounts, portfolios and customers the advanced security rules point at
-- ---------------------------------------------------------------------------

CREATE TABLE accAccounts (
    Account int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    AccountNumber nvarchar(50) NOT NULL,
    NameAr nvarchar(100) NULL,
    ShortNameAr nvarchar(50) NULL,
    NameEn nvarchar(100) NULL,
    ShortNameEn nvarchar(50) NULL,
    Currency int NULL,
    Parent int NULL,
    [Level] int NULL,
    fileDate datetime NULL,
    accountClassification int NULL,
    accountNature int NULL
)

CREATE TABLE accAPARSetup (
    APARNumber int NOT NULL PRIMARY KEY,
    APARNameAr nvarchar(100) NULL,
    APARNameEn nvarchar(100) NULL
)

CREATE TABLE brkCustomers (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    AccountNumber int NULL,
    CustomerNameAr nvarchar(100) NULL,
    CustomerNameEn nvarchar(100) NULL
)

CREATE TABLE prtPortfolios (
    Portfolio int NOT NULL PRIMARY KEY,
    PortfolioNameAr nvarchar(100) NULL,
    PortfolioNameEn nvarchar(100) NULL
)

CREATE TABLE prtPortfolioTypes (
    PorfolioType int NOT NULL PRIMARY KEY,
    DescriptionAr nvarchar(100) NULL,
    DescriptionEn nvarchar(100) NULL
)
GO

-- ---------------------------------------------------------------------------
-- cmnUsers procedures
-- ---------------------------------------------------------------------------

CREATE PROCEDURE cmnUsers_Select
    @ID int
AS
SELECT id, fullNameAr, fullNameEn, userId, password, passwordExpiryDate, userLevel, wordNumber, Branch
FROM cmnUsers
WHERE id = @ID
GO

CREATE PROCEDURE cmnUsers_Insert
    @fullNameAr nvarchar(50),
    @fullNameEn nvarchar(50),
    @userId nvarchar(50),
    @password nvarchar(50),
    @passwordExpiryDate datetime,
    @userLevel int,
    @wordNumber int,
    @Branch int
AS
INSERT INTO cmnUsers (fullNameAr, fullNameEn, userId, password, passwordExpiryDate, userLevel, wordNumber, Branch)
VALUES (@fullNameAr, @fullNameEn, @userId, @password, @passwordExpiryDate, @userLevel, @wordNumber, @Branch)

SELECT id, fullNameAr, fullNameEn, userId, password, passwordExpiryDate, userLevel, wordNumber, Branch
FROM cmnUsers
WHERE id = SCOPE_IDENTITY()
GO

CREATE PROCEDURE cmnUsers_Update
    @fullNameAr nvarchar(50),
    @fullNameEn nvarchar(50),
    @userId nvarchar(50),
    @password nvarchar(50),
    @passwordExpiryDate datetime,
    @userLevel int,
    @wordNumber int,
    @Branch int,
    @Original_id int,
    @Original_Branch int,
    @Original_fullNameAr nvarchar(50),
    @Original_fullNameEn nvarchar(50),
    @Original_password nvarchar(50),
    @Original_passwordExpiryDate datetime,
    @Original_userId nvarchar(50),
    @Original_userLevel int,
    @Original_wordNumber int,
    @id int
AS
UPDATE cmnUsers
SET fullNameAr = @fullNameAr,
    fullNameEn = @fullNameEn,
    userId = @userId,
    password = @password,
    passwordExpiryDate = @passwordExpiryDate,
    userLevel = @userLevel,
    wordNumber = @wordNumber,
    Branch = @Branch
WHERE id = @Original_id

SELECT id, fullNameAr, fullNameEn, userId, password, passwordExpiryDate, userLevel, wordNumber, Branch
FROM cmnUsers
WHERE id = @id
GO

CREATE PROCEDURE cmnUsers_Delete
    @Original_id int,
    @Original_Branch int,
    @Original_fullNameAr nvarchar(50),
    @Original_fullNameEn nvarchar(50),
    @Original_password nvarchar(50),
    @Original_passwordExpiryDate datetime,
    @Original_userId nvarchar(50),
    @Original_userLevel int,
    @Original_wordNumber int
AS
DELETE FROM cmnUsers
WHERE id = @Original_id
GO

CREATE PROCEDURE cmnUsers_MoveFirst
AS
SELECT TOP 1 id FROM cmnUsers ORDER BY id
GO

CREATE PROCEDURE cmnUsers_MovePrevious
    @ID int
AS
SELECT TOP 1 id FROM cmnUsers WHERE id < @ID ORDER BY id DESC
GO

CREATE PROCEDURE cmnUsers_MoveNext
    @ID int
AS
SELECT TOP 1 id FROM cmnUsers WHERE id > @ID ORDER BY id
GO

CREATE PROCEDURE cmnUsers_MoveLast
AS
SELECT TOP 1 id FROM cmnUsers ORDER BY id DESC
GO

-- ---------------------------------------------------------------------------
-- cmnUserGroups procedures
-- ---------------------------------------------------------------------------

CREATE PROCEDURE cmnUserGroups_Select
    @id int
AS
SELECT id, GroupNameAr, GroupNameEn
FROM cmnUserGroups
WHERE id = @id
GO

CREATE PROCEDURE cmnUserGroups_Insert
    @GroupNameAr nvarchar(50),
    @GroupNameEn nvarchar(50)
AS
INSERT INTO cmnUserGroups (GroupNameAr, GroupNameEn)
VALUES (@GroupNameAr, @GroupNameEn)

SELECT id, GroupNameAr, GroupNameEn
FROM cmnUserGroups
WHERE id = SCOPE_IDENTITY()
GO

CREATE PROCEDURE cmnUserGroups_Update
    @GroupNameAr nvarchar(50),
    @GroupNameEn nvarchar(50),
    @Original_id int,
    @Original_GroupNameAr nvarchar(50),
    @Original_GroupNameEn nvarchar(50),
    @id int
AS
UPDATE cmnUserGroups
SET GroupNameAr = @GroupNameAr,
    GroupNameEn = @GroupNameEn
WHERE id = @Original_id

SELECT id, GroupNameAr, GroupNameEn
FROM cmnUserGroups
WHERE id = @id
GO

CREATE PROCEDURE cmnUserGroups_Delete
    @Original_id int,
    @Original_GroupNameAr nvarchar(50),
    @Original_GroupNameEn nvarchar(50)
AS
DELETE FROM cmnUserGroups
WHERE id = @Original_id
GO

CREATE PROCEDURE cmnUserGroups_MoveFirst
AS
SELECT TOP 1 id FROM cmnUserGroups ORDER BY id
GO

CREATE PROCEDURE cmnUserGroups_MovePrevious
    @ID int
AS
SELECT TOP 1 id FROM cmnUserGroups WHERE id < @ID ORDER BY id DESC
GO

CREATE PROCEDURE cmnUserGroups_MoveNext
    @ID int
AS
SELECT TOP 1 id FROM cmnUserGroups WHERE id > @ID ORDER BY id
GO

CREATE PROCEDURE cmnUserGroups_MoveLast
AS
SELECT TOP 1 id FROM cmnUserGroups ORDER BY id DESC
GO

-- ---------------------------------------------------------------------------
-- cmnAdvancedSecurity procedures
-- ---------------------------------------------------------------------------

CREATE PROCEDURE cmnAdvancedSecurity_Select
    @ID int
AS
SELECT ID, [User], Type, [Value]
FROM cmnAdvancedSecurity
WHERE ID = @ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_Insert
    @Param1 int,
    @Type int,
    @Value int
AS
INSERT INTO cmnAdvancedSecurity ([User], Type, [Value])
VALUES (@Param1, @Type, @Value)

SELECT ID, [User], Type, [Value]
FROM cmnAdvancedSecurity
WHERE ID = SCOPE_IDENTITY()
GO

CREATE PROCEDURE cmnAdvancedSecurity_Update
    @Param2 int,
    @Type int,
    @Value int,
    @Original_ID int,
    @Original_Type int,
    @Original_User int,
    @Original_Value int,
    @ID int
AS
UPDATE cmnAdvancedSecurity
SET [User] = @Param2,
    Type = @Type,
    [Value] = @Value
WHERE ID = @Original_ID

SELECT ID, [User], Type, [Value]
FROM cmnAdvancedSecurity
WHERE ID = @ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_Delete
    @Original_ID int,
    @Original_Type int,
    @Original_User int,
    @Original_Value int
AS
DELETE FROM cmnAdvancedSecurity
WHERE ID = @Original_ID
GO

-- Receivables and payables rules (type 1)

CREATE PROCEDURE cmnAdvancedSecurity_MoveFirst
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE Type = 1 ORDER BY ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_MovePrevious
    @ID int
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE ID < @ID AND Type = 1 ORDER BY ID DESC
GO

CREATE PROCEDURE cmnAdvancedSecurity_MoveNext
    @ID int
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE ID > @ID AND Type = 1 ORDER BY ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_MoveLast
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE Type = 1 ORDER BY ID DESC
GO

-- Portfolio and customer rules (types 2 and 4)

CREATE PROCEDURE cmnAdvancedSecurity_MoveFirst_Cust
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE Type IN (2, 4) ORDER BY ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_MovePrevious_Cust
    @ID int
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE ID < @ID AND Type IN (2, 4) ORDER BY ID DESC
GO

CREATE PROCEDURE cmnAdvancedSecurity_MoveNext_Cust
    @ID int
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE ID > @ID AND Type IN (2, 4) ORDER BY ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_MoveLast_Cust
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE Type IN (2, 4) ORDER BY ID DESC
GO

-- Portfolio type rules (type 3)

CREATE PROCEDURE cmnAdvancedSecurity_MoveFirst_Ptyp
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE Type = 3 ORDER BY ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_MovePrevious_Ptyp
    @ID int
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE ID < @ID AND Type = 3 ORDER BY ID DESC
GO

CREATE PROCEDURE cmnAdvancedSecurity_MoveNext_Ptyp
    @ID int
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE ID > @ID AND Type = 3 ORDER BY ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_MoveLast_Ptyp
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE Type = 3 ORDER BY ID DESC
GO

-- Posting account rules (type 5)

CREATE PROCEDURE cmnAdvancedSecurity_MoveFirst_ST
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE Type = 5 ORDER BY ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_MovePrevious_ST
    @ID int
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE ID < @ID AND Type = 5 ORDER BY ID DESC
GO

CREATE PROCEDURE cmnAdvancedSecurity_MoveNext_ST
    @ID int
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE ID > @ID AND Type = 5 ORDER BY ID
GO

CREATE PROCEDURE cmnAdvancedSecurity_MoveLast_ST
AS
SELECT TOP 1 ID AS id FROM cmnAdvancedSecurity WHERE Type = 5 ORDER BY ID DESC
GO

-- ---------------------------------------------------------------------------
-- Accounts
-- ---------------------------------------------------------------------------

CREATE PROCEDURE accAccounts_Insert
    @AccountNumber nvarchar(50),
    @NameAr nvarchar(100),
    @ShortNameAr nvarchar(50),
    @NameEn nvarchar(100),
    @ShortNameEn nvarchar(50),
    @Currency int,
    @Parent int,
    @Param1 int,
    @fileDate datetime,
    @accountClassification int,
    @accountNature int
AS
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature)
VALUES (@AccountNumber, @NameAr, @ShortNameAr, @NameEn, @ShortNameEn, @Currency, @Parent, @Param1, @fileDate, @accountClassification, @accountNature)
GO

-- ---------------------------------------------------------------------------
-- Seed rows
-- ---------------------------------------------------------------------------

-- Account levels (group 4), related databases and active-users button (group 5),
-- customer nodes (group 6), database and file names (group 8).
INSERT INTO cmnSettings (Market, [Group], Item, [Value]) VALUES (1, 4, 2, N'4')
INSERT INTO cmnSettings (Market, [Group], Item, [Value]) VALUES (1, 5, 305, N'0')
INSERT INTO cmnSettings (Market, [Group], Item, [Value]) VALUES (1, 5, 340, N'1')
INSERT INTO cmnSettings (Market, [Group], Item, [Value]) VALUES (1, 6, 1, N'6')
INSERT INTO cmnSettings (Market, [Group], Item, [Value]) VALUES (1, 8, 1, N'Security')
INSERT INTO cmnSettings (Market, [Group], Item, [Value]) VALUES (1, 8, 2, N'Security_Data')
INSERT INTO cmnSettings (Market, [Group], Item, [Value]) VALUES (1, 8, 3, N'Security_Log')

-- Password rules: minimum length, change period (days), expiry warning (days),
-- letters and digits required, no reuse of old passwords.
INSERT INTO cmnSecuritySettings ([Group], Item, [Value]) VALUES (1, 1, N'6')
INSERT INTO cmnSecuritySettings ([Group], Item, [Value]) VALUES (1, 2, N'90')
INSERT INTO cmnSecuritySettings ([Group], Item, [Value]) VALUES (1, 3, N'7')
INSERT INTO cmnSecuritySettings ([Group], Item, [Value]) VALUES (1, 4, N'1')
INSERT INTO cmnSecuritySettings ([Group], Item, [Value]) VALUES (1, 5, N'1')

INSERT INTO cmnCompanyBranches (ID, BranchNameAr, BranchNameEn) VALUES (1, N'الفرع الرئيسي', N'Main Branch')

-- Administrator; the password is Encrypt("admin").
INSERT INTO cmnUsers (fullNameAr, fullNameEn, userId, password, passwordExpiryDate, userLevel, wordNumber, Branch) VALUES (N'مدير النظام', N'Administrator', N'admin', N'7C87541FD3F3EF5016E12D411900C87A6046A8E8', '2026-01-01T00:00:00', 1, 1, 1)

INSERT INTO cmnUserGroups (GroupNameAr, GroupNameEn) VALUES (N'مديرو النظام', N'Administrators')
INSERT INTO cmnUserGroups (GroupNameAr, GroupNameEn) VALUES (N'مدخلو البيانات', N'Data Entry')

INSERT INTO cmnSystems (systemNo, systemNameAr, systemNameEn) VALUES (1, N'نظام الأمان', N'Security')
INSERT INTO cmnSystems (systemNo, systemNameAr, systemNameEn) VALUES (2, N'الحسابات', N'Accounts')

INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (1, N'المستخدمون', N'Users', 1, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (1, N'مجموعات المستخدمين', N'User Groups', 2, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (1, N'صلاحيات المستخدمين', N'User Privileges', 4, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (1, N'صلاحيات المجموعات', N'Group Privileges', 8, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (1, N'الحماية المتقدمة', N'Advanced Security', 16, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (1, N'إعدادات كلمة المرور', N'Password Settings', 32, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (1, N'سجل الإدخال', N'Entry Log', 64, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (1, N'صيانة قاعدة البيانات', N'Database Maintenance', 128, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (2, N'دليل الحسابات', N'Chart of Accounts', 1, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (2, N'القيود اليومية', N'Journal Vouchers', 2, 1, 1)
INSERT INTO cmnAccessLevels (system, procedureNameAr, procedureNameEn, procedurLevel, wordNumber, Active) VALUES (2, N'ميزان المراجعة', N'Trial Balance', 4, 1, 1)

INSERT INTO cmnAdvancedSecurityTypes (ID, NameAr, NameEn) VALUES (1, N'الذمم المدينة والدائنة', N'Receivables and Payables')
INSERT INTO cmnAdvancedSecurityTypes (ID, NameAr, NameEn) VALUES (2, N'محفظة', N'Portfolio')
INSERT INTO cmnAdvancedSecurityTypes (ID, NameAr, NameEn) VALUES (3, N'نوع المحفظة', N'Portfolio Type')
INSERT INTO cmnAdvancedSecurityTypes (ID, NameAr, NameEn) VALUES (4, N'عميل', N'Customer')
INSERT INTO cmnAdvancedSecurityTypes (ID, NameAr, NameEn) VALUES (5, N'حساب تحليلي', N'Posting Account')

-- Entry log: the logged tables and the fields the record browser shows.
INSERT INTO logReports (logReport, TableNameAr, TableNameEn, tableName, idFieldName) VALUES (1, N'المستخدمون', N'Users', N'cmnUsers', N'id')
INSERT INTO logReports (logReport, TableNameAr, TableNameEn, tableName, idFieldName) VALUES (2, N'مجموعات المستخدمين', N'User Groups', N'cmnUserGroups', N'id')
INSERT INTO logReports (logReport, TableNameAr, TableNameEn, tableName, idFieldName) VALUES (3, N'الحماية المتقدمة', N'Advanced Security', N'cmnAdvancedSecurity', N'ID')

INSERT INTO logReportFieldIdentifier (logReport, fieldName) VALUES (1, N'userId')
INSERT INTO logReportFieldIdentifier (logReport, fieldName) VALUES (1, N'fullNameAr')
INSERT INTO logReportFieldIdentifier (logReport, fieldName) VALUES (1, N'fullNameEn')
INSERT INTO logReportFieldIdentifier (logReport, fieldName) VALUES (2, N'GroupNameAr')
INSERT INTO logReportFieldIdentifier (logReport, fieldName) VALUES (2, N'GroupNameEn')
INSERT INTO logReportFieldIdentifier (logReport, fieldName) VALUES (3, N'[User]')
INSERT INTO logReportFieldIdentifier (logReport, fieldName) VALUES (3, N'Type')
INSERT INTO logReportFieldIdentifier (logReport, fieldName) VALUES (3, N'[Value]')

INSERT INTO logReportDetails (logReport, fieldName, fieldNameAr, fieldNameEn) VALUES (1, N'userId', N'اسم الدخول', N'Login')
INSERT INTO logReportDetails (logReport, fieldName, fieldNameAr, fieldNameEn) VALUES (1, N'fullNameAr', N'الاسم بالعربية', N'Arabic Name')
INSERT INTO logReportDetails (logReport, fieldName, fieldNameAr, fieldNameEn) VALUES (1, N'fullNameEn', N'الاسم بالإنجليزية', N'English Name')
INSERT INTO logReportDetails (logReport, fieldName, fieldNameAr, fieldNameEn) VALUES (2, N'GroupNameAr', N'اسم المجموعة بالعربية', N'Arabic Group Name')
INSERT INTO logReportDetails (logReport, fieldName, fieldNameAr, fieldNameEn) VALUES (2, N'GroupNameEn', N'اسم المجموعة بالإنجليزية', N'English Group Name')
INSERT INTO logReportDetails (logReport, fieldName, fieldNameAr, fieldNameEn) VALUES (3, N'[User]', N'المستخدم', N'User')
INSERT INTO logReportDetails (logReport, fieldName, fieldNameAr, fieldNameEn) VALUES (3, N'Type', N'النوع', N'Type')
INSERT INTO logReportDetails (logReport, fieldName, fieldNameAr, fieldNameEn) VALUES (3, N'[Value]', N'القيمة', N'Value')

-- Chart of accounts, four levels. Accounts are numbered 1.. in insertion order, and Parent
-- refers to those numbers. Account 6 (Customers) is the customer node of cmnSettings group 6.
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'1', N'الأصول', N'الأصول', N'Assets', N'Assets', 1, 0, 1, '2026-01-01T00:00:00', 1, 1)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'2', N'الخصوم', N'الخصوم', N'Liabilities', N'Liabilities', 1, 0, 1, '2026-01-01T00:00:00', 1, 2)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'11', N'الأصول المتداولة', N'أصول متداولة', N'Current Assets', N'Current Assets', 1, 1, 2, '2026-01-01T00:00:00', 1, 1)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'21', N'الخصوم المتداولة', N'خصوم متداولة', N'Current Liabilities', N'Current Liabilities', 1, 2, 2, '2026-01-01T00:00:00', 1, 2)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'111', N'النقدية والبنوك', N'النقدية', N'Cash and Banks', N'Cash', 1, 3, 3, '2026-01-01T00:00:00', 1, 1)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'112', N'العملاء', N'العملاء', N'Customers', N'Customers', 1, 3, 3, '2026-01-01T00:00:00', 1, 1)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'211', N'الموردون', N'الموردون', N'Suppliers', N'Suppliers', 1, 4, 3, '2026-01-01T00:00:00', 1, 2)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'1111', N'الصندوق الرئيسي', N'الصندوق', N'Main Cash', N'Cash', 1, 5, 4, '2026-01-01T00:00:00', 1, 1)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'1112', N'البنك الأهلي', N'البنك', N'National Bank', N'Bank', 1, 5, 4, '2026-01-01T00:00:00', 1, 1)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'1121', N'أحمد علي', N'أحمد علي', N'Ahmed Ali', N'Ahmed Ali', 1, 6, 4, '2026-01-01T00:00:00', 1, 1)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'1122', N'سارة محمد', N'سارة محمد', N'Sara Mohammed', N'Sara Mohammed', 1, 6, 4, '2026-01-01T00:00:00', 1, 1)
INSERT INTO accAccounts (AccountNumber, NameAr, ShortNameAr, NameEn, ShortNameEn, Currency, Parent, [Level], fileDate, accountClassification, accountNature) VALUES (N'2111', N'شركة التوريدات العامة', N'التوريدات', N'General Supplies Co.', N'Supplies', 1, 7, 4, '2026-01-01T00:00:00', 1, 2)

-- Receivables and payables: numbered by their level-3 node accounts.
INSERT INTO accAPARSetup (APARNumber, APARNameAr, APARNameEn) VALUES (6, N'ذمم العملاء', N'Customer Receivables')
INSERT INTO accAPARSetup (APARNumber, APARNameAr, APARNameEn) VALUES (7, N'ذمم الموردين', N'Supplier Payables')

INSERT INTO prtPortfolioTypes (PorfolioType, DescriptionAr, DescriptionEn) VALUES (1, N'أفراد', N'Individuals')
INSERT INTO prtPortfolioTypes (PorfolioType, DescriptionAr, DescriptionEn) VALUES (2, N'شركات', N'Companies')
INSERT INTO prtPortfolioTypes (PorfolioType, DescriptionAr, DescriptionEn) VALUES (3, N'صناديق استثمار', N'Investment Funds')

INSERT INTO prtPortfolios (Portfolio, PortfolioNameAr, PortfolioNameEn) VALUES (1001, N'محفظة أحمد علي', N'Ahmed Ali Portfolio')
INSERT INTO prtPortfolios (Portfolio, PortfolioNameAr, PortfolioNameEn) VALUES (1002, N'محفظة سارة محمد', N'Sara Mohammed Portfolio')
INSERT INTO prtPortfolios (Portfolio, PortfolioNameAr, PortfolioNameEn) VALUES (1003, N'محفظة صندوق النمو', N'Growth Fund Portfolio')

-- Customers share their numbers with the portfolios above.
INSERT INTO brkCustomers (AccountNumber, CustomerNameAr, CustomerNameEn) VALUES (1001, N'أحمد علي', N'Ahmed Ali')
INSERT INTO brkCustomers (AccountNumber, CustomerNameAr, CustomerNameEn) VALUES (1002, N'سارة محمد', N'Sara Mohammed')
INSERT INTO brkCustomers (AccountNumber, CustomerNameAr, CustomerNameEn) VALUES (1003, N'صندوق النمو', N'Growth Fund')
GO
