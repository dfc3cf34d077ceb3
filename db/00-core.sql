-- Core schema shared by every part: people and users, groups and their members, roles and modules
-- with their permissions, system settings, the shared hierarchical lookup tables, and the system
-- settings procedure DataGet. MariaDB dialect, loaded first by scripts/start-db.sh. The logon
-- records (UserLogin, CompanyData) and Logout, LogoutAllUsers, CompanyDataGet are db/003-shell.sql's.
--
-- Conventions (see stubs/SqlServer/Program.vb):
-- * A procedure parameter is named as the T-SQL parameter without '@' (@fk_User -> fk_User); the
--   SQL Server stand-in passes arguments by name, so order does not matter and left-out ones are NULL.
--   Where a parameter has a column's name, qualify the column (u.fk_User): MariaDB reads a bare name
--   as the parameter.
-- * UNIQUEIDENTIFIER is CHAR(36), bit is BOOLEAN, money is DECIMAL(19,4), datetime is DATETIME(3).
-- * User passwords are stored as 001's User page stores them: the INT that String.GetHashCode gives
--   for the typed password under Mono (the seeded admin's password "admin" is 66403596).

CREATE TABLE Person (
    pk_Person INT AUTO_INCREMENT PRIMARY KEY,
    FirstName VARCHAR(50) NULL,
    MiddleName VARCHAR(50) NULL,
    LastName VARCHAR(50) NULL,
    IsInactive BOOLEAN NOT NULL DEFAULT 0,
    RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3)
);

CREATE TABLE `User` (
    pk_User INT AUTO_INCREMENT PRIMARY KEY,
    fk_Person INT NULL,
    `User` VARCHAR(20) NOT NULL UNIQUE,
    Password INT NULL,
    AKA VARCHAR(50) NULL,
    EmployeeID VARCHAR(20) NULL,
    Note VARCHAR(500) NULL,
    fk_Company INT NULL,
    CitationName VARCHAR(50) NULL,
    IsJuvenileRestricted BOOLEAN NOT NULL DEFAULT 0,
    Phone VARCHAR(30) NULL,
    CellPhone VARCHAR(30) NULL,
    EmergencyContact VARCHAR(100) NULL,
    EmergencyContactPhone VARCHAR(30) NULL,
    `Rank` VARCHAR(30) NULL,
    IsInactive BOOLEAN NOT NULL DEFAULT 0,
    Recorder INT NULL,
    RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
    CONSTRAINT fk_User_Person FOREIGN KEY (fk_Person) REFERENCES Person (pk_Person)
);

CREATE TABLE `Group` (
    pk_Group INT AUTO_INCREMENT PRIMARY KEY,
    `Group` VARCHAR(50) NOT NULL,
    Description VARCHAR(200) NULL,
    fk_Image CHAR(36) NULL,
    fk_ParentLocation INT NULL,
    fk_ParentGroup INT NULL,
    IsInactive BOOLEAN NOT NULL DEFAULT 0,
    RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3)
);

-- A member is a user (IsGroup = 0) or another group (IsGroup = 1).
CREATE TABLE GroupMember (
    pk_GroupMember INT AUTO_INCREMENT PRIMARY KEY,
    fk_Group INT NOT NULL,
    fk_Member INT NOT NULL,
    IsGroup BOOLEAN NOT NULL DEFAULT 0,
    CONSTRAINT fk_GroupMember_Group FOREIGN KEY (fk_Group) REFERENCES `Group` (pk_Group) ON DELETE CASCADE
);

-- Keys are the values of JalteNor's UserRoleType.
CREATE TABLE Role (
    pk_Role INT PRIMARY KEY,
    Role VARCHAR(100) NOT NULL,
    Description VARCHAR(200) NULL
);

-- Keys are the values of JalteNor's ModuleType.
CREATE TABLE Module (
    pk_Module INT PRIMARY KEY,
    Module VARCHAR(100) NOT NULL,
    Description VARCHAR(200) NULL,
    IsEnabled BOOLEAN NOT NULL DEFAULT 1
);

-- Role permissions: a role granted to one membership.
CREATE TABLE GroupMemberRole (
    pk_GroupMemberRole INT AUTO_INCREMENT PRIMARY KEY,
    fk_GroupMember INT NOT NULL,
    fk_Role INT NOT NULL,
    CONSTRAINT fk_GroupMemberRole_GroupMember FOREIGN KEY (fk_GroupMember) REFERENCES GroupMember (pk_GroupMember) ON DELETE CASCADE,
    CONSTRAINT fk_GroupMemberRole_Role FOREIGN KEY (fk_Role) REFERENCES Role (pk_Role)
);

-- Module permissions of a group.
CREATE TABLE GroupModule (
    pk_GroupModule INT AUTO_INCREMENT PRIMARY KEY,
    fk_Group INT NOT NULL,
    fk_Module INT NOT NULL,
    IsReader BOOLEAN NOT NULL DEFAULT 1,
    IsPrinter BOOLEAN NOT NULL DEFAULT 1,
    IsWriter BOOLEAN NOT NULL DEFAULT 1,
    CONSTRAINT fk_GroupModule_Group FOREIGN KEY (fk_Group) REFERENCES `Group` (pk_Group) ON DELETE CASCADE,
    CONSTRAINT fk_GroupModule_Module FOREIGN KEY (fk_Module) REFERENCES Module (pk_Module)
);

-- System settings read by DataGet (LoadSystemSetting) and written by DataUpdate.
CREATE TABLE SystemData (
    DataType VARCHAR(50) PRIMARY KEY,
    Data VARCHAR(7000) NULL
);

-- Hierarchical lookup tables shared by the parts: h_<Name>(pk_<Name>, <Name>, Abbreviation,
-- FullString (the path of names from the root), ParentID, IsInactive). Parts add their own h_ tables.
CREATE TABLE h_Location (
    pk_Location INT AUTO_INCREMENT PRIMARY KEY,
    Location VARCHAR(200) NOT NULL,
    Abbreviation VARCHAR(10) NULL,
    FullString VARCHAR(1000) NULL,
    ParentID INT NULL,
    IsInactive BOOLEAN NOT NULL DEFAULT 0,
    KEY ix_h_Location_ParentID (ParentID)
);

CREATE TABLE h_Agency (
    pk_Agency INT AUTO_INCREMENT PRIMARY KEY,
    Agency VARCHAR(200) NOT NULL,
    Abbreviation VARCHAR(10) NULL,
    FullString VARCHAR(1000) NULL,
    ParentID INT NULL,
    IsInactive BOOLEAN NOT NULL DEFAULT 0,
    KEY ix_h_Agency_ParentID (ParentID)
);

-- First data -------------------------------------------------------------------------------------

INSERT INTO Person (pk_Person, FirstName, LastName) VALUES (1, 'System', 'Administrator');
INSERT INTO `User` (pk_User, fk_Person, `User`, Password, AKA) VALUES (1, 1, 'admin', 66403596, 'Admin');
INSERT INTO `Group` (pk_Group, `Group`, Description) VALUES (1, 'Administration', 'Administrators of the system');
INSERT INTO GroupMember (pk_GroupMember, fk_Group, fk_Member, IsGroup) VALUES (1, 1, 1, 0);

INSERT INTO Role (pk_Role, Role) VALUES
    (100, 'Report Reader'), (101, 'Report Creator'), (104, 'Supervisor'), (105, 'Administrator'),
    (106, 'Investigator'), (107, 'Group Printer'), (108, 'Dispatcher'), (109, 'Dispatch Supervisor'),
    (110, 'Clery'), (111, 'Head Reviewing Supervisor'), (112, 'Reviewing Supervisor'), (113, 'Property Manager'),
    (114, 'Preview Access'), (115, 'Review All Reports'), (116, 'Officer'), (117, 'Schedule Officer'),
    (118, 'Schedule Administrator'), (119, 'Schedule Supervisor'), (120, 'Medical Officer'), (121, 'Statscan Officer'),
    (122, 'UCR Officer'), (123, 'Lost/Found Property Editor'), (124, 'User In Review Level'), (125, 'Add Group Documents'),
    (126, 'Agency Admin'), (127, 'Edit Report Read Only'), (128, 'Information Technology'), (129, 'Injury Tab'),
    (130, 'Investigation Supervisor'), (131, 'OT Approve Others'), (132, 'OT High Approve'), (133, 'OT Low Approve'),
    (134, 'SS Permission'), (135, 'Senior Response User'), (136, 'View Completed Investigation');

INSERT INTO Module (pk_Module, Module) VALUES
    (1, 'No Module'), (100, 'Event Shift Log'), (101, 'After Hours'), (102, 'BOLO'), (103, 'Citation'),
    (104, 'Dispatch'), (105, 'Key Tracking'), (106, 'Property'), (107, 'Training'), (108, 'Trespass'),
    (109, 'Visitor Tracking'), (110, 'Activity Report'), (111, 'Case Report'), (112, 'Follow Up Report'),
    (113, 'Towed Vehicle Report'), (114, 'Clery'), (115, 'Lost Item Report'), (116, 'Found Item Report'),
    (117, 'Investigation'), (118, 'Parking Permit'), (119, 'Traffic Stop'), (120, 'Workplace Violence Report'),
    (121, 'Emergency Response'), (122, 'Online Reporting'), (123, 'Online Permit'), (125, 'Scheduling'),
    (126, 'Profiling'), (127, 'Shift Information'), (128, 'Shift Information Group');

-- The administrator holds every role in the administration group, which has every module.
INSERT INTO GroupMemberRole (fk_GroupMember, fk_Role) SELECT 1, pk_Role FROM Role;
INSERT INTO GroupModule (fk_Group, fk_Module, IsReader, IsPrinter, IsWriter) SELECT 1, pk_Module, 1, 1, 1 FROM Module WHERE pk_Module <> 1;

INSERT INTO SystemData (DataType, Data) VALUES
    ('TimeMode', 'AMPM'), ('DateFormatOverride', 'M/d/yyyy'), ('MeasurementSystem', 'Imperial'),
    ('EnableOdbcModule', 'FALSE'), ('EnableReportAddress', 'FALSE'), ('StopAutoScreenMaximize', 'FALSE'),
    ('EmailReportsAfterWrittenEnable', 'FALSE'), ('EnableApplicationShutdownLogging', 'FALSE'),
    ('UseUCRCodes', 'FALSE'), ('RunningReleaseVersion', ''), ('MailServer', ''), ('MailPort', '25'),
    ('MailUserName', ''), ('MailPassword', ''), ('MailFrom', '');

-- Procedures ---------------------------------------------------------------------

DELIMITER $$

-- LoadSystemSetting: the value of one system setting (no row when it is not set).
CREATE PROCEDURE DataGet(IN dataType VARCHAR(50))
BEGIN
    SELECT s.Data FROM SystemData s WHERE s.DataType = dataType;
END$$

DELIMITER ;
