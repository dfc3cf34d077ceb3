-- 001_ZalleVio: the administration pages' tables and stored procedures (groups, members, roles and
-- modules of groups, users, lookup trees, statutes, visitor companies, media files, licence usage,
-- settings). Users, groups, members, roles, modules, SystemData and UserLogin are db/00-core.sql's.
-- Parameter names are the pages' T-SQL names without '@'; columns are qualified where a parameter
-- has the same name.

-- Group logos (ImageList).
CREATE TABLE Image (
    pk_Image CHAR(36) PRIMARY KEY,
    Image VARCHAR(100) NOT NULL
);

CREATE TABLE Statute (
    pk_Statute INT AUTO_INCREMENT PRIMARY KEY,
    Statute VARCHAR(50) NOT NULL UNIQUE,
    Description VARCHAR(50) NULL,
    FineAmount DECIMAL(19,4) NULL,
    IsInactive BOOLEAN NOT NULL DEFAULT 0
);

-- External companies that visitors come from (CompanyListConfig, the user's company).
CREATE TABLE Company (
    pk_Company INT AUTO_INCREMENT PRIMARY KEY,
    Company VARCHAR(100) NOT NULL,
    Address VARCHAR(100) NULL,
    City VARCHAR(50) NULL,
    State VARCHAR(50) NULL,
    Zip VARCHAR(20) NULL,
    Note VARCHAR(500) NULL,
    IsInactive BOOLEAN NOT NULL DEFAULT 0
);

-- Media files of an item; the file itself is kept encrypted by the group's document store.
CREATE TABLE DigitalMedia (
    pk_DigitalMedia CHAR(36) PRIMARY KEY,
    fk_User INT NULL,
    Extension VARCHAR(10) NULL,
    ParentID VARCHAR(50) NULL,
    Detail VARCHAR(200) NULL,
    fk_ItemType INT NULL,
    ContentType VARCHAR(150) NULL,
    Title VARCHAR(50) NULL,
    FormerFileName VARCHAR(50) NULL,
    RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
    IsDeleted BOOLEAN NOT NULL DEFAULT 0
);

-- The licensed number of concurrent logons per kind; nothing here raises them (an unregistered
-- site holds none).
CREATE TABLE License (
    pk_License INT PRIMARY KEY,
    LicenseType VARCHAR(50) NOT NULL,
    LicenseCount INT NOT NULL DEFAULT 0
);
INSERT INTO License (pk_License, LicenseType, LicenseCount) VALUES (1, 'Dispatch', 0), (2, 'Web', 0);

-- The hierarchical lookup tables (h_<TableName>) that HierarchicalDictionaries may edit.
CREATE TABLE HierarchicalTable (
    pk_HierarchicalTable INT AUTO_INCREMENT PRIMARY KEY,
    TableName VARCHAR(50) NOT NULL UNIQUE,
    IsEditable BOOLEAN NOT NULL DEFAULT 1
);
INSERT INTO HierarchicalTable (TableName) VALUES ('Location'), ('Agency');
-- Item 1 of each lookup tree is its hidden top node: the roots are its children (ParentID 1), as the
-- tree controls, HierarchicalDictionaries' Add root and the dispatch program's trees take them.
INSERT INTO h_Location (pk_Location, Location, ParentID) VALUES (1, 'Location', NULL);
INSERT INTO h_Agency (pk_Agency, Agency, ParentID) VALUES (1, 'Agency', NULL);

-- The mail server of this machine (EditGroupWizard's test e-mail and the sites' mail).
UPDATE SystemData SET Data = '127.0.0.1' WHERE DataType = 'MailServer';
UPDATE SystemData SET Data = '2525' WHERE DataType = 'MailPort';
UPDATE SystemData SET Data = 'zenmerel@localhost' WHERE DataType = 'MailFrom';

-- Tables of the other configuration pages: linked search servers, report sub-module names, ODBC
-- queries, menu items, group property locations, location street addresses.
CREATE TABLE DatabaseServer (
    pk_DatabaseServer INT AUTO_INCREMENT PRIMARY KEY,
    EnableSearch BOOLEAN NOT NULL DEFAULT 0,
    AliasName VARCHAR(100) NULL,
    Name VARCHAR(100) NOT NULL,
    `Database` VARCHAR(100) NOT NULL,
    Authentication BOOLEAN NOT NULL DEFAULT 0,
    UserName VARCHAR(100) NULL,
    Password VARCHAR(100) NULL,
    RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3)
);

CREATE TABLE SubReportType (
    pk_SubReportType INT PRIMARY KEY,
    SubReportType VARCHAR(100) NOT NULL,
    CustomLabel VARCHAR(100) NULL
);

CREATE TABLE OdbcQueryType (
    pk_OdbcQueryType INT PRIMARY KEY,
    OdbcQueryType VARCHAR(100) NOT NULL,
    Notes VARCHAR(500) NOT NULL DEFAULT '',
    DSN VARCHAR(100) NOT NULL DEFAULT '',
    UserName VARCHAR(100) NOT NULL DEFAULT '',
    Password VARCHAR(100) NOT NULL DEFAULT '',
    IsActive BOOLEAN NOT NULL DEFAULT 0
);
-- The query the dispatch program's contact lookup (ctlODBCContact) runs against an outside data source.
INSERT INTO OdbcQueryType (pk_OdbcQueryType, OdbcQueryType, Notes) VALUES
    (100, 'Contacts', 'The dispatch program looks up contacts in this data source.');

CREATE TABLE MenuItemConfig (
    pk_MenuItemConfig INT AUTO_INCREMENT PRIMARY KEY,
    fk_FieldDefModule INT NOT NULL,
    MenuItem VARCHAR(100) NOT NULL,
    CustomLabel VARCHAR(100) NULL,
    IsVisible BOOLEAN NOT NULL DEFAULT 1
);
-- The menu items of each module's pages.
INSERT INTO MenuItemConfig (fk_FieldDefModule, MenuItem)
SELECT m.pk_Module, i.MenuItem FROM Module m
  CROSS JOIN (SELECT 1 AS n, 'New' AS MenuItem UNION ALL SELECT 2, 'List' UNION ALL SELECT 3, 'Search' UNION ALL SELECT 4, 'Print') i
 WHERE m.pk_Module <> 1 ORDER BY m.pk_Module, i.n;

CREATE TABLE h_PropertyLocation (
    pk_PropertyLocation INT AUTO_INCREMENT PRIMARY KEY,
    PropertyLocation VARCHAR(200) NOT NULL,
    Abbreviation VARCHAR(10) NULL,
    FullString VARCHAR(1000) NULL,
    ParentID INT NULL,
    IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO HierarchicalTable (TableName) VALUES ('PropertyLocation');
INSERT INTO h_PropertyLocation (pk_PropertyLocation, PropertyLocation, Abbreviation, FullString, ParentID) VALUES
    (1, 'PropertyLocation', NULL, NULL, NULL), (2, 'Evidence Room', 'EVR', 'Evidence Room', 1),
    (3, 'Property Locker A', 'PLA', 'Property Locker A', 1), (4, 'Property Locker B', 'PLB', 'Property Locker B', 1);

CREATE TABLE GroupPropertyLocation (
    pk_GroupPropertyLocation INT AUTO_INCREMENT PRIMARY KEY,
    fk_Group INT NOT NULL,
    fk_PropertyLocation INT NOT NULL
);

CREATE TABLE LocationAddress (
    fk_Location INT PRIMARY KEY,
    City VARCHAR(50) NULL, State VARCHAR(50) NULL, Zip VARCHAR(20) NULL, Phone VARCHAR(30) NULL, Fax VARCHAR(30) NULL,
    Email VARCHAR(100) NULL, StreetNumber VARCHAR(20) NULL, Direction INT NULL, StreetName VARCHAR(100) NULL,
    StreetType INT NULL, Appartment VARCHAR(20) NULL, isCaseReport BOOLEAN NULL, isDispatchCall BOOLEAN NULL
);

-- A dispatch report waiting to be shown once (CrystalReportDispatch reads and deletes it by ID).
CREATE TABLE DispatchMasterSQLEngineSelect (
    ID CHAR(36) PRIMARY KEY,
    SQLText LONGTEXT NOT NULL,
    CrystalFileName VARCHAR(200) NOT NULL,
    Agencies_Show VARCHAR(5) NOT NULL DEFAULT 'False',
    Confidential_Show VARCHAR(5) NOT NULL DEFAULT 'False',
    Contacts_Show VARCHAR(5) NOT NULL DEFAULT 'False',
    Graphs_Show VARCHAR(5) NOT NULL DEFAULT 'False',
    Officers_Show VARCHAR(5) NOT NULL DEFAULT 'False',
    Vehicles_Show VARCHAR(5) NOT NULL DEFAULT 'False',
    AdvancedNotes_Show VARCHAR(5) NOT NULL DEFAULT 'False'
);

-- Review levels of a group (ReviewConfiguration, EditGroupWizard) and the users who review at each.
CREATE TABLE ReviewGroupLevel (
    fk_Group INT NOT NULL,
    ReviewLevel INT NOT NULL,
    LevelName VARCHAR(50) NULL,
    PRIMARY KEY (fk_Group, ReviewLevel)
);

CREATE TABLE Reviewer (
    fk_Group INT NOT NULL,
    ReviewLevel INT NOT NULL,
    fk_User INT NOT NULL,
    PRIMARY KEY (fk_Group, ReviewLevel, fk_User)
);

DELIMITER $$

-- Settings -----------------------------------------------------------------------------------------

CREATE PROCEDURE DataUpdate(IN dataType VARCHAR(50), IN data VARCHAR(7000))
BEGIN
    INSERT INTO SystemData (DataType, Data) VALUES (dataType, data)
        ON DUPLICATE KEY UPDATE Data = VALUES(Data);
END$$

-- Groups -------------------------------------------------------------------------------------------

CREATE PROCEDURE ImageList(IN fk_User INT)
BEGIN
    SELECT i.pk_Image, i.Image FROM Image i ORDER BY i.Image;
END$$

CREATE PROCEDURE GroupInsert(IN fk_User INT, IN `Group` VARCHAR(50), IN fk_Image CHAR(36), IN fk_parentLocation INT)
BEGIN
    IF EXISTS (SELECT 1 FROM `Group` g WHERE g.`Group` = `Group` AND g.IsInactive = 0) THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'A group with this name already exists.';
    END IF;
    INSERT INTO `Group` (`Group`, fk_Image, fk_ParentLocation) VALUES (`Group`, fk_Image, fk_parentLocation);
END$$

CREATE PROCEDURE GroupUpdate(IN fk_User INT, IN fk_Group INT, IN `Group` VARCHAR(50), IN fk_Image CHAR(36),
                             IN fk_parentLocation INT, IN Description VARCHAR(200))
BEGIN
    UPDATE `Group` g SET g.`Group` = `Group`, g.fk_Image = fk_Image, g.fk_ParentLocation = fk_parentLocation,
           g.Description = Description
     WHERE g.pk_Group = fk_Group;
END$$

CREATE PROCEDURE GroupInformationGet(IN fk_Group INT, IN fk_User INT)
BEGIN
    -- The report masters read columns 1, 5 and 7 (the group's location, incident type and violation trees).
    SELECT g.`Group`, g.fk_ParentLocation, g.fk_Image, g.Description, g.pk_Group, g.fk_ParentIncidentType, g.fk_ParentGroup,
           g.fk_ParentViolation
      FROM `Group` g WHERE g.pk_Group = fk_Group;
END$$

CREATE PROCEDURE GroupNameGet(IN fk_Group INT)
BEGIN
    SELECT g.`Group` FROM `Group` g WHERE g.pk_Group = fk_Group;
END$$

CREATE PROCEDURE GroupParentGet(IN fk_Group INT)
BEGIN
    SELECT g.pk_Group, g.`Group` FROM GroupMember m JOIN `Group` g ON g.pk_Group = m.fk_Group
     WHERE m.fk_Member = fk_Group AND m.IsGroup = 1 ORDER BY g.`Group`;
END$$

CREATE PROCEDURE GroupAllList(IN fk_User INT)
BEGIN
    SELECT g.pk_Group, g.`Group`, g.fk_Image, g.Description, g.IsInactive FROM `Group` g ORDER BY g.`Group`;
END$$

CREATE PROCEDURE GroupActivate(IN fk_User INT, IN fk_Group INT)
BEGIN
    UPDATE `Group` g SET g.IsInactive = 0 WHERE g.pk_Group = fk_Group;
END$$

-- Members of groups: a user (IsGroup 0) or a group (IsGroup 1), named as the lists show them.
-- ReturnUsers: none for both kinds, 1 for the users only, 0 for the groups only.

CREATE PROCEDURE GroupMemberList(IN fk_User INT, IN fk_Group INT, IN ReturnUsers BOOLEAN)
BEGIN
    IF ReturnUsers = 1 THEN
        -- The users of the group only, as the review pages read them: (member, fk_User, Name).
        SELECT m.pk_GroupMember, m.fk_Member AS fk_User,
               COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS Name
          FROM GroupMember m JOIN `User` u ON u.pk_User = m.fk_Member LEFT JOIN Person p ON p.pk_Person = u.fk_Person
         WHERE m.fk_Group = fk_Group AND m.IsGroup = 0 ORDER BY Name;
    ELSE
        SELECT m.pk_GroupMember,
               CASE WHEN m.IsGroup = 1 THEN g.`Group`
                    ELSE COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) END AS Member,
               m.IsGroup, m.fk_Member
          FROM GroupMember m
          LEFT JOIN `User` u ON m.IsGroup = 0 AND u.pk_User = m.fk_Member
          LEFT JOIN Person p ON p.pk_Person = u.fk_Person
          LEFT JOIN `Group` g ON m.IsGroup = 1 AND g.pk_Group = m.fk_Member
         WHERE m.fk_Group = fk_Group AND (ReturnUsers IS NULL OR m.IsGroup = 1)
         ORDER BY m.IsGroup DESC, Member;
    END IF;
END$$

CREATE PROCEDURE MemberNotInGroupList(IN fk_User INT, IN fk_Group INT, IN ReturnUsers BOOLEAN)
BEGIN
    SELECT x.fk_Member, x.Member, x.IsGroup FROM (
        SELECT u.pk_User AS fk_Member,
               COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS Member, 0 AS IsGroup
          FROM `User` u LEFT JOIN Person p ON p.pk_Person = u.fk_Person
         WHERE u.IsInactive = 0 AND IFNULL(ReturnUsers, 1) = 1
           AND NOT EXISTS (SELECT 1 FROM GroupMember m WHERE m.fk_Group = fk_Group AND m.IsGroup = 0 AND m.fk_Member = u.pk_User)
        UNION ALL
        SELECT g.pk_Group, g.`Group`, 1
          FROM `Group` g
         WHERE IFNULL(ReturnUsers, 0) = 0 AND g.IsInactive = 0 AND g.pk_Group <> fk_Group
           AND NOT EXISTS (SELECT 1 FROM GroupMember m WHERE m.fk_Group = fk_Group AND m.IsGroup = 1 AND m.fk_Member = g.pk_Group)
    ) x ORDER BY x.IsGroup DESC, x.Member;
END$$

CREATE PROCEDURE GroupMemberInsert(IN fk_User INT, IN fk_Group INT, IN fk_Member INT, IN IsGroup BOOLEAN)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM GroupMember m WHERE m.fk_Group = fk_Group AND m.fk_Member = fk_Member AND m.IsGroup = IFNULL(IsGroup, 0)) THEN
        INSERT INTO GroupMember (fk_Group, fk_Member, IsGroup) VALUES (fk_Group, fk_Member, IFNULL(IsGroup, 0));
    END IF;
END$$

CREATE PROCEDURE GroupMemberDelete(IN fk_User INT, IN fk_GroupMember INT)
BEGIN
    DELETE FROM GroupMember WHERE pk_GroupMember = fk_GroupMember;
END$$

CREATE PROCEDURE UserNameByGroupMemberGet(IN fk_GroupMember INT)
BEGIN
    SELECT CASE WHEN m.IsGroup = 1 THEN g.`Group`
                ELSE COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) END
      FROM GroupMember m
      LEFT JOIN `User` u ON m.IsGroup = 0 AND u.pk_User = m.fk_Member
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
      LEFT JOIN `Group` g ON m.IsGroup = 1 AND g.pk_Group = m.fk_Member
     WHERE m.pk_GroupMember = fk_GroupMember;
END$$

-- Roles of members -----------------------------------------------------------------------------------

CREATE PROCEDURE RoleList(IN fk_User INT)
BEGIN
    SELECT r.pk_Role, r.Role FROM Role r ORDER BY r.Role;
END$$

CREATE PROCEDURE MemberRoleList()
BEGIN
    SELECT r.pk_Role AS pk_MemberRole, r.Role AS MemberRole FROM Role r ORDER BY r.Role;
END$$

CREATE PROCEDURE GroupRoleGet(IN fk_role INT)
BEGIN
    SELECT r.Role FROM Role r WHERE r.pk_Role = fk_role;
END$$

CREATE PROCEDURE RoleNotInGroupMemberList(IN fk_User INT, IN fk_GroupMember INT)
BEGIN
    SELECT r.pk_Role, r.Role FROM Role r
     WHERE NOT EXISTS (SELECT 1 FROM GroupMemberRole x WHERE x.fk_GroupMember = fk_GroupMember AND x.fk_Role = r.pk_Role)
     ORDER BY r.Role;
END$$

CREATE PROCEDURE GroupMemberRoleList(IN fk_User INT, IN fk_GroupMember INT)
BEGIN
    SELECT x.pk_GroupMemberRole, r.Role, r.pk_Role FROM GroupMemberRole x JOIN Role r ON r.pk_Role = x.fk_Role
     WHERE x.fk_GroupMember = fk_GroupMember ORDER BY r.Role;
END$$

CREATE PROCEDURE GroupMemberRoleInsert(IN fk_User INT, IN fk_GroupMember INT, IN fk_Role INT)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM GroupMemberRole x WHERE x.fk_GroupMember = fk_GroupMember AND x.fk_Role = fk_Role) THEN
        INSERT INTO GroupMemberRole (fk_GroupMember, fk_Role) VALUES (fk_GroupMember, fk_Role);
    END IF;
END$$

CREATE PROCEDURE GroupMemberRoleDelete(IN fk_User INT, IN fk_GroupmemberRole INT)
BEGIN
    DELETE FROM GroupMemberRole WHERE pk_GroupMemberRole = fk_GroupmemberRole;
END$$

CREATE PROCEDURE GroupRoleMembersList(IN fk_User INT, IN fk_Group INT, IN fk_Role INT)
BEGIN
    SELECT x.pk_GroupMemberRole,
           CASE WHEN m.IsGroup = 1 THEN g.`Group`
                ELSE COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) END AS Member
      FROM GroupMemberRole x JOIN GroupMember m ON m.pk_GroupMember = x.fk_GroupMember
      LEFT JOIN `User` u ON m.IsGroup = 0 AND u.pk_User = m.fk_Member
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
      LEFT JOIN `Group` g ON m.IsGroup = 1 AND g.pk_Group = m.fk_Member
     WHERE m.fk_Group = fk_Group AND x.fk_Role = fk_Role ORDER BY Member;
END$$

CREATE PROCEDURE GroupMemberNotInRoleList(IN fk_User INT, IN fk_Group INT, IN fk_Role INT)
BEGIN
    SELECT m.pk_GroupMember,
           CASE WHEN m.IsGroup = 1 THEN g.`Group`
                ELSE COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) END AS Member
      FROM GroupMember m
      LEFT JOIN `User` u ON m.IsGroup = 0 AND u.pk_User = m.fk_Member
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
      LEFT JOIN `Group` g ON m.IsGroup = 1 AND g.pk_Group = m.fk_Member
     WHERE m.fk_Group = fk_Group
       AND NOT EXISTS (SELECT 1 FROM GroupMemberRole x WHERE x.fk_GroupMember = m.pk_GroupMember AND x.fk_Role = fk_Role)
     ORDER BY Member;
END$$

-- Who holds a role, in which group (RoleSearch); SortID 1 orders by member, 2 by group.
CREATE PROCEDURE MemberListByRole(IN fk_MemberRole INT, IN SortID INT)
BEGIN
    SELECT u.pk_User, u.`User` AS UserName, CONCAT_WS(' ', p.FirstName, p.LastName) AS Name,
           g.pk_Group, g.`Group`
      FROM GroupMemberRole x JOIN GroupMember m ON m.pk_GroupMember = x.fk_GroupMember AND m.IsGroup = 0
      JOIN `User` u ON u.pk_User = m.fk_Member LEFT JOIN Person p ON p.pk_Person = u.fk_Person
      JOIN `Group` g ON g.pk_Group = m.fk_Group
     WHERE x.fk_Role = fk_MemberRole
     ORDER BY CASE WHEN SortID = 1 THEN u.`User` ELSE g.`Group` END, u.`User`;
END$$

-- Modules of groups ------------------------------------------------------------------------------------

CREATE PROCEDURE GroupModuleList(IN fk_User INT, IN fk_Group INT)
BEGIN
    SELECT gm.pk_GroupModule, gm.fk_Module, m.Module FROM GroupModule gm JOIN Module m ON m.pk_Module = gm.fk_Module
     WHERE gm.fk_Group = fk_Group ORDER BY m.Module;
END$$

CREATE PROCEDURE ModuleNotInGroupList(IN fk_User INT, IN fk_Group INT)
BEGIN
    SELECT m.pk_Module, m.Module FROM Module m
     WHERE m.pk_Module <> 1 AND m.IsEnabled = 1
       AND NOT EXISTS (SELECT 1 FROM GroupModule gm WHERE gm.fk_Group = fk_Group AND gm.fk_Module = m.pk_Module)
     ORDER BY m.Module;
END$$

CREATE PROCEDURE GroupModuleInsert(IN fk_User INT, IN fk_Group INT, IN fk_Module INT)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM GroupModule gm WHERE gm.fk_Group = fk_Group AND gm.fk_Module = fk_Module) THEN
        INSERT INTO GroupModule (fk_Group, fk_Module) VALUES (fk_Group, fk_Module);
    END IF;
END$$

CREATE PROCEDURE GroupModuleDelete(IN fk_User INT, IN fk_GroupModule INT)
BEGIN
    DELETE FROM GroupModule WHERE pk_GroupModule = fk_GroupModule;
END$$

-- Users ------------------------------------------------------------------------------------------------

CREATE PROCEDURE UserSearch(IN fk_User INT, IN searchinput VARCHAR(20))
BEGIN
    SELECT u.pk_User, u.`User`, p.FirstName, p.LastName
      FROM `User` u LEFT JOIN Person p ON p.pk_Person = u.fk_Person
     WHERE u.`User` LIKE CONCAT('%', IFNULL(searchinput, ''), '%')
        OR p.FirstName LIKE CONCAT('%', IFNULL(searchinput, ''), '%')
        OR p.LastName LIKE CONCAT('%', IFNULL(searchinput, ''), '%')
     ORDER BY u.`User`;
END$$

CREATE PROCEDURE UserGet(IN fk_Supervisor INT, IN pk_User INT)
BEGIN
    SELECT u.fk_Person, u.EmployeeID, p.FirstName, p.MiddleName, p.LastName, u.Note, u.fk_Company, u.CitationName,
           u.`User`, u.IsJuvenileRestricted, u.Phone, u.CellPhone, u.EmergencyContact, u.EmergencyContactPhone, u.`Rank`
      FROM `User` u LEFT JOIN Person p ON p.pk_Person = u.fk_Person
     WHERE u.pk_User = pk_User;
END$$

CREATE PROCEDURE UserInsert(IN fk_User INT, IN firstname VARCHAR(20), IN middlename VARCHAR(20), IN lastname VARCHAR(20),
                            IN note VARCHAR(500), IN fk_company INT, IN `user` VARCHAR(20), IN password INT,
                            IN citationname VARCHAR(50), IN isjuvenilerestricted BOOLEAN, IN employeeid VARCHAR(20))
BEGIN
    IF EXISTS (SELECT 1 FROM `User` u WHERE u.`User` = `user`) THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'The user name already exists.';
    END IF;
    INSERT INTO Person (FirstName, MiddleName, LastName) VALUES (firstname, middlename, lastname);
    INSERT INTO `User` (fk_Person, `User`, Password, Note, fk_Company, CitationName, IsJuvenileRestricted, EmployeeID, Recorder)
    VALUES (LAST_INSERT_ID(), `user`, password, note, fk_company, citationname, IFNULL(isjuvenilerestricted, 0), employeeid, fk_User);
END$$

CREATE PROCEDURE UserUpdate(IN fk_Supervisor INT, IN fk_User INT, IN fk_person INT, IN firstname VARCHAR(20),
                            IN middlename VARCHAR(20), IN lastname VARCHAR(20), IN note VARCHAR(500), IN fk_company INT,
                            IN citationname VARCHAR(50), IN password INT, IN isjuvenilerestricted BOOLEAN,
                            IN employeeid VARCHAR(20), IN Phone VARCHAR(30), IN CellPhone VARCHAR(30),
                            IN EmergencyContact VARCHAR(100), IN EmergencyContactPhone VARCHAR(30), IN `Rank` VARCHAR(30))
BEGIN
    UPDATE Person p SET p.FirstName = firstname, p.MiddleName = middlename, p.LastName = lastname WHERE p.pk_Person = fk_person;
    UPDATE `User` u SET u.Note = note, u.fk_Company = fk_company, u.CitationName = citationname,
           u.Password = IFNULL(password, u.Password), u.IsJuvenileRestricted = IFNULL(isjuvenilerestricted, 0),
           u.EmployeeID = employeeid, u.Phone = Phone, u.CellPhone = CellPhone, u.EmergencyContact = EmergencyContact,
           u.EmergencyContactPhone = EmergencyContactPhone, u.`Rank` = `Rank`, u.Recorder = fk_Supervisor
     WHERE u.pk_User = fk_User;
END$$

-- Visitor companies ------------------------------------------------------------------------------------

CREATE PROCEDURE CompanyList(IN fk_User INT)
BEGIN
    SELECT c.pk_Company, c.Company, c.Address, c.City, c.State, c.Zip, c.Note FROM Company c
     WHERE c.IsInactive = 0 ORDER BY c.Company;
END$$

CREATE PROCEDURE CompanyInsert(IN fk_user INT, IN Company VARCHAR(100), IN Address VARCHAR(100), IN City VARCHAR(50),
                               IN State VARCHAR(50), IN Zip VARCHAR(20), IN Note VARCHAR(500))
BEGIN
    INSERT INTO Company (Company, Address, City, State, Zip, Note) VALUES (Company, Address, City, State, Zip, Note);
END$$

CREATE PROCEDURE CompanyDelete(IN fk_user INT, IN fk_Company INT)
BEGIN
    UPDATE Company c SET c.IsInactive = 1 WHERE c.pk_Company = fk_Company;
END$$

-- Citation statutes ------------------------------------------------------------------------------------

CREATE PROCEDURE StatuteAllColumnsList()
BEGIN
    SELECT s.pk_Statute, s.Statute, s.Description, s.FineAmount FROM Statute s WHERE s.IsInactive = 0 ORDER BY s.Statute;
END$$

CREATE PROCEDURE StatuteInsert(IN fk_user INT, IN statute VARCHAR(50), IN description VARCHAR(50), IN fineamount DECIMAL(19,4))
BEGIN
    IF EXISTS (SELECT 1 FROM Statute s WHERE s.Statute = statute AND s.IsInactive = 0) THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'This statute already exists.';
    END IF;
    DELETE FROM Statute WHERE Statute.Statute = statute AND Statute.IsInactive = 1;
    INSERT INTO Statute (Statute, Description, FineAmount) VALUES (statute, description, fineamount);
END$$

CREATE PROCEDURE StatuteDelete(IN fk_user INT, IN fk_Statute INT)
BEGIN
    UPDATE Statute s SET s.IsInactive = 1 WHERE s.pk_Statute = fk_Statute;
END$$

CREATE PROCEDURE StatuteUpdateFineAmount(IN fk_user INT, IN fk_statute INT, IN fineamount DECIMAL(19,4))
BEGIN
    UPDATE Statute s SET s.FineAmount = fineamount WHERE s.pk_Statute = fk_statute;
END$$

-- Lookup trees: h_<TableName>(pk_<TableName>, <TableName>, Abbreviation, FullString, ParentID, IsInactive)
-- of the tables listed in HierarchicalTable. The table name is checked against that list before it
-- is put into the statement; values go in as parameters.

CREATE PROCEDURE HierachicalTableNameList(IN IsEditable BOOLEAN)
BEGIN
    SELECT t.pk_HierarchicalTable, t.TableName FROM HierarchicalTable t
     WHERE IsEditable IS NULL OR t.IsEditable = IsEditable ORDER BY t.TableName;
END$$

-- In the order the items were added: Add Root selects the row after the last one shown.
CREATE PROCEDURE HierachicalTableItemList(IN fk_user INT, IN tablename VARCHAR(50))
BEGIN
    IF EXISTS (SELECT 1 FROM HierarchicalTable t WHERE t.TableName = tablename) THEN
        SET @s = CONCAT('SELECT pk_', tablename, ' AS ID, `', tablename, '` AS Name, Abbreviation, FullString, ParentID FROM h_',
                        tablename, ' WHERE IsInactive = 0 AND pk_', tablename, ' <> 1 ORDER BY pk_', tablename);
        PREPARE st FROM @s; EXECUTE st; DEALLOCATE PREPARE st;
    END IF;
END$$

CREATE PROCEDURE HierarchicalTableItemInsert(IN fk_User INT, IN TableName VARCHAR(50), IN fk_ParentItem INT,
                                             IN Item VARCHAR(200), IN Abbreviation VARCHAR(10))
BEGIN
    IF EXISTS (SELECT 1 FROM HierarchicalTable t WHERE t.TableName = TableName) THEN
        SET @parent = fk_ParentItem, @item = Item, @abbr = Abbreviation, @full = NULL, @found = 0;
        SET @s = CONCAT('SELECT COUNT(*), MAX(FullString) INTO @found, @full FROM h_', TableName, ' WHERE pk_', TableName, ' = ?');
        PREPARE st FROM @s; EXECUTE st USING @parent; DEALLOCATE PREPARE st;
        SET @parent = IF(@found = 0, NULL, @parent);
        SET @full = IF(@full IS NULL, @item, CONCAT(@full, ' - ', @item));
        SET @s = CONCAT('INSERT INTO h_', TableName, ' (`', TableName, '`, Abbreviation, FullString, ParentID) VALUES (?, ?, ?, ?)');
        PREPARE st FROM @s; EXECUTE st USING @item, @abbr, @full, @parent; DEALLOCATE PREPARE st;
    END IF;
END$$

CREATE PROCEDURE HierarchicalTableItemUpdate(IN fk_User INT, IN TableName VARCHAR(50), IN pk_Item INT,
                                             IN Item VARCHAR(200), IN Abbreviation VARCHAR(10))
BEGIN
    IF EXISTS (SELECT 1 FROM HierarchicalTable t WHERE t.TableName = TableName) THEN
        SET @id = pk_Item, @item = Item, @abbr = Abbreviation, @full = NULL;
        SET @s = CONCAT('SELECT p.FullString INTO @full FROM h_', TableName, ' c JOIN h_', TableName,
                        ' p ON p.pk_', TableName, ' = c.ParentID WHERE c.pk_', TableName, ' = ?');
        PREPARE st FROM @s; EXECUTE st USING @id; DEALLOCATE PREPARE st;
        SET @full = IF(@full IS NULL, @item, CONCAT(@full, ' - ', @item));
        SET @s = CONCAT('UPDATE h_', TableName, ' SET `', TableName, '` = ?, Abbreviation = ?, FullString = ? WHERE pk_', TableName, ' = ?');
        PREPARE st FROM @s; EXECUTE st USING @item, @abbr, @full, @id; DEALLOCATE PREPARE st;
    END IF;
END$$

CREATE PROCEDURE HierarchicalTableItemDelete(IN fk_User INT, IN tableName VARCHAR(50), IN fk_Item INT)
BEGIN
    IF EXISTS (SELECT 1 FROM HierarchicalTable t WHERE t.TableName = tableName) THEN
        SET @id = fk_Item;
        SET @s = CONCAT('UPDATE h_', tableName, ' SET IsInactive = 1 WHERE pk_', tableName, ' = ? OR ParentID = ?');
        PREPARE st FROM @s; EXECUTE st USING @id, @id; DEALLOCATE PREPARE st;
    END IF;
END$$

-- A lookup tree in depth-first order, from the roots or under ParentNode: Id, Name, Abbreviation,
-- Level (1 for the top rows), IsInactive (ZENMERELDropDownTree, WebTree, ZENMERELTreeDropDown).
CREATE PROCEDURE HierarchicalTableList2(IN TableName VARCHAR(50), IN ParentNode INT)
BEGIN
    DECLARE t VARCHAR(64);
    SELECT i.TABLE_NAME INTO t FROM information_schema.TABLES i
     WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = CONCAT('h_', IF(TableName LIKE 'h\_%', SUBSTRING(TableName, 3), TableName)) LIMIT 1;
    IF t IS NOT NULL THEN
        SET @n = SUBSTRING(t, 3), @parent = ParentNode;
        SET @s = CONCAT('WITH RECURSIVE tr AS (',
            'SELECT pk_', @n, ' AS Id, `', @n, '` AS Name, IFNULL(Abbreviation, '''') AS Abbreviation, 1 AS Level, IsInactive, ',
            'CAST(CONCAT(`', @n, '`, ''#'', LPAD(pk_', @n, ', 10, ''0'')) AS CHAR(2000)) AS SortPath FROM ', t,
            ' WHERE IF(? IS NULL, IFNULL(ParentID, 0) IN (0, 1) AND pk_', @n, ' <> 1, ParentID = ?) ',
            'UNION ALL SELECT c.pk_', @n, ', c.`', @n, '`, IFNULL(c.Abbreviation, ''''), tr.Level + 1, c.IsInactive, ',
            'CONCAT(tr.SortPath, ''/'', c.`', @n, '`, ''#'', LPAD(c.pk_', @n, ', 10, ''0'')) FROM ', t, ' c JOIN tr ON c.ParentID = tr.Id AND c.pk_', @n, ' <> tr.Id) ',
            'SELECT Id, Name, Abbreviation, Level, IsInactive FROM tr ORDER BY SortPath');
        PREPARE st FROM @s; EXECUTE st USING @parent, @parent; DEALLOCATE PREPARE st;
    END IF;
END$$

-- Trees of the tree controls (ZENMERELTree, AddEditNode): a level of h_<TableName> under ParentID
-- (ParentItem in the first request of a tree; none or 0: the top level), each row with its number
-- of children.
CREATE PROCEDURE TreeLoadRootNodes(IN TableName VARCHAR(50), IN ParentID INT, IN ParentItem INT, IN UseTopLevel BOOLEAN)
BEGIN
    IF EXISTS (SELECT 1 FROM information_schema.TABLES i WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = CONCAT('h_', TableName)) THEN
        SET @parent = NULLIF(COALESCE(ParentID, ParentItem), 0);
        SET @s = CONCAT('SELECT t.pk_', TableName, ', t.`', TableName, '`, t.Abbreviation AS abbreviation, t.FullString, ',
                        '(SELECT COUNT(*) FROM h_', TableName, ' c WHERE c.ParentID = t.pk_', TableName, ' AND c.IsInactive = 0) AS HasChildren ',
                        'FROM h_', TableName, ' t WHERE t.IsInactive = 0 AND IF(? IS NULL, IFNULL(t.ParentID, 0) = 0, t.ParentID = ?) ',
                        'ORDER BY t.`', TableName, '`');
        PREPARE st FROM @s; EXECUTE st USING @parent, @parent; DEALLOCATE PREPARE st;
    END IF;
END$$

CREATE PROCEDURE LocationGet(IN fk_location INT, IN TableName VARCHAR(50))
BEGIN
    SET @t = IFNULL(TableName, 'Location');
    IF EXISTS (SELECT 1 FROM information_schema.TABLES i WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = CONCAT('h_', @t)) THEN
        SET @id = fk_location;
        SET @s = CONCAT('SELECT pk_', @t, ', `', @t, '`, FullString, Abbreviation FROM h_', @t, ' WHERE pk_', @t, ' = ?');
        PREPARE st FROM @s; EXECUTE st USING @id; DEALLOCATE PREPARE st;
    END IF;
END$$

CREATE PROCEDURE TreeGetItemByQuickCode(IN TableName VARCHAR(50), IN AbrvQuickCode VARCHAR(20))
BEGIN
    IF EXISTS (SELECT 1 FROM information_schema.TABLES i WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = CONCAT('h_', TableName)) THEN
        SET @code = AbrvQuickCode;
        SET @s = CONCAT('SELECT pk_', TableName, ', FullString FROM h_', TableName, ' WHERE IsInactive = 0 AND Abbreviation = ? LIMIT 1');
        PREPARE st FROM @s; EXECUTE st USING @code; DEALLOCATE PREPARE st;
    END IF;
END$$

CREATE PROCEDURE TreeAbbreviationExists(IN Abbr VARCHAR(20), IN TableName VARCHAR(50))
BEGIN
    IF EXISTS (SELECT 1 FROM information_schema.TABLES i WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = CONCAT('h_', TableName)) THEN
        SET @code = Abbr;
        SET @s = CONCAT('SELECT COUNT(*) FROM h_', TableName, ' WHERE IsInactive = 0 AND Abbreviation = ?');
        PREPARE st FROM @s; EXECUTE st USING @code; DEALLOCATE PREPARE st;
    END IF;
END$$

-- The group pickers of WebTreePage/Tree.aspx: a lookup tree as ID, ParentID, Item, Abbreviation, IsInactive,
-- FineAmount, FullString; ParentNode none or 1 gives every item under the hidden top node, another key
-- the tree under that item (the item itself as its root). Inactive rows only when IsInactive is set.
CREATE PROCEDURE HierarchicalTABLEListLoad(IN TableName VARCHAR(50), IN ParentNode INT, IN IsInactive INT)
BEGIN
    IF EXISTS (SELECT 1 FROM information_schema.TABLES i WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = CONCAT('h_', TableName)) THEN
        SET @root = IF(IFNULL(ParentNode, 1) = 1, NULL, ParentNode), @inactive = IFNULL(IsInactive, 0);
        SET @s = CONCAT('WITH RECURSIVE tr AS (SELECT h.*, IF(? IS NULL, h.ParentID, NULL) AS TreeParent FROM h_', TableName, ' h ',
                        'WHERE IF(? IS NULL, IFNULL(h.ParentID, 0) IN (0, 1) AND h.pk_', TableName, ' <> 1, h.pk_', TableName, ' = ?) ',
                        'UNION ALL SELECT c.*, c.ParentID FROM h_', TableName, ' c JOIN tr ON c.ParentID = tr.pk_', TableName,
                        ' AND c.pk_', TableName, ' <> tr.pk_', TableName, ') ',
                        'SELECT pk_', TableName, ' AS ID, TreeParent AS ParentID, `', TableName, '` AS Item, Abbreviation, IsInactive, ',
                        'NULL AS FineAmount, FullString FROM tr WHERE IsInactive = 0 OR ? = 1 ORDER BY `', TableName, '`');
        PREPARE st FROM @s; EXECUTE st USING @root, @root, @root, @inactive; DEALLOCATE PREPARE st;
    END IF;
END$$

CREATE PROCEDURE GroupLocationUpdate(IN fk_Group INT, IN fk_Location INT)
BEGIN
    UPDATE `Group` g SET g.fk_ParentLocation = fk_Location WHERE g.pk_Group = fk_Group;
END$$

CREATE PROCEDURE GroupIncidentTypeUpdate(IN fk_Group INT, IN fk_IncidentType INT)
BEGIN
    UPDATE `Group` g SET g.fk_ParentIncidentType = fk_IncidentType WHERE g.pk_Group = fk_Group;
END$$

-- Review levels of a group and the reviewers of each level (ReviewConfiguration, EditGroupWizard).

CREATE PROCEDURE ReviewGroupLevelCount(IN fk_Group INT)
BEGIN
    SELECT COUNT(*) FROM ReviewGroupLevel l WHERE l.fk_Group = fk_Group;
END$$

CREATE PROCEDURE ReviewGroupLevelsGet(IN fk_Group INT)
BEGIN
    SELECT l.ReviewLevel, l.LevelName FROM ReviewGroupLevel l WHERE l.fk_Group = fk_Group ORDER BY l.ReviewLevel;
END$$

CREATE PROCEDURE ReviewGroupLevelsClear(IN fk_Group INT)
BEGIN
    DELETE FROM ReviewGroupLevel WHERE ReviewGroupLevel.fk_Group = fk_Group;
END$$

CREATE PROCEDURE ReviewGroupLevelsInsert(IN ReviewLevel INT, IN fk_Group INT, IN LevelName VARCHAR(50))
BEGIN
    INSERT INTO ReviewGroupLevel (fk_Group, ReviewLevel, LevelName) VALUES (fk_Group, ReviewLevel, LevelName);
END$$

CREATE PROCEDURE ReviewersGet(IN fk_Group INT)
BEGIN
    SELECT r.ReviewLevel, r.fk_User, COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS Name
      FROM Reviewer r JOIN `User` u ON u.pk_User = r.fk_User LEFT JOIN Person p ON p.pk_Person = u.fk_Person
     WHERE r.fk_Group = fk_Group ORDER BY r.ReviewLevel, Name;
END$$

CREATE PROCEDURE ReviewersClear(IN fk_Group INT)
BEGIN
    DELETE FROM Reviewer WHERE Reviewer.fk_Group = fk_Group;
END$$

CREATE PROCEDURE ReviewersInsert(IN fk_Group INT, IN ReviewLevel INT, IN fk_User INT)
BEGIN
    INSERT INTO Reviewer (fk_Group, ReviewLevel, fk_User) VALUES (fk_Group, ReviewLevel, fk_User);
END$$

-- EditGroupWizard: a group takes the modules and review levels of another group.
CREATE PROCEDURE GroupCopySettings(IN fk_User INT, IN fk_Group INT, IN fk_FromGroup INT)
BEGIN
    INSERT INTO GroupModule (fk_Group, fk_Module, IsReader, IsPrinter, IsWriter)
    SELECT fk_Group, gm.fk_Module, gm.IsReader, gm.IsPrinter, gm.IsWriter FROM GroupModule gm
     WHERE gm.fk_Group = fk_FromGroup
       AND NOT EXISTS (SELECT 1 FROM GroupModule x WHERE x.fk_Group = fk_Group AND x.fk_Module = gm.fk_Module);
    DELETE FROM ReviewGroupLevel WHERE ReviewGroupLevel.fk_Group = fk_Group;
    INSERT INTO ReviewGroupLevel (fk_Group, ReviewLevel, LevelName)
    SELECT fk_Group, l.ReviewLevel, l.LevelName FROM ReviewGroupLevel l WHERE l.fk_Group = fk_FromGroup;
END$$

-- EditGroupWizard: where the group's documents are kept (the table is db/005-controls.sql's).
CREATE PROCEDURE GroupFileConfigurationUpdate(IN fk_User INT, IN fk_Group INT, IN FileAccessType INT, IN FileConfiguration VARCHAR(2000))
BEGIN
    INSERT INTO GroupFileConfiguration (fk_Group, FileAccessType, FileConfiguration) VALUES (fk_Group, FileAccessType, FileConfiguration)
        ON DUPLICATE KEY UPDATE FileAccessType = VALUES(FileAccessType), FileConfiguration = VALUES(FileConfiguration);
END$$

-- Linked search servers (DatabaseServer). Test: the named database answers on this server.

CREATE PROCEDURE DatabaseServer_GetList()
BEGIN
    SELECT d.pk_DatabaseServer, d.EnableSearch, d.AliasName, d.Name, d.`Database`, d.Authentication, d.UserName, d.Password
      FROM DatabaseServer d ORDER BY d.AliasName;
END$$

CREATE PROCEDURE DatabaseServer_Insert(IN EnableSearch BOOLEAN, IN AliasName VARCHAR(100), IN Name VARCHAR(100), IN `Database` VARCHAR(100),
                                       IN Authentication BOOLEAN, IN UserName VARCHAR(100), IN Password VARCHAR(100), IN RecordDate DATETIME)
BEGIN
    INSERT INTO DatabaseServer (EnableSearch, AliasName, Name, `Database`, Authentication, UserName, Password, RecordDate)
    VALUES (IFNULL(EnableSearch, 0), AliasName, Name, `Database`, IFNULL(Authentication, 0), UserName, Password, IFNULL(RecordDate, NOW(3)));
END$$

CREATE PROCEDURE DatabaseServer_Update(IN pk_DatabaseServer INT, IN EnableSearch BOOLEAN, IN AliasName VARCHAR(100), IN Name VARCHAR(100),
                                       IN `Database` VARCHAR(100), IN Authentication BOOLEAN, IN UserName VARCHAR(100), IN Password VARCHAR(100))
BEGIN
    UPDATE DatabaseServer d SET d.EnableSearch = IFNULL(EnableSearch, 0), d.AliasName = AliasName, d.Name = Name, d.`Database` = `Database`,
           d.Authentication = IFNULL(Authentication, 0), d.UserName = UserName, d.Password = Password
     WHERE d.pk_DatabaseServer = pk_DatabaseServer;
END$$

CREATE PROCEDURE DatabaseServer_Delete(IN pk_DatabaseServer INT)
BEGIN
    DELETE FROM DatabaseServer WHERE DatabaseServer.pk_DatabaseServer = pk_DatabaseServer;
END$$

CREATE PROCEDURE DatabaseServer_Test(IN Name VARCHAR(100), IN `Database` VARCHAR(100), IN UserName VARCHAR(100), IN Password VARCHAR(100), IN EnableSearch BOOLEAN)
BEGIN
    SELECT 1 FROM information_schema.SCHEMATA s WHERE s.SCHEMA_NAME = `Database`;
END$$

-- Names of the reports' sub-modules (ReportingSubModuleNameConfig).

CREATE PROCEDURE SubReportTypeListAll()
BEGIN
    SELECT s.pk_SubReportType, s.SubReportType, IFNULL(s.CustomLabel, s.SubReportType) AS CustomLabel FROM SubReportType s ORDER BY s.SubReportType;
END$$

CREATE PROCEDURE SubReportTypeUpdate(IN fk_User INT, IN fk_SubReportType INT, IN CustomLabel VARCHAR(100))
BEGIN
    UPDATE SubReportType s SET s.CustomLabel = CustomLabel WHERE s.pk_SubReportType = fk_SubReportType;
END$$

-- ODBC queries against an outside data source (OdbcConfig).

CREATE PROCEDURE OdbcQueryTypeList(IN fk_User INT)
BEGIN
    SELECT q.pk_OdbcQueryType, q.OdbcQueryType FROM OdbcQueryType q ORDER BY q.OdbcQueryType;
END$$

CREATE PROCEDURE OdbcQueryGet(IN fk_User INT, IN pk_OdbcQueryType INT)
BEGIN
    SELECT q.Notes, q.DSN, q.UserName, q.Password, q.IsActive FROM OdbcQueryType q WHERE q.pk_OdbcQueryType = pk_OdbcQueryType;
END$$

CREATE PROCEDURE OdbcQueryUpdate(IN fk_User INT, IN fk_OdbcQueryType INT, IN DSN VARCHAR(100), IN UserName VARCHAR(100),
                                 IN Password VARCHAR(100), IN IsActive BOOLEAN)
BEGIN
    UPDATE OdbcQueryType q SET q.DSN = DSN, q.UserName = UserName, q.Password = Password, q.IsActive = IFNULL(IsActive, 0)
     WHERE q.pk_OdbcQueryType = fk_OdbcQueryType;
END$$

-- The files DataExport's exporter writes, in threes of result sets: the file's path (in ExportPath), its
-- header line, its rows.
CREATE PROCEDURE ExportData(IN UserName VARCHAR(50), IN Password VARCHAR(50), IN ExportPath VARCHAR(255))
BEGIN
    SELECT CONCAT(IFNULL(ExportPath, '.'), '/Users.txt') AS FilePath;
    SELECT 'UserID,UserName,FirstName,LastName,' AS Header;
    SELECT u.pk_User, u.`User`, IFNULL(p.FirstName, ''), IFNULL(p.LastName, '')
      FROM `User` u LEFT JOIN Person p ON p.pk_Person = u.fk_Person ORDER BY u.pk_User;
    SELECT CONCAT(IFNULL(ExportPath, '.'), '/Groups.txt') AS FilePath;
    SELECT 'GroupID,Group,' AS Header;
    SELECT g.pk_Group, g.`Group` FROM `Group` g ORDER BY g.pk_Group;
END$$

-- The dispatch report that CrystalReportDispatch shows (its report file DispatchCallReport.rpt runs the
-- procedure of its name): the calls the dispatch program's SQL text selects; the Show_ flags only say which
-- sections the report shows.
CREATE PROCEDURE DispatchCallReport(IN strSQL LONGTEXT, IN Show_Agencies VARCHAR(5), IN Show_Vehicles VARCHAR(5),
                                    IN Show_Contacts VARCHAR(5), IN Show_Officers VARCHAR(5), IN Show_AdvancedNotes VARCHAR(5),
                                    IN Show_Confidential VARCHAR(5), IN Show_Graphs VARCHAR(5)) COMMENT 'tsql:strSQL'
BEGIN
    CALL Dispatch_V2_Master_SQL_Engine_Select(strSQL);
END$$

-- Menu items per module (MenuItemsConfig).

CREATE PROCEDURE GetModuleList(IN fk_Module INT)
BEGIN
    SELECT m.pk_Module, m.Module FROM Module m WHERE m.pk_Module <> 1 AND m.IsEnabled = 1 ORDER BY m.Module;
END$$

CREATE PROCEDURE GetMenuItems(IN ModuleId INT)
BEGIN
    SELECT i.pk_MenuItemConfig, i.IsVisible, IFNULL(i.CustomLabel, i.MenuItem) AS MenuItemDisplay, i.fk_FieldDefModule
      FROM MenuItemConfig i WHERE i.fk_FieldDefModule = ModuleId ORDER BY i.pk_MenuItemConfig;
END$$

CREATE PROCEDURE MenuItemUpdate(IN Id INT, IN fk_User INT, IN IsVisible BOOLEAN, IN CustomLabel VARCHAR(100))
BEGIN
    UPDATE MenuItemConfig i SET i.IsVisible = IFNULL(IsVisible, 1), i.CustomLabel = NULLIF(CustomLabel, '') WHERE i.pk_MenuItemConfig = Id;
END$$

-- Where groups keep property (GroupPropertyLocationConfig): h_PropertyLocation items given to groups.

CREATE PROCEDURE GroupsWithPropertyList(IN fk_User INT)
BEGIN
    SELECT g.pk_Group, g.`Group` FROM `Group` g
     WHERE g.IsInactive = 0 AND EXISTS (SELECT 1 FROM GroupModule gm WHERE gm.fk_Group = g.pk_Group AND gm.fk_Module = 106)
     ORDER BY g.`Group`;
END$$

CREATE PROCEDURE PropertyLocationNotInGroupList(IN fk_Group INT)
BEGIN
    SELECT p.pk_PropertyLocation, p.FullString FROM h_PropertyLocation p
     WHERE p.IsInactive = 0 AND p.pk_PropertyLocation <> 1
       AND NOT EXISTS (SELECT 1 FROM GroupPropertyLocation x WHERE x.fk_Group = fk_Group AND x.fk_PropertyLocation = p.pk_PropertyLocation)
     ORDER BY p.FullString;
END$$

CREATE PROCEDURE PropertyLocationByGroupList(IN fk_Group INT)
BEGIN
    SELECT p.pk_PropertyLocation, p.FullString, x.fk_Group, x.pk_GroupPropertyLocation
      FROM GroupPropertyLocation x JOIN h_PropertyLocation p ON p.pk_PropertyLocation = x.fk_PropertyLocation
     WHERE x.fk_Group = fk_Group ORDER BY p.FullString;
END$$

CREATE PROCEDURE GroupPropertyLocationInsert(IN fk_user INT, IN fk_Group INT, IN fk_Propertylocation INT)
BEGIN
    INSERT INTO GroupPropertyLocation (fk_Group, fk_PropertyLocation) VALUES (fk_Group, fk_Propertylocation);
END$$

CREATE PROCEDURE GroupPropertyLocationDelete(IN fk_user INT, IN fk_GroupPropertyLocation INT)
BEGIN
    DELETE FROM GroupPropertyLocation WHERE pk_GroupPropertyLocation = fk_GroupPropertyLocation;
END$$

-- Street addresses of locations (LocationAddressConfig).

CREATE PROCEDURE LocationAddressGet(IN fk_User INT, IN fk_Location INT)
BEGIN
    SELECT a.* FROM LocationAddress a WHERE a.fk_Location = fk_Location;
END$$

CREATE PROCEDURE LocationAddressInsert(IN fk_User INT, IN fk_Location INT, IN City VARCHAR(50), IN State VARCHAR(50), IN Zip VARCHAR(20),
                                       IN Phone VARCHAR(30), IN Fax VARCHAR(30), IN Email VARCHAR(100), IN StreetNumber VARCHAR(20),
                                       IN Direction INT, IN StreetName VARCHAR(100), IN StreetType INT, IN Appartment VARCHAR(20),
                                       IN isCaseReport BOOLEAN, IN isDispatchCall BOOLEAN)
BEGIN
    INSERT INTO LocationAddress (fk_Location, City, State, Zip, Phone, Fax, Email, StreetNumber, Direction, StreetName, StreetType, Appartment, isCaseReport, isDispatchCall)
    VALUES (fk_Location, City, State, Zip, Phone, Fax, Email, StreetNumber, Direction, StreetName, StreetType, Appartment, isCaseReport, isDispatchCall);
END$$

CREATE PROCEDURE LocationAddressUpdate(IN fk_User INT, IN fk_Location INT, IN City VARCHAR(50), IN State VARCHAR(50), IN Zip VARCHAR(20),
                                       IN Phone VARCHAR(30), IN Fax VARCHAR(30), IN Email VARCHAR(100), IN StreetNumber VARCHAR(20),
                                       IN Direction INT, IN StreetName VARCHAR(100), IN StreetType INT, IN Appartment VARCHAR(20),
                                       IN isCaseReport BOOLEAN, IN isDispatchCall BOOLEAN)
BEGIN
    UPDATE LocationAddress a SET a.City = City, a.State = State, a.Zip = Zip, a.Phone = Phone, a.Fax = Fax, a.Email = Email,
           a.StreetNumber = StreetNumber, a.Direction = Direction, a.StreetName = StreetName, a.StreetType = StreetType,
           a.Appartment = Appartment, a.isCaseReport = isCaseReport, a.isDispatchCall = isDispatchCall
     WHERE a.fk_Location = fk_Location;
END$$

CREATE PROCEDURE LocationAddressDelete(IN fk_User INT, IN fk_Location INT)
BEGIN
    DELETE FROM LocationAddress WHERE LocationAddress.fk_Location = fk_Location;
END$$

-- Media files ------------------------------------------------------------------------------------------

CREATE PROCEDURE DigitalMediaGet(IN fk_User INT, IN parentID VARCHAR(50), IN fk_ItemType INT, IN GetLastItem BOOLEAN)
BEGIN
    SELECT d.pk_DigitalMedia, d.Title, d.Detail, d.ContentType AS contentType, d.Extension AS extension,
           d.FormerFileName, d.RecordDate
      FROM DigitalMedia d
     WHERE d.ParentID = parentID AND d.fk_ItemType = fk_ItemType AND d.IsDeleted = 0
     ORDER BY d.RecordDate DESC;
END$$

CREATE PROCEDURE DigitalMediaInsert(IN fk_User INT, IN pk_DigitalMedia CHAR(36), IN extension VARCHAR(10), IN parentID VARCHAR(50),
                                    IN Detail VARCHAR(200), IN fk_itemType INT, IN Contenttype VARCHAR(150), IN title VARCHAR(50),
                                    IN FormerFileName VARCHAR(50), IN RecordDate DATETIME, IN DefaultText VARCHAR(50))
BEGIN
    INSERT INTO DigitalMedia (pk_DigitalMedia, fk_User, Extension, ParentID, Detail, fk_ItemType, ContentType, Title, FormerFileName, RecordDate)
    VALUES (pk_DigitalMedia, fk_User, extension, parentID, Detail, fk_itemType, Contenttype,
            COALESCE(NULLIF(title, ''), DefaultText), FormerFileName, IFNULL(RecordDate, NOW(3)));
END$$

CREATE PROCEDURE DigitalMediaDelete(IN fk_User INT, IN pk_DigitalMedia CHAR(36))
BEGIN
    UPDATE DigitalMedia d SET d.IsDeleted = 1 WHERE d.pk_DigitalMedia = pk_DigitalMedia;
END$$

-- Licence usage ----------------------------------------------------------------------------------------

-- One row per kind of licence (Dispatch first, then Web), the licensed count second.
CREATE PROCEDURE LicenseCount()
BEGIN
    SELECT l.LicenseType, l.LicenseCount FROM License l ORDER BY l.pk_License;
END$$

-- The web logons in the range (first result) and the logons the site turned away in it (second).
CREATE PROCEDURE LoginActivity(IN startDate DATETIME, IN endDate DATETIME)
BEGIN
    SELECT l.LoginDate, l.LastActivityDate, u.`User` AS UserID
      FROM UserLogin l JOIN `User` u ON u.pk_User = l.fk_User
     WHERE l.IsNoDispatch = 1 AND l.LoginDate <= endDate AND l.LastActivityDate >= startDate
     ORDER BY l.LoginDate;
    SELECT l.LogoutDate AS RecordDate, u.`User` AS UserID
      FROM UserLogin l JOIN `User` u ON u.pk_User = l.fk_User
     WHERE l.IsNoDispatch = 1 AND l.AuditMessage IS NOT NULL AND l.AuditMessage NOT LIKE '%Logout%'
       AND l.LogoutDate BETWEEN startDate AND endDate;
END$$

DELIMITER ;
