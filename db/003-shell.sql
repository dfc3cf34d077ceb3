-- 003_JalveZo: the web site's shell: logon and logout records, themes, company data, settings and quick notes.
-- Tables here are this file's own; [User] and Person are db/00-core.sql's.

-- The login the configuration tool (007_LanvoNix) writes into the site's web.config (user id=zenmerel_user).
CREATE USER IF NOT EXISTS 'zenmerel_user'@'localhost' IDENTIFIED BY 'zenmerel';
CREATE USER IF NOT EXISTS 'zenmerel_user'@'127.0.0.1' IDENTIFIED BY 'zenmerel';
GRANT ALL PRIVILEGES ON zenmerel.* TO 'zenmerel_user'@'localhost';
GRANT ALL PRIVILEGES ON zenmerel.* TO 'zenmerel_user'@'127.0.0.1';

-- One row per web or dispatch session: written by UserLogon, closed by Logout / LogoutAllUsers,
-- read by 001's LoginActivity (LoginDate, LastActivityDate).
CREATE TABLE UserLogin (
  pk_UserLogin INT AUTO_INCREMENT PRIMARY KEY,
  fk_User INT NOT NULL,
  SessionID VARCHAR(50) NOT NULL,
  IPAddress VARCHAR(50) NULL,
  LoginDate DATETIME NOT NULL,
  LastActivityDate DATETIME NOT NULL,
  LogoutDate DATETIME NULL,
  IsNoDispatch BOOLEAN NOT NULL DEFAULT 1,
  AuditMessage VARCHAR(200) NULL,
  KEY ix_UserLogin_Session (SessionID)
);

CREATE TABLE Theme (
  pk_Theme INT PRIMARY KEY,
  ThemeName VARCHAR(50) NOT NULL
);
INSERT INTO Theme (pk_Theme, ThemeName) VALUES (1, 'DefaultTheme'), (2, 'NightTheme');

CREATE TABLE UserTheme (
  fk_User INT PRIMARY KEY,
  fk_Theme INT NOT NULL
);

-- The registered company name, encrypted (ImageDecoder.DecryptString). No row: the site shows its demo text.
CREATE TABLE CompanyData (
  pk_CompanyData INT AUTO_INCREMENT PRIMARY KEY,
  CompanyName VARBINARY(512) NOT NULL
);

-- Users who must change their password at next logon (ChangePasswordAlertCheck).
CREATE TABLE PasswordChangeAlert (
  fk_User INT PRIMARY KEY
);

DELIMITER //

CREATE PROCEDURE UserLogon(IN `user` VARCHAR(20), IN `password` INT, IN SessionID VARCHAR(50), IN IPAddress VARCHAR(50))
BEGIN
  DECLARE v_user INT DEFAULT NULL;
  SELECT u.pk_User INTO v_user FROM `User` u WHERE u.`User` = `user` AND u.Password = `password` AND u.IsInactive = 0 LIMIT 1;
  IF v_user IS NOT NULL THEN
    INSERT INTO UserLogin (fk_User, SessionID, IPAddress, LoginDate, LastActivityDate, IsNoDispatch)
      VALUES (v_user, SessionID, IPAddress, NOW(), NOW(), 1);
    SELECT u.pk_User, p.FirstName, p.LastName,
      COALESCE((SELECT MIN(gm.fk_Group) FROM GroupMember gm WHERE gm.fk_Member = u.pk_User AND gm.IsGroup = 0), -1) AS fk_Group
      FROM `User` u LEFT JOIN Person p ON p.pk_Person = u.fk_Person WHERE u.pk_User = v_user;
  END IF;
END //

CREATE PROCEDURE Logout(IN SessionID VARCHAR(50), IN fk_User INT, IN IsNoDispatch BOOLEAN, IN auditMessage VARCHAR(200))
BEGIN
  UPDATE UserLogin l SET l.LogoutDate = NOW(), l.LastActivityDate = NOW(), l.AuditMessage = auditMessage
    WHERE l.SessionID = SessionID AND l.fk_User = fk_User AND l.IsNoDispatch = IsNoDispatch AND l.LogoutDate IS NULL;
END //

CREATE PROCEDURE LogoutAllUsers()
BEGIN
  UPDATE UserLogin SET LogoutDate = NOW(), AuditMessage = 'Web: Logout at application start'
    WHERE LogoutDate IS NULL AND IsNoDispatch = 1;
END //

CREATE PROCEDURE ChangePasswordAlertCheck(IN fk_User INT)
BEGIN
  SELECT EXISTS (SELECT 1 FROM PasswordChangeAlert a WHERE a.fk_User = fk_User) AS ChangePassword;
END //

CREATE PROCEDURE CompanyDataGet()
BEGIN
  SELECT CompanyName FROM CompanyData ORDER BY pk_CompanyData LIMIT 1;
END //

CREATE PROCEDURE GetUserTheme(IN UserID INT)
BEGIN
  SELECT t.ThemeName FROM UserTheme ut JOIN Theme t ON t.pk_Theme = ut.fk_Theme WHERE ut.fk_User = UserID;
END //

CREATE PROCEDURE GetThemeNameFromId(IN ThemeId INT)
BEGIN
  SELECT ThemeName FROM Theme WHERE pk_Theme = ThemeId;
END //

CREATE PROCEDURE UpdateUserTheme(IN UserID INT, IN fk_Theme INT)
BEGIN
  INSERT INTO UserTheme (fk_User, fk_Theme) VALUES (UserID, fk_Theme)
    ON DUPLICATE KEY UPDATE fk_Theme = VALUES(fk_Theme);
END //

DELIMITER ;

-- Quick notes: short texts a user picks from, one list per TableName (AddEditQuickNotes.aspx?TableName=...).
CREATE TABLE QuickNote (
  pk_QuickNote INT AUTO_INCREMENT PRIMARY KEY,
  TableName VARCHAR(50) NOT NULL,
  Item VARCHAR(100) NOT NULL,
  IsInActive BOOLEAN NOT NULL DEFAULT 0,
  Recorder INT NULL,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  KEY ix_QuickNote_TableName (TableName)
);

DELIMITER //

CREATE PROCEDURE QuickNotesList(IN tableName VARCHAR(50))
BEGIN
  SELECT q.pk_QuickNote, q.Item, q.IsInActive FROM QuickNote q WHERE q.TableName = tableName ORDER BY q.Item;
END //

CREATE PROCEDURE QuickNotesInsert(IN fk_User INT, IN tableName VARCHAR(50), IN Item VARCHAR(100))
BEGIN
  INSERT INTO QuickNote (TableName, Item, Recorder) VALUES (tableName, Item, fk_User);
END //

CREATE PROCEDURE QuickNotesUpdate(IN fk_User INT, IN tableName VARCHAR(50), IN fk_Item INT, IN Item VARCHAR(100), IN IsInActive BOOLEAN)
BEGIN
  UPDATE QuickNote q SET q.Item = Item, q.IsInActive = IsInActive, q.Recorder = fk_User
    WHERE q.pk_QuickNote = fk_Item AND q.TableName = tableName;
END //

DELIMITER ;

-- Flat lookup tables (AddEditLookup.aspx?TableName=<Name>): <Name>(pk_<Name>, <Name>, Abbreviation, IsInactive),
-- as 005's DropDownListGet reads them. AccessLevel also has a colour.
CREATE TABLE AccessLevel (
  pk_AccessLevel INT AUTO_INCREMENT PRIMARY KEY,
  AccessLevel VARCHAR(50) NOT NULL,
  Abbreviation VARCHAR(10) NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0,
  ColorCode VARCHAR(50) NULL
);
INSERT INTO AccessLevel (AccessLevel, Abbreviation, ColorCode) VALUES ('Public', 'PUB', '#00a000'), ('Restricted', 'RES', '#d00000');

DELIMITER //

-- The rows of one lookup table: key, name, abbreviation, inactive flag (4th column), colour (AccessLevel) or NULL.
CREATE PROCEDURE DictionaryItemsList(IN tableName VARCHAR(50))
BEGIN
  IF tableName REGEXP '^[A-Za-z0-9_]+$' AND EXISTS (SELECT 1 FROM information_schema.TABLES i
      WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = tableName) THEN
    SET @dictionarySql = CONCAT('SELECT `pk_', tableName, '` AS pk_Item, `', tableName, '` AS Item, Abbreviation, IsInactive AS IsInActive, ',
      IF(EXISTS (SELECT 1 FROM information_schema.COLUMNS c WHERE c.TABLE_SCHEMA = DATABASE() AND c.TABLE_NAME = tableName AND c.COLUMN_NAME = 'ColorCode'),
         'ColorCode', 'NULL AS ColorCode'),
      ' FROM `', tableName, '` ORDER BY `', tableName, '`');
    PREPARE dictionaryStatement FROM @dictionarySql;
    EXECUTE dictionaryStatement;
    DEALLOCATE PREPARE dictionaryStatement;
  END IF;
END //

CREATE PROCEDURE DictionaryInsert(IN fk_User INT, IN tableName VARCHAR(50), IN Item VARCHAR(50), IN abbreviation VARCHAR(10), IN ColorCode VARCHAR(50))
BEGIN
  IF tableName REGEXP '^[A-Za-z0-9_]+$' THEN
    SET @dictionaryItem = Item, @dictionaryAbbreviation = abbreviation, @dictionaryColor = ColorCode;
    IF tableName = 'AccessLevel' THEN
      SET @dictionarySql = 'INSERT INTO AccessLevel (AccessLevel, Abbreviation, ColorCode) VALUES (?, ?, ?)';
      PREPARE dictionaryStatement FROM @dictionarySql;
      EXECUTE dictionaryStatement USING @dictionaryItem, @dictionaryAbbreviation, @dictionaryColor;
    ELSE
      SET @dictionarySql = CONCAT('INSERT INTO `', tableName, '` (`', tableName, '`, Abbreviation) VALUES (?, ?)');
      PREPARE dictionaryStatement FROM @dictionarySql;
      EXECUTE dictionaryStatement USING @dictionaryItem, @dictionaryAbbreviation;
    END IF;
    DEALLOCATE PREPARE dictionaryStatement;
  END IF;
END //

CREATE PROCEDURE DictionaryUpdate(IN fk_User INT, IN tableName VARCHAR(50), IN fk_Item INT, IN Item VARCHAR(50), IN abbreviation VARCHAR(10),
                                  IN IsInActive BOOLEAN, IN ColorCode VARCHAR(50))
BEGIN
  IF tableName REGEXP '^[A-Za-z0-9_]+$' THEN
    SET @dictionaryItem = Item, @dictionaryAbbreviation = abbreviation, @dictionaryInactive = IsInActive,
        @dictionaryColor = ColorCode, @dictionaryKey = fk_Item;
    IF tableName = 'AccessLevel' THEN
      SET @dictionarySql = 'UPDATE AccessLevel SET AccessLevel = ?, Abbreviation = ?, IsInactive = ?, ColorCode = ? WHERE pk_AccessLevel = ?';
      PREPARE dictionaryStatement FROM @dictionarySql;
      EXECUTE dictionaryStatement USING @dictionaryItem, @dictionaryAbbreviation, @dictionaryInactive, @dictionaryColor, @dictionaryKey;
    ELSE
      SET @dictionarySql = CONCAT('UPDATE `', tableName, '` SET `', tableName, '` = ?, Abbreviation = ?, IsInactive = ? WHERE `pk_', tableName, '` = ?');
      PREPARE dictionaryStatement FROM @dictionarySql;
      EXECUTE dictionaryStatement USING @dictionaryItem, @dictionaryAbbreviation, @dictionaryInactive, @dictionaryKey;
    END IF;
    DEALLOCATE PREPARE dictionaryStatement;
  END IF;
END //

DELIMITER ;

-- A user's tasks and their notes (TaskNotes.aspx?id=<pk_Task>&isEdit=1, the Tasks menu count).
CREATE TABLE Task (
  pk_Task INT AUTO_INCREMENT PRIMARY KEY,
  fk_User INT NOT NULL,
  Task VARCHAR(200) NOT NULL,
  Notes TEXT NULL,
  IsComplete BOOLEAN NOT NULL DEFAULT 0,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3)
);

DELIMITER //

CREATE PROCEDURE TaskNotesGet(IN pk_Task INT)
BEGIN
  SELECT t.Notes FROM Task t WHERE t.pk_Task = pk_Task;
END //

CREATE PROCEDURE TaskUpdateNotes(IN pk_Task INT, IN Notes TEXT)
BEGIN
  UPDATE Task t SET t.Notes = Notes WHERE t.pk_Task = pk_Task;
END //

DELIMITER ;

DELIMITER //

-- The offline tree pickers (ZENMERELTreeOffline, ZENMERELTreeIncidentOffline): the rows of h_<TABLEName>
-- as ID, ParentID, Item, Abbrev, FineAmount; ParentNode 1 gives the whole tree, another key the tree under
-- that item (the item itself as its root). Inactive rows only when IsInactive is set.
CREATE PROCEDURE HierarchicalTABLEListLoadUser(IN TABLEName VARCHAR(50), IN ParentNode INT, IN IsInactive BOOLEAN)
BEGIN
  DECLARE t VARCHAR(64) DEFAULT CONCAT('h_', TABLEName);
  IF TABLEName REGEXP '^[A-Za-z0-9_]+$' AND EXISTS (SELECT 1 FROM information_schema.TABLES i
      WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = t) THEN
    SET @treeRoot = IFNULL(ParentNode, 1), @treeInactive = IFNULL(IsInactive, 0);
    SET @treeSql = CONCAT('WITH RECURSIVE tree AS (',
      'SELECT h.*, CASE WHEN ? = 1 THEN h.ParentID ELSE NULL END AS TreeParent FROM `', t, '` h ',
      'WHERE (? = 1 AND h.ParentID IS NULL) OR h.`pk_', TABLEName, '` = ? ',
      'UNION ALL SELECT c.*, c.ParentID FROM `', t, '` c JOIN tree p ON c.ParentID = p.`pk_', TABLEName, '`) ',
      'SELECT `pk_', TABLEName, '` AS ID, TreeParent AS ParentID, `', TABLEName, '` AS Item, Abbreviation AS Abbrev, ',
      IF(EXISTS (SELECT 1 FROM information_schema.COLUMNS c WHERE c.TABLE_SCHEMA = DATABASE() AND c.TABLE_NAME = t AND c.COLUMN_NAME = 'FineAmount'),
         'FineAmount', 'NULL AS FineAmount'),
      ' FROM tree WHERE IsInactive = 0 OR ? = 1 ORDER BY `', TABLEName, '`');
    PREPARE treeStatement FROM @treeSql;
    EXECUTE treeStatement USING @treeRoot, @treeRoot, @treeRoot, @treeInactive;
    DEALLOCATE PREPARE treeStatement;
  END IF;
END //

DELIMITER ;

-- A group's customizations of the module and report forms' fields (the offline masters' CustomizeFields): which
-- control is hidden or required and the caption it gets. Rows are per page (PageUrl) or, with IsAllPages, for
-- every page of the module.
CREATE TABLE FieldControl (
  pk_FieldControl INT AUTO_INCREMENT PRIMARY KEY,
  fk_Group INT NOT NULL,
  fk_Module INT NULL,
  PageUrl VARCHAR(500) NULL,
  IsAllPages BOOLEAN NOT NULL DEFAULT 0,
  FieldControlId VARCHAR(100) NOT NULL,
  FieldControlLabelId VARCHAR(100) NULL,
  FieldControlType INT NULL,
  DisplayName VARCHAR(100) NULL,
  CustomLabel VARCHAR(200) NULL,
  IsVisible BOOLEAN NOT NULL DEFAULT 1,
  IsRequired BOOLEAN NOT NULL DEFAULT 0,
  IsServerControl BOOLEAN NOT NULL DEFAULT 1
);

DELIMITER //

CREATE PROCEDURE GetControlsList(IN GroupId INT, IN PageUrl VARCHAR(500), IN ModuleId INT, IN IsAllPages BOOLEAN)
BEGIN
  SELECT f.FieldControlId, f.DisplayName, f.FieldControlType, f.IsVisible, f.IsRequired, f.FieldControlLabelId,
         f.CustomLabel, f.IsServerControl
    FROM FieldControl f
   WHERE f.fk_Group = GroupId
     AND (f.PageUrl = PageUrl OR (IFNULL(IsAllPages, 0) = 1 AND f.IsAllPages = 1 AND f.fk_Module = ModuleId));
END //

DELIMITER ;

-- The program's version, as VersionPopUp reads it (DataGet 'RunningReleaseVersion').
UPDATE SystemData SET Data = '1.0.0.0' WHERE DataType = 'RunningReleaseVersion';

-- The violation tree (ZENMERELTree / TreeOffline with TableName Violation, 001's AddEditNode with its fine
-- amount and description): an h_ table like db/00-core.sql's.
CREATE TABLE h_Violation (
  pk_Violation INT AUTO_INCREMENT PRIMARY KEY,
  Violation VARCHAR(200) NOT NULL,
  Abbreviation VARCHAR(10) NULL,
  FullString VARCHAR(1000) NULL,
  ParentID INT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0,
  FineAmount DECIMAL(19,4) NULL,
  Description VARCHAR(200) NULL,
  KEY ix_h_Violation_ParentID (ParentID)
);

DELIMITER //

-- PasswordChange.aspx: the new password's hash code replaces the old one's (as 001's User page stores it), and
-- the user no longer has to change it at logon. Returns 1 when the old password was right, else 0.
CREATE PROCEDURE UserPasswordChange(IN fk_User INT, IN OldPassword INT, IN NewPassword INT)
BEGIN
  SET @changed = (SELECT COUNT(*) FROM `User` u WHERE u.pk_User = fk_User AND u.Password = OldPassword);
  IF @changed > 0 THEN
    UPDATE `User` u SET u.Password = NewPassword WHERE u.pk_User = fk_User;
    DELETE FROM PasswordChangeAlert WHERE PasswordChangeAlert.fk_User = fk_User;
  END IF;
  SELECT @changed AS Changed;
END //

DELIMITER ;
