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
    SELECT g.`Group`, g.fk_ParentLocation, g.fk_Image, g.Description FROM `Group` g WHERE g.pk_Group = fk_Group;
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

CREATE PROCEDURE GroupMemberList(IN fk_User INT, IN fk_Group INT, IN ReturnUsers BOOLEAN)
BEGIN
    SELECT m.pk_GroupMember,
           CASE WHEN m.IsGroup = 1 THEN g.`Group`
                ELSE COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) END AS Member,
           m.IsGroup, m.fk_Member
      FROM GroupMember m
      LEFT JOIN `User` u ON m.IsGroup = 0 AND u.pk_User = m.fk_Member
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
      LEFT JOIN `Group` g ON m.IsGroup = 1 AND g.pk_Group = m.fk_Member
     WHERE m.fk_Group = fk_Group AND (IFNULL(ReturnUsers, 0) = 0 OR m.IsGroup = 0)
     ORDER BY m.IsGroup DESC, Member;
END$$

CREATE PROCEDURE MemberNotInGroupList(IN fk_User INT, IN fk_Group INT, IN ReturnUsers BOOLEAN)
BEGIN
    SELECT x.fk_Member, x.Member, x.IsGroup FROM (
        SELECT u.pk_User AS fk_Member,
               COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS Member, 0 AS IsGroup
          FROM `User` u LEFT JOIN Person p ON p.pk_Person = u.fk_Person
         WHERE u.IsInactive = 0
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

CREATE PROCEDURE HierachicalTableItemList(IN fk_user INT, IN tablename VARCHAR(50))
BEGIN
    IF EXISTS (SELECT 1 FROM HierarchicalTable t WHERE t.TableName = tablename) THEN
        SET @s = CONCAT('SELECT pk_', tablename, ' AS ID, `', tablename, '` AS Name, Abbreviation, FullString, ParentID FROM h_',
                        tablename, ' WHERE IsInactive = 0 ORDER BY FullString');
        PREPARE st FROM @s; EXECUTE st; DEALLOCATE PREPARE st;
    END IF;
END$$

CREATE PROCEDURE HierarchicalTableItemInsert(IN fk_User INT, IN TableName VARCHAR(50), IN fk_ParentItem INT,
                                             IN Item VARCHAR(200), IN Abbreviation VARCHAR(10))
BEGIN
    IF EXISTS (SELECT 1 FROM HierarchicalTable t WHERE t.TableName = TableName) THEN
        SET @parent = fk_ParentItem, @item = Item, @abbr = Abbreviation, @full = NULL;
        SET @s = CONCAT('SELECT FullString INTO @full FROM h_', TableName, ' WHERE pk_', TableName, ' = ?');
        PREPARE st FROM @s; EXECUTE st USING @parent; DEALLOCATE PREPARE st;
        SET @parent = IF(@full IS NULL, NULL, @parent);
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
            ' WHERE IF(? IS NULL, IFNULL(ParentID, 0) = 0, ParentID = ?) ',
            'UNION ALL SELECT c.pk_', @n, ', c.`', @n, '`, IFNULL(c.Abbreviation, ''''), tr.Level + 1, c.IsInactive, ',
            'CONCAT(tr.SortPath, ''/'', c.`', @n, '`, ''#'', LPAD(c.pk_', @n, ', 10, ''0'')) FROM ', t, ' c JOIN tr ON c.ParentID = tr.Id AND c.pk_', @n, ' <> tr.Id) ',
            'SELECT Id, Name, Abbreviation, Level, IsInactive FROM tr ORDER BY SortPath');
        PREPARE st FROM @s; EXECUTE st USING @parent, @parent; DEALLOCATE PREPARE st;
    END IF;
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
     WHERE l.IsNoDispatch = 1 AND l.AuditMessage IS NOT NULL AND l.LogoutDate BETWEEN startDate AND endDate;
END$$

DELIMITER ;
