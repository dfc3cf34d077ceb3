-- 002_Dispatch: the dispatch program's tables, procedures and first data (MariaDB dialect).
-- Users, people, groups and their members are db/00-core.sql's; the logon records (UserLogin) and
-- Logout are db/003-shell.sql's. A dispatcher is a group member with the role Dispatcher (108) or
-- Dispatch Supervisor (109); the supervisor is the group's dispatch administrator.
-- Procedure parameters are the T-SQL names without '@'; columns that share a parameter's name are
-- qualified.

-- The dispatch settings of a group (GroupSettings.Load_Data); pk_DispatcherGroup is the group's key.
CREATE TABLE DispatcherGroup (
    pk_DispatcherGroup INT PRIMARY KEY,
    TimeFormat INT NOT NULL DEFAULT 0,
    DispatchMode INT NOT NULL DEFAULT 0,
    OfficerStatusTitle VARCHAR(50) NOT NULL DEFAULT 'Officer Status',
    SilentDispatch BOOLEAN NOT NULL DEFAULT 0,
    AssignReportPrimary BOOLEAN NOT NULL DEFAULT 0,
    EnableQuickCalls BOOLEAN NOT NULL DEFAULT 1,
    UseSingleContactAddress BOOLEAN NOT NULL DEFAULT 0,
    UseAdvancedNotes BOOLEAN NOT NULL DEFAULT 0,
    AllowAdvancedEditDelete BOOLEAN NOT NULL DEFAULT 0,
    F1 INT NOT NULL DEFAULT 0, F2 INT NOT NULL DEFAULT 0, F3 INT NOT NULL DEFAULT 0, F4 INT NOT NULL DEFAULT 0,
    F5 INT NOT NULL DEFAULT 0, F6 INT NOT NULL DEFAULT 0, F7 INT NOT NULL DEFAULT 0, F8 INT NOT NULL DEFAULT 0,
    F9 INT NOT NULL DEFAULT 0, F10 INT NOT NULL DEFAULT 0, F11 INT NOT NULL DEFAULT 0, F12 INT NOT NULL DEFAULT 0,
    IssuedInError VARCHAR(50) NOT NULL DEFAULT 'Issued In Error',
    DispatchNumberPrefix VARCHAR(10) NOT NULL DEFAULT '',
    LastDispatchNumber INT NOT NULL DEFAULT 0
);

CREATE TABLE DispatchCallSource (
    pk_DispatchCallSource INT AUTO_INCREMENT PRIMARY KEY,
    DispatchCallSource VARCHAR(50) NOT NULL,
    abbreviation VARCHAR(10) NULL,
    fk_DispatcherGroup INT NOT NULL
);

CREATE TABLE SecurityCallType (
    pk_SecurityCallType INT AUTO_INCREMENT PRIMARY KEY,
    SecurityCallType VARCHAR(100) NOT NULL,
    Abbreviation VARCHAR(10) NULL,
    fk_DispatcherGroup INT NOT NULL,
    IsQuickCall BOOLEAN NOT NULL DEFAULT 0,
    IsInactive BOOLEAN NOT NULL DEFAULT 0
);

CREATE TABLE SecurityCallPriority (
    pk_SecurityCallPriority INT PRIMARY KEY,
    Priority VARCHAR(20) NOT NULL
);

-- One call. Pending: no officer actively dispatched; active: dispatched and not completed.
CREATE TABLE DispatchCall (
    pk_DispatchCall INT AUTO_INCREMENT PRIMARY KEY,
    fk_Group INT NOT NULL,
    fk_Report CHAR(36) NULL,
    DispatchNumber VARCHAR(20) NULL,
    CallDateTime DATETIME NOT NULL,
    fk_CallSource INT NULL,
    Priority INT NULL,
    fk_InitialCallType INT NULL,
    fk_FinalCallType INT NULL,
    Location VARCHAR(255) NULL,
    SpecificLocation VARCHAR(255) NULL,
    ReportingFirstName VARCHAR(50) NULL,
    ReportingMiddleName VARCHAR(50) NULL,
    ReportingLastName VARCHAR(50) NULL,
    ReportingPhone VARCHAR(30) NULL,
    Notes TEXT NULL,
    ConfidentialNotes TEXT NULL,
    IsQuickCall BOOLEAN NOT NULL DEFAULT 0,
    IsCompleted BOOLEAN NOT NULL DEFAULT 0,
    CallCompletionTime DATETIME NULL,
    IsDeleted BOOLEAN NOT NULL DEFAULT 0,
    fk_CurrentEditor INT NULL,
    fk_Dispatcher INT NULL,
    RecordDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- An officer's dispatch state in one group (frmOfficers writes it).
CREATE TABLE DispatchUser (
    pk_DispatchUser INT AUTO_INCREMENT PRIMARY KEY,
    fk_User INT NOT NULL,
    fk_Group INT NOT NULL,
    fk_AreaBeatSector INT NULL,
    IsOnDuty BOOLEAN NOT NULL DEFAULT 0,
    AvailableForDispatch BOOLEAN NOT NULL DEFAULT 1,
    fk_DispatchOfficerActivity INT NULL,
    Recorder INT NULL,
    RecordDate DATETIME NULL,
    Note VARCHAR(500) NULL
);

CREATE TABLE DispatchedOfficer (
    pk_DispatchedOfficer INT AUTO_INCREMENT PRIMARY KEY,
    fk_DispatchCall INT NOT NULL,
    fk_User INT NOT NULL,
    fk_Group INT NOT NULL,
    DispatchTime DATETIME NULL,
    EnRouteTime DATETIME NULL,
    ArrivalTime DATETIME NULL,
    CompletedTime DATETIME NULL,
    fk_DispatchDisposition INT NULL,
    fk_DispatchOfficerActivity INT NULL,
    IsActivelyDispatched BOOLEAN NOT NULL DEFAULT 1,
    IsPrimary BOOLEAN NOT NULL DEFAULT 0,
    IsAssociate BOOLEAN NOT NULL DEFAULT 0,
    AvailableForDispatch BOOLEAN NOT NULL DEFAULT 1,
    Recorder INT NULL,
    RecordDate DATETIME NULL
);
-- IsPrimary is a bit column in SQL Server, which keeps any non-zero value (frmOfficers writes True as -1) as 1.
CREATE TRIGGER DispatchedOfficer_IsPrimary_Insert BEFORE INSERT ON DispatchedOfficer FOR EACH ROW SET NEW.IsPrimary = (NEW.IsPrimary <> 0);
CREATE TRIGGER DispatchedOfficer_IsPrimary_Update BEFORE UPDATE ON DispatchedOfficer FOR EACH ROW SET NEW.IsPrimary = (NEW.IsPrimary <> 0);

-- The captions of the call and contact windows (Label, DefaultValue, CustomValue).
CREATE TABLE DispatchLabelTitles (
    Label VARCHAR(100) PRIMARY KEY,
    DefaultValue VARCHAR(100) NOT NULL,
    CustomValue VARCHAR(100) NULL
);

-- Events that raise pending calls at their time (clsScheduledEvent).
CREATE TABLE DispatchScheduledEvent (
    pk_DispatchScheduledEvent INT AUTO_INCREMENT PRIMARY KEY,
    fk_Group INT NOT NULL,
    CallDateTime DATETIME NOT NULL,
    PreAlert INT NOT NULL DEFAULT 1,
    Recurring BOOLEAN NOT NULL DEFAULT 0,
    RecurType INT NULL,
    fk_CallSource INT NULL,
    fk_CallType INT NULL,
    Priority INT NULL,
    fk_Location INT NULL,
    Note VARCHAR(500) NULL
);

-- The change marker the dispatch stations compare (GlobalSettings.Update_Refresh_GUID).
CREATE TABLE DispatchRefresh (
    pk_DispatchRefresh INT PRIMARY KEY,
    RefreshGUID VARCHAR(50) NULL
);

-- The group settings lists (ctlCallDispositions, ctlAreaBeatSector, ctlOfficerActivity, ctlQuickKeys).
CREATE TABLE DispatchDisposition (
    pk_DispatchDisposition INT AUTO_INCREMENT PRIMARY KEY,
    DispatchDisposition VARCHAR(50) NOT NULL,
    Abbreviation VARCHAR(10) NULL,
    fk_DispatcherGroup INT NOT NULL,
    fk_DispatchDispositionType INT NOT NULL DEFAULT 100
);

CREATE TABLE AreaBeatSector (
    pk_AreaBeatSector INT AUTO_INCREMENT PRIMARY KEY,
    AreaBeatSector VARCHAR(50) NOT NULL,
    Abbreviation VARCHAR(10) NULL,
    fk_Group INT NOT NULL
);

CREATE TABLE DispatchOfficerActivity (
    pk_DispatchOfficerActivity INT AUTO_INCREMENT PRIMARY KEY,
    DispatchOfficerActivity VARCHAR(50) NOT NULL,
    Abbreviation VARCHAR(10) NULL,
    fk_DispatcherGroup INT NOT NULL
);

CREATE TABLE DispatchShortcutAction (
    pk_DispatchShortcutAction INT PRIMARY KEY,
    DispatchShortcutAction VARCHAR(50) NOT NULL,
    Description VARCHAR(100) NOT NULL
);

-- The timestamped notes of a call (ctlNote, ctlAdvancedNotes).
CREATE TABLE DispatchAdvancedNote (
    pk_Note INT AUTO_INCREMENT PRIMARY KEY,
    fk_DispatchCall INT NOT NULL,
    fk_User INT NULL,
    Note TEXT NULL,
    `TimeStamp` DATETIME NULL,
    `User` VARCHAR(50) NULL
);

-- The people, outside agencies and vehicles recorded on a call's report (fk_Report), as the call
-- report lists them; the contact and vehicle windows keep them.
CREATE TABLE Entity (
    pk_Entity INT AUTO_INCREMENT PRIMARY KEY,
    fk_Report CHAR(36) NOT NULL,
    fk_EntityType INT NULL,
    fk_ContactType INT NULL,
    FirstName VARCHAR(50) NULL,
    MiddleName VARCHAR(50) NULL,
    LastName VARCHAR(50) NULL,
    BusinessName VARCHAR(100) NULL,
    DateOfBirth DATETIME NULL,
    StreetNumber VARCHAR(20) NULL,
    fk_Direction INT NULL,
    Street VARCHAR(100) NULL,
    fk_StreetType INT NULL,
    Apartment VARCHAR(20) NULL,
    City VARCHAR(50) NULL,
    State VARCHAR(20) NULL,
    Zip VARCHAR(20) NULL,
    fk_Gender INT NULL,
    fk_Race INT NULL,
    fk_HairColor INT NULL,
    fk_EyeColor INT NULL,
    Height VARCHAR(10) NULL,
    Weight VARCHAR(10) NULL,
    DriversLicenseNumber VARCHAR(50) NULL,
    DriversLicenseState VARCHAR(50) NULL,
    fk_MasterName INT NULL,
    fk_Agency INT NULL,
    BadgeNumber VARCHAR(50) NULL,
    Title VARCHAR(50) NULL,
    RecordDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE ReportAgency (
    pk_ReportAgency INT AUTO_INCREMENT PRIMARY KEY,
    fk_Report CHAR(36) NOT NULL,
    fk_Agency INT NULL,
    ContactName VARCHAR(100) NULL,
    ContactId VARCHAR(50) NULL,
    CaseNumber VARCHAR(50) NULL,
    ContactTime DATETIME NULL,
    ArrivalTime DATETIME NULL,
    ClearedTime DATETIME NULL,
    SpecificInfo VARCHAR(500) NULL,
    Note TEXT NULL
);

CREATE TABLE Vehicle (
    pk_Vehicle INT AUTO_INCREMENT PRIMARY KEY,
    fk_Report CHAR(36) NOT NULL,
    fk_Entity INT NULL,
    Plate VARCHAR(20) NULL,
    PlateState VARCHAR(20) NULL,
    PlateExpiration DATETIME NULL,
    fk_PlateType INT NULL,
    VIN VARCHAR(30) NULL,
    VehicleYear VARCHAR(4) NULL,
    fk_VehicleMake INT NULL,
    Model VARCHAR(50) NULL,
    fk_VehicleStyle INT NULL,
    fk_VehicleColor INT NULL,
    Note TEXT NULL,
    RecordDate DATETIME NULL
);

-- Officers' shifts (frmOfficers writes them on duty changes; the shift report reads them).
CREATE TABLE DispatchShift (
    pk_DispatchShift INT AUTO_INCREMENT PRIMARY KEY,
    fk_Officer INT NOT NULL,
    fk_Group INT NOT NULL,
    StartShift DATETIME NOT NULL,
    EndShift DATETIME NULL
);

-- Address dictionaries (ctlAddress, Translate_Address_Format_To_String).
CREATE TABLE _Direction (
    pk_Direction INT AUTO_INCREMENT PRIMARY KEY,
    Direction VARCHAR(20) NOT NULL
);

CREATE TABLE _StreetType (
    pk_StreetType INT AUTO_INCREMENT PRIMARY KEY,
    StreetType VARCHAR(20) NOT NULL
);

-- Procedures ---------------------------------------------------------------------

DELIMITER $$

-- Runs the SQL text the program builds (T-SQL, translated by the SQL Server stand-in). The text
-- uses the dispatch database's two table functions, which MariaDB has no form for; they stand here
-- as the derived tables they return:
--   fn_Split('1,2', ',')               -> the items of the list (column item)
--   fn_GroupUserList_ByGroup2('1,2')   -> the user members of the groups (fk_User, fk_Group)
CREATE PROCEDURE Dispatch_V2_Master_SQL_Engine_Select(IN strSQL LONGTEXT) COMMENT 'tsql:strSQL'
BEGIN
    SET @dispatch_sql = REGEXP_REPLACE(strSQL, 'fn_Split\\(\'([^\']*)\',\\s*\'[^\']*\'\\)',
        '(SELECT j.item FROM JSON_TABLE(CONCAT(\'["\', REPLACE(\'\\1\', \',\', \'","\'), \'"]\'), \'$[*]\' COLUMNS (item VARCHAR(100) PATH \'$\')) j) AS fn_Split_items');
    SET @dispatch_sql = REGEXP_REPLACE(@dispatch_sql, 'fn_GroupUserList_ByGroup2\\(\'([^\']*)\'\\)',
        '(SELECT gm.fk_Member AS fk_User, gm.fk_Group FROM GroupMember gm WHERE gm.IsGroup = 0 AND FIND_IN_SET(gm.fk_Group, \'\\1\'))');
    PREPARE dispatch_stmt FROM @dispatch_sql;
    EXECUTE dispatch_stmt;
    DEALLOCATE PREPARE dispatch_stmt;
END$$

-- Logon: the user with this name and password hash; the session is recorded as a dispatch logon.
CREATE PROCEDURE Dispatch_V2_Logon(IN `User` VARCHAR(20), IN `Password` INT, IN SessionID VARCHAR(50))
BEGIN
    DECLARE v_user INT DEFAULT NULL;
    SELECT u.pk_User INTO v_user FROM `User` u
        WHERE u.`User` = `User` AND u.Password = `Password` AND u.IsInactive = 0 LIMIT 1;
    IF v_user IS NOT NULL THEN
        INSERT INTO UserLogin (fk_User, SessionID, IPAddress, LoginDate, LastActivityDate, IsNoDispatch)
            VALUES (v_user, SessionID, NULL, NOW(), NOW(), 0);
        SELECT u.pk_User, u.`User`, p.FirstName, p.LastName
            FROM `User` u LEFT JOIN Person p ON p.pk_Person = u.fk_Person WHERE u.pk_User = v_user;
    ELSE
        SELECT u.pk_User, u.`User`, NULL AS FirstName, NULL AS LastName FROM `User` u WHERE 1 = 0;
    END IF;
END$$

-- The groups a user dispatches for (role Dispatcher or Dispatch Supervisor).
CREATE PROCEDURE Dispatch_V2_UserGroupList(IN fk_User INT)
BEGIN
    SELECT g.pk_Group, g.`Group`,
           MAX(r.fk_Role = 109) AS IsSupervisor, CAST(0 AS INT) AS IsSelected, '' AS Color
        FROM GroupMember gm
        JOIN GroupMemberRole r ON r.fk_GroupMember = gm.pk_GroupMember AND r.fk_Role IN (108, 109)
        JOIN `Group` g ON g.pk_Group = gm.fk_Group AND g.IsInactive = 0
        WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0
        GROUP BY g.pk_Group, g.`Group`
        ORDER BY g.`Group`;
END$$

CREATE PROCEDURE Dispatch_V2_IsGroupAdministrator(IN fk_User INT, IN fk_Group INT)
BEGIN
    SELECT EXISTS (SELECT 1 FROM GroupMember gm
        JOIN GroupMemberRole r ON r.fk_GroupMember = gm.pk_GroupMember AND r.fk_Role = 109
        WHERE gm.fk_Member = fk_User AND gm.fk_Group = fk_Group AND gm.IsGroup = 0) AS IsAdministrator;
END$$

-- A group's dispatch settings row is made on first use.
CREATE PROCEDURE Dispatch_DispatcherGroupInitialize(IN fk_DispatcherGroup INT)
BEGIN
    INSERT IGNORE INTO DispatcherGroup (pk_DispatcherGroup) VALUES (fk_DispatcherGroup);
END$$

CREATE PROCEDURE Dispatch_GetGroupName(IN pk_Group INT)
BEGIN
    SELECT g.`Group` FROM `Group` g WHERE g.pk_Group = pk_Group;
END$$

CREATE PROCEDURE Dispatch_V2_GroupSettings_Get(IN fk_DispatcherGroup INT)
BEGIN
    SELECT * FROM DispatcherGroup d WHERE d.pk_DispatcherGroup = fk_DispatcherGroup;
END$$

CREATE PROCEDURE Dispatch_V2_GroupSettings_Save(IN fk_DispatcherGroup INT,
    IN F1 INT, IN F2 INT, IN F3 INT, IN F4 INT, IN F5 INT, IN F6 INT,
    IN F7 INT, IN F8 INT, IN F9 INT, IN F10 INT, IN F11 INT, IN F12 INT)
BEGIN
    UPDATE DispatcherGroup d SET d.F1 = F1, d.F2 = F2, d.F3 = F3, d.F4 = F4, d.F5 = F5, d.F6 = F6,
        d.F7 = F7, d.F8 = F8, d.F9 = F9, d.F10 = F10, d.F11 = F11, d.F12 = F12
        WHERE d.pk_DispatcherGroup = fk_DispatcherGroup;
END$$

-- Group settings: call sources, dispositions, area/beat/sectors, officer activities, shortcut actions.
CREATE PROCEDURE Dispatch_V2_DispatchCallSourceInsert(IN fk_User INT, IN fk_DispatcherGroup INT,
    IN DispatchCallSource VARCHAR(50), IN Abbreviation VARCHAR(10))
BEGIN
    INSERT INTO DispatchCallSource (DispatchCallSource, abbreviation, fk_DispatcherGroup)
        VALUES (DispatchCallSource, Abbreviation, fk_DispatcherGroup);
END$$

CREATE PROCEDURE Dispatch_V2_DispatchCallSourceUpdate(IN pk_DispatchCallSource INT, IN DispatchCallSource VARCHAR(50), IN Abbreviation VARCHAR(10))
BEGIN
    UPDATE DispatchCallSource s SET s.DispatchCallSource = DispatchCallSource, s.abbreviation = Abbreviation
        WHERE s.pk_DispatchCallSource = pk_DispatchCallSource;
END$$

CREATE PROCEDURE Dispatch_V2_DispatchCallSourceDelete(IN pk_DispatchCallSource INT)
BEGIN
    DELETE FROM DispatchCallSource WHERE DispatchCallSource.pk_DispatchCallSource = pk_DispatchCallSource;
END$$

CREATE PROCEDURE Dispatch_V2_DispositionList(IN fk_DispatcherGroup INT, IN fk_DispatchDispositionType INT)
BEGIN
    SELECT d.pk_DispatchDisposition, d.DispatchDisposition, d.Abbreviation FROM DispatchDisposition d
        WHERE d.fk_DispatcherGroup = fk_DispatcherGroup AND d.fk_DispatchDispositionType = fk_DispatchDispositionType
        ORDER BY d.DispatchDisposition;
END$$

CREATE PROCEDURE Dispatch_V2_DispositionInsert(IN fk_User INT, IN DispatchDisposition VARCHAR(50), IN Abbreviation VARCHAR(10),
    IN fk_DispatcherGroup INT, IN fk_DispatchDispositionType INT)
BEGIN
    INSERT INTO DispatchDisposition (DispatchDisposition, Abbreviation, fk_DispatcherGroup, fk_DispatchDispositionType)
        VALUES (DispatchDisposition, Abbreviation, fk_DispatcherGroup, fk_DispatchDispositionType);
END$$

CREATE PROCEDURE Dispatch_V2_DispositionUpdate(IN pk_DispatchDisposition INT, IN DispatchDisposition VARCHAR(50), IN Abbreviation VARCHAR(10))
BEGIN
    UPDATE DispatchDisposition d SET d.DispatchDisposition = DispatchDisposition, d.Abbreviation = Abbreviation
        WHERE d.pk_DispatchDisposition = pk_DispatchDisposition;
END$$

CREATE PROCEDURE Dispatch_V2_DispositionDelete(IN pk_DispatchDisposition INT)
BEGIN
    DELETE FROM DispatchDisposition WHERE DispatchDisposition.pk_DispatchDisposition = pk_DispatchDisposition;
END$$

CREATE PROCEDURE Dispatch_V2_AreaBeatSectorList(IN fk_DispatcherGroup INT)
BEGIN
    SELECT a.pk_AreaBeatSector, a.AreaBeatSector, a.fk_Group, a.Abbreviation FROM AreaBeatSector a
        WHERE a.fk_Group = fk_DispatcherGroup ORDER BY a.AreaBeatSector;
END$$

CREATE PROCEDURE Dispatch_V2_AreaBeatSectorInsert(IN fk_User INT, IN fk_Group INT, IN AreaBeatSector VARCHAR(50), IN Abbreviation VARCHAR(10))
BEGIN
    INSERT INTO AreaBeatSector (AreaBeatSector, Abbreviation, fk_Group) VALUES (AreaBeatSector, Abbreviation, fk_Group);
END$$

CREATE PROCEDURE Dispatch_V2_AreaBeatSectorUpdate(IN pk_AreaBeatSector INT, IN fk_Group INT, IN AreaBeatSector VARCHAR(50), IN Abbreviation VARCHAR(10))
BEGIN
    UPDATE AreaBeatSector a SET a.AreaBeatSector = AreaBeatSector, a.Abbreviation = Abbreviation
        WHERE a.pk_AreaBeatSector = pk_AreaBeatSector;
END$$

CREATE PROCEDURE Dispatch_V2_AreaBeatSectorDelete(IN pk_AreaBeatSector INT)
BEGIN
    DELETE FROM AreaBeatSector WHERE AreaBeatSector.pk_AreaBeatSector = pk_AreaBeatSector;
END$$

CREATE PROCEDURE Dispatch_V2_OfficerActivityList(IN fk_DispatcherGroup INT)
BEGIN
    SELECT a.pk_DispatchOfficerActivity, a.DispatchOfficerActivity, a.Abbreviation FROM DispatchOfficerActivity a
        WHERE a.fk_DispatcherGroup = fk_DispatcherGroup ORDER BY a.DispatchOfficerActivity;
END$$

CREATE PROCEDURE Dispatch_V2_OfficerActivityInsert(IN fk_User INT, IN fk_DispatcherGroup INT,
    IN DispatchOfficerActivity VARCHAR(50), IN Abbreviation VARCHAR(10))
BEGIN
    INSERT INTO DispatchOfficerActivity (DispatchOfficerActivity, Abbreviation, fk_DispatcherGroup)
        VALUES (DispatchOfficerActivity, Abbreviation, fk_DispatcherGroup);
END$$

CREATE PROCEDURE Dispatch_V2_OfficerActivityUpdate(IN pk_DispatchOfficerActivity INT, IN DispatchOfficerActivity VARCHAR(50), IN Abbreviation VARCHAR(10))
BEGIN
    UPDATE DispatchOfficerActivity a SET a.DispatchOfficerActivity = DispatchOfficerActivity, a.Abbreviation = Abbreviation
        WHERE a.pk_DispatchOfficerActivity = pk_DispatchOfficerActivity;
END$$

CREATE PROCEDURE Dispatch_V2_OfficerActivityDelete(IN pk_DispatchOfficerActivity INT)
BEGIN
    DELETE FROM DispatchOfficerActivity WHERE DispatchOfficerActivity.pk_DispatchOfficerActivity = pk_DispatchOfficerActivity;
END$$

CREATE PROCEDURE Dispatch_V2_ShortcutActionList()
BEGIN
    SELECT a.pk_DispatchShortcutAction, a.Description, a.DispatchShortcutAction FROM DispatchShortcutAction a
        ORDER BY a.pk_DispatchShortcutAction;
END$$

-- Lists of the group data the call window offers (a comma-separated list of group keys).
CREATE PROCEDURE Dispatch_V2_DispatchCallSourceList(IN fk_DispatcherGroup VARCHAR(500), IN CombineAbbreviation BOOLEAN)
BEGIN
    SELECT s.pk_DispatchCallSource,
           IF(COALESCE(CombineAbbreviation, 0) AND s.abbreviation <> '', CONCAT(s.DispatchCallSource, ' (', s.abbreviation, ')'), s.DispatchCallSource) AS DispatchCallSource,
           s.abbreviation, s.fk_DispatcherGroup
        FROM DispatchCallSource s WHERE FIND_IN_SET(s.fk_DispatcherGroup, fk_DispatcherGroup)
        ORDER BY s.fk_DispatcherGroup, s.DispatchCallSource;
END$$

CREATE PROCEDURE Dispatch_V2_SecurityCallPriorityList()
BEGIN
    SELECT p.pk_SecurityCallPriority, p.Priority FROM SecurityCallPriority p ORDER BY p.pk_SecurityCallPriority;
END$$

CREATE PROCEDURE Dispatch_V2_SecurityCallTypeList(IN fk_DispatcherGroup VARCHAR(500))
BEGIN
    SELECT t.pk_SecurityCallType, t.SecurityCallType, t.Abbreviation, t.fk_DispatcherGroup
        FROM SecurityCallType t
        WHERE FIND_IN_SET(t.fk_DispatcherGroup, fk_DispatcherGroup) AND t.IsQuickCall = 0 AND t.IsInactive = 0
        ORDER BY t.fk_DispatcherGroup, t.SecurityCallType;
END$$

CREATE PROCEDURE Dispatch_V2_SecurityCallTypeList_Quick(IN fk_DispatcherGroup VARCHAR(500))
BEGIN
    SELECT t.pk_SecurityCallType, t.SecurityCallType, t.Abbreviation, t.fk_DispatcherGroup
        FROM SecurityCallType t
        WHERE FIND_IN_SET(t.fk_DispatcherGroup, fk_DispatcherGroup) AND t.IsQuickCall = 1 AND t.IsInactive = 0
        ORDER BY t.fk_DispatcherGroup, t.SecurityCallType;
END$$

CREATE PROCEDURE Dispatch_V2_IssuedInError_Check(IN fk_DispatcherGroup INT)
BEGIN
    SELECT COALESCE((SELECT d.IssuedInError FROM DispatcherGroup d WHERE d.pk_DispatcherGroup = fk_DispatcherGroup),
                    'Issued In Error') AS IssuedInError;
END$$

-- The four call lists of the main window, for a comma-separated list of group keys. They read a
-- call with the names they show and whether an officer is actively dispatched to it.
CREATE VIEW DispatchCallList AS
    SELECT c.*, g.`Group` AS GroupName, p.Priority AS PriorityName, t.SecurityCallType AS CallTypeName,
           e.`User` AS EditorName,
           EXISTS (SELECT 1 FROM DispatchedOfficer o WHERE o.fk_DispatchCall = c.pk_DispatchCall AND o.IsActivelyDispatched = 1) AS IsDispatched
        FROM DispatchCall c
        JOIN `Group` g ON g.pk_Group = c.fk_Group
        LEFT JOIN SecurityCallPriority p ON p.pk_SecurityCallPriority = c.Priority
        LEFT JOIN SecurityCallType t ON t.pk_SecurityCallType = COALESCE(c.fk_FinalCallType, c.fk_InitialCallType)
        LEFT JOIN `User` e ON e.pk_User = c.fk_CurrentEditor$$

CREATE PROCEDURE Dispatch_V2_SecurityCall_ActiveList(IN `Groups` VARCHAR(500))
BEGIN
    SELECT c.pk_DispatchCall, c.fk_Group, c.PriorityName AS Priority, 'Active' AS `Call Status`, c.CallTypeName AS `Call Type`,
           (SELECT GROUP_CONCAT(u.`User` ORDER BY o.pk_DispatchedOfficer SEPARATOR ', ')
              FROM DispatchedOfficer o JOIN `User` u ON u.pk_User = o.fk_User
             WHERE o.fk_DispatchCall = c.pk_DispatchCall AND o.IsActivelyDispatched = 1) AS `Dispatched Officers`,
           c.GroupName AS `Dispatch Group`, c.Location, c.SpecificLocation AS `Specific Location`,
           c.CallDateTime AS `Dispatch Time`, c.DispatchNumber AS `Dispatch Number`, c.EditorName AS `Current Editor`
        FROM DispatchCallList c
        WHERE FIND_IN_SET(c.fk_Group, `Groups`) AND c.IsDeleted = 0 AND c.IsCompleted = 0 AND c.IsQuickCall = 0 AND c.IsDispatched
        ORDER BY c.Priority, c.CallDateTime;
END$$

CREATE PROCEDURE Dispatch_V2_SecurityCall_PendingList(IN `Groups` VARCHAR(500))
BEGIN
    SELECT c.pk_DispatchCall, c.fk_Group, c.PriorityName AS Priority, c.CallTypeName AS `Call Type`,
           c.GroupName AS `Dispatch Group`, c.Location, c.SpecificLocation AS `Specific Location`,
           c.CallDateTime AS `Dispatch Time`, TIMEDIFF(NOW(), c.CallDateTime) AS `Time On Hold`,
           c.EditorName AS `Current Editor`
        FROM DispatchCallList c
        WHERE FIND_IN_SET(c.fk_Group, `Groups`) AND c.IsDeleted = 0 AND c.IsCompleted = 0 AND c.IsQuickCall = 0 AND NOT c.IsDispatched
        ORDER BY c.Priority, c.CallDateTime;
END$$

CREATE PROCEDURE Dispatch_V2_SecurityCall_HistoryList(IN `Groups` VARCHAR(500))
BEGIN
    SELECT c.pk_DispatchCall, c.fk_Group, c.DispatchNumber AS `Dispatch Number`, c.CallTypeName AS `Call Type`,
           c.GroupName AS `Dispatch Group`, c.Location, c.CallDateTime AS `Dispatch Time`,
           c.CallCompletionTime AS `Completed`
        FROM DispatchCallList c
        WHERE FIND_IN_SET(c.fk_Group, `Groups`) AND c.IsDeleted = 0 AND c.IsCompleted = 1
          AND c.CallCompletionTime >= NOW() - INTERVAL 1 DAY
        ORDER BY c.CallCompletionTime DESC;
END$$

CREATE PROCEDURE Dispatch_V2_QuickCall_List(IN `Groups` VARCHAR(500))
BEGIN
    SELECT c.pk_DispatchCall, c.fk_Group, c.CallTypeName AS `Call Type`, c.GroupName AS `Dispatch Group`,
           c.Location, c.CallDateTime AS `Time`, c.IsCompleted AS `Completed`
        FROM DispatchCallList c
        WHERE FIND_IN_SET(c.fk_Group, `Groups`) AND c.IsDeleted = 0 AND c.IsQuickCall = 1
          AND (c.IsCompleted = 0 OR c.CallCompletionTime >= NOW() - INTERVAL 1 DAY)
        ORDER BY c.CallDateTime DESC;
END$$

-- A computed bit: SQL Server hands a bit to the program as a Boolean; the stand-in does so for a
-- BOOLEAN (signed TINYINT) column, which a computed flag becomes through this function.
CREATE FUNCTION AsBit(v INT) RETURNS BOOLEAN DETERMINISTIC
    RETURN v <> 0$$

-- Every member of the dispatch groups with the dispatch state, the area, the activity and the call
-- (the officers panel, the officer menu).
CREATE VIEW DispatchOfficerState AS
    SELECT u.pk_User AS fk_User, p.LastName, p.FirstName, u.`User` AS BadgeNumber, u.AKA,
           a.AreaBeatSector, gm.fk_Group, g.`Group`, NULL AS fk_Department, NULL AS Department,
           du.fk_AreaBeatSector, du.Note, u.`User` AS UserID,
           COALESCE(du.AvailableForDispatch, 1) AS AvailableForDispatch, AsBit(COALESCE(du.IsOnDuty, 0)) AS IsOnDuty,
           du.fk_DispatchOfficerActivity, act.DispatchOfficerActivity AS Activity,
           (SELECT o.fk_DispatchCall FROM DispatchedOfficer o JOIN DispatchCall c ON c.pk_DispatchCall = o.fk_DispatchCall
             WHERE o.fk_User = u.pk_User AND o.IsActivelyDispatched = 1 AND c.IsCompleted = 0 AND c.IsDeleted = 0
             ORDER BY o.pk_DispatchedOfficer DESC LIMIT 1) AS fk_DispatchCall,
           AsBit(EXISTS (SELECT 1 FROM DispatchedOfficer o JOIN DispatchCall c ON c.pk_DispatchCall = o.fk_DispatchCall
             WHERE o.fk_User = u.pk_User AND o.IsActivelyDispatched = 1 AND c.IsCompleted = 0 AND c.IsDeleted = 0)) AS IsActivelyDispatched,
           (SELECT t.SecurityCallType FROM DispatchedOfficer o JOIN DispatchCall c ON c.pk_DispatchCall = o.fk_DispatchCall
             JOIN SecurityCallType t ON t.pk_SecurityCallType = COALESCE(c.fk_FinalCallType, c.fk_InitialCallType)
             WHERE o.fk_User = u.pk_User AND o.IsActivelyDispatched = 1 AND c.IsCompleted = 0 AND c.IsDeleted = 0
             ORDER BY o.pk_DispatchedOfficer DESC LIMIT 1) AS SecurityCallType,
           mu.NotificationType AS Notification_Type, COALESCE(mu.AutoNotify, 0) AS AutoNotify
        FROM GroupMember gm
        JOIN `Group` g ON g.pk_Group = gm.fk_Group
        JOIN `User` u ON u.pk_User = gm.fk_Member AND u.IsInactive = 0
        LEFT JOIN Person p ON p.pk_Person = u.fk_Person
        LEFT JOIN DispatchUser du ON du.fk_User = u.pk_User AND du.fk_Group = gm.fk_Group
        LEFT JOIN AreaBeatSector a ON a.pk_AreaBeatSector = du.fk_AreaBeatSector
        LEFT JOIN DispatchOfficerActivity act ON act.pk_DispatchOfficerActivity = du.fk_DispatchOfficerActivity
        LEFT JOIN DispatchMobileUser mu ON mu.fk_User = u.pk_User
        WHERE gm.IsGroup = 0$$

-- The officers panel: every member of the groups with the dispatch state.
CREATE PROCEDURE Dispatch_V2_Available_Officers(IN `Groups` VARCHAR(500))
BEGIN
    SELECT s.* FROM DispatchOfficerState s WHERE FIND_IN_SET(s.fk_Group, `Groups`)
        ORDER BY s.LastName, s.FirstName;
END$$

-- The open calls an officer is actively dispatched to, in the groups.
CREATE PROCEDURE Dispatch_V2_OfficerCallList(IN OfficerID INT, IN `Groups` VARCHAR(500))
BEGIN
    SELECT o.pk_DispatchedOfficer, c.pk_DispatchCall, o.fk_DispatchCall, c.DispatchNumber, o.fk_Group, g.`Group`
        FROM DispatchedOfficer o JOIN DispatchCall c ON c.pk_DispatchCall = o.fk_DispatchCall
        JOIN `Group` g ON g.pk_Group = o.fk_Group
        WHERE o.fk_User = OfficerID AND o.IsActivelyDispatched = 1 AND c.IsCompleted = 0 AND c.IsDeleted = 0
          AND FIND_IN_SET(o.fk_Group, `Groups`);
END$$

-- The officers dispatched to a call (and the group's, when pk_Group is given).
CREATE PROCEDURE Dispatch_V2_Dispatched_Officers_New(IN pk_DispatchCall INT, IN pk_Group INT)
BEGIN
    SELECT o.pk_DispatchedOfficer, o.fk_DispatchDisposition, o.fk_User, o.IsAssociate, p.FirstName, p.LastName,
           u.AKA, u.`User` AS BadgeNumber, o.fk_Group, o.DispatchTime, o.EnRouteTime, o.ArrivalTime,
           o.CompletedTime, o.fk_DispatchOfficerActivity, o.IsPrimary, o.IsActivelyDispatched,
           u.`Rank`, x.DispatchDisposition, a.DispatchOfficerActivity
        FROM DispatchedOfficer o
        JOIN `User` u ON u.pk_User = o.fk_User
        LEFT JOIN Person p ON p.pk_Person = u.fk_Person
        LEFT JOIN DispatchDisposition x ON x.pk_DispatchDisposition = o.fk_DispatchDisposition
        LEFT JOIN DispatchOfficerActivity a ON a.pk_DispatchOfficerActivity = o.fk_DispatchOfficerActivity
        WHERE o.fk_DispatchCall = pk_DispatchCall AND (pk_Group IS NULL OR o.fk_Group = pk_Group)
        ORDER BY o.IsPrimary DESC, o.pk_DispatchedOfficer;
END$$

-- Call editing lock.
CREATE PROCEDURE Dispatch_V2_CheckCallStatus(IN Call_ID INT)
BEGIN
    SELECT c.fk_CurrentEditor, u.`User` FROM DispatchCall c LEFT JOIN `User` u ON u.pk_User = c.fk_CurrentEditor
        WHERE c.pk_DispatchCall = Call_ID;
END$$

CREATE PROCEDURE Dispatch_V2_LockCall(IN Call_ID INT, IN Current_Editor INT)
BEGIN
    UPDATE DispatchCall c SET c.fk_CurrentEditor = Current_Editor WHERE c.pk_DispatchCall = Call_ID;
END$$

CREATE PROCEDURE Dispatch_V2_RefreshGUID_Set(IN `GUID` VARCHAR(50))
BEGIN
    INSERT INTO DispatchRefresh (pk_DispatchRefresh, RefreshGUID) VALUES (1, `GUID`)
        ON DUPLICATE KEY UPDATE RefreshGUID = VALUES(RefreshGUID);
END$$

-- The items of a dictionary: an address one (TableName Direction or StreetType) or a person lookup
-- of db/003-entities.sql (Gender, Race, Haircolor, EyeColor, PhoneType, OtherIDSType) with its Abbreviation.
CREATE PROCEDURE Dispatch_V2_DictionaryList(IN TableName VARCHAR(50))
BEGIN
    IF TableName = 'Direction' THEN
        SELECT d.pk_Direction AS ItemID, d.Direction AS Item FROM _Direction d ORDER BY d.pk_Direction;
    ELSEIF TableName IN ('Gender', 'Race', 'Haircolor', 'EyeColor', 'PhoneType', 'OtherIDSType') THEN
        SET @s = CONCAT('SELECT t.pk_', TableName, ' AS ItemID, t.', TableName, ' AS Item, t.Abbreviation FROM ', TableName,
                        ' t WHERE t.IsInactive = 0 ORDER BY t.pk_', TableName);
        PREPARE st FROM @s; EXECUTE st; DEALLOCATE PREPARE st;
    ELSE
        SELECT t.pk_StreetType AS ItemID, t.StreetType AS Item FROM _StreetType t ORDER BY t.StreetType;
    END IF;
END$$

CREATE PROCEDURE Dispatch_V2_Translate_Address(IN pk_Direction INT, IN pk_StreetType INT)
BEGIN
    SELECT d.Direction FROM _Direction d WHERE d.pk_Direction = pk_Direction;
    SELECT t.StreetType FROM _StreetType t WHERE t.pk_StreetType = pk_StreetType;
END$$

-- A lookup tree h_<TableName> for Tree_Helper, which reads the columns by position: 3 the key,
-- 4 the name, 7 FullString, 8 Abbreviation, 9 ParentID (1 for the top rows, whose key 1 is the root).
CREATE PROCEDURE HierarchicalTableListTemp(IN TableName VARCHAR(100), IN pk_Item INT)
BEGIN
    IF EXISTS (SELECT 1 FROM information_schema.TABLES i WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = CONCAT('h_', TableName)) THEN
        SET @s = CONCAT('SELECT ''', TableName, ''' AS TableName, 0 AS Level, 0 AS Sort, t.pk_', TableName, ' AS ID, t.`', TableName,
                        '` AS Item, t.IsInactive, NULL AS Note, t.FullString, t.Abbreviation, IFNULL(t.ParentID, 1) AS ParentID ',
                        'FROM h_', TableName, ' t WHERE t.IsInactive = 0');
        PREPARE st FROM @s; EXECUTE st; DEALLOCATE PREPARE st;
    END IF;
END$$

-- One call (Security_Call).
CREATE PROCEDURE Dispatch_V2_SecurityCall_Get(IN pk_DispatchCall INT)
BEGIN
    SELECT c.*, t.SecurityCallType AS InitialCallType,
           NOT EXISTS (SELECT 1 FROM DispatchedOfficer o WHERE o.fk_DispatchCall = c.pk_DispatchCall AND o.IsActivelyDispatched = 1) AS IsPending
        FROM DispatchCall c LEFT JOIN SecurityCallType t ON t.pk_SecurityCallType = c.fk_InitialCallType
        WHERE c.pk_DispatchCall = pk_DispatchCall;
END$$

-- Inserts (pk_DispatchCall 0 or NULL, with the group's next dispatch number) or updates a call;
-- returns its key.
CREATE PROCEDURE Dispatch_V2_SecurityCall_Save(IN pk_DispatchCall INT, IN fk_Group INT, IN fk_User INT,
    IN CallDateTime DATETIME, IN fk_CallSource INT, IN Priority INT, IN fk_InitialCallType INT,
    IN fk_FinalCallType INT, IN Location VARCHAR(255), IN SpecificLocation VARCHAR(255),
    IN ReportingFirstName VARCHAR(50), IN ReportingMiddleName VARCHAR(50), IN ReportingLastName VARCHAR(50),
    IN ReportingPhone VARCHAR(30), IN Notes LONGTEXT, IN ConfidentialNotes LONGTEXT)
BEGIN
    DECLARE v_number INT;
    DECLARE v_report CHAR(36) DEFAULT UUID();
    DECLARE v_dispatch_number VARCHAR(50);
    IF COALESCE(pk_DispatchCall, 0) = 0 THEN
        INSERT IGNORE INTO DispatcherGroup (pk_DispatcherGroup) VALUES (fk_Group);
        UPDATE DispatcherGroup d SET d.LastDispatchNumber = d.LastDispatchNumber + 1 WHERE d.pk_DispatcherGroup = fk_Group;
        SELECT d.LastDispatchNumber INTO v_number FROM DispatcherGroup d WHERE d.pk_DispatcherGroup = fk_Group;
        SET v_dispatch_number = CONCAT(DATE_FORMAT(CallDateTime, '%y'), '-', LPAD(v_number, 5, '0'));
        INSERT INTO DispatchCall (fk_Group, fk_Report, DispatchNumber, CallDateTime, fk_CallSource, Priority,
            fk_InitialCallType, fk_FinalCallType, Location, SpecificLocation, ReportingFirstName, ReportingMiddleName,
            ReportingLastName, ReportingPhone, Notes, ConfidentialNotes, fk_CurrentEditor, fk_Dispatcher)
        VALUES (fk_Group, v_report, v_dispatch_number, CallDateTime,
            fk_CallSource, Priority, fk_InitialCallType, fk_FinalCallType, Location, SpecificLocation, ReportingFirstName,
            ReportingMiddleName, ReportingLastName, ReportingPhone, Notes, ConfidentialNotes, fk_User, fk_User);
        -- The call's report (a dispatch call report, 149), which the site opens as DispatchCallReportMain.
        CALL ReportNew(fk_User, v_report, 149, fk_Group, v_dispatch_number);
        SELECT LAST_INSERT_ID() AS pk_DispatchCall;
    ELSE
        UPDATE DispatchCall c SET c.fk_Group = fk_Group, c.CallDateTime = CallDateTime, c.fk_CallSource = fk_CallSource,
            c.Priority = Priority, c.fk_InitialCallType = fk_InitialCallType, c.fk_FinalCallType = fk_FinalCallType,
            c.Location = Location, c.SpecificLocation = SpecificLocation, c.ReportingFirstName = ReportingFirstName,
            c.ReportingMiddleName = ReportingMiddleName, c.ReportingLastName = ReportingLastName,
            c.ReportingPhone = ReportingPhone, c.Notes = Notes, c.ConfidentialNotes = ConfidentialNotes
            WHERE c.pk_DispatchCall = pk_DispatchCall;
        SELECT pk_DispatchCall AS pk_DispatchCall;
    END IF;
END$$

-- Completing a call also ends its officers' active dispatch and frees its lock; reopening clears the completion.
CREATE PROCEDURE Dispatch_V2_SecurityCall_Complete(IN pk_DispatchCall INT, IN IsCompleted BOOLEAN)
BEGIN
    UPDATE DispatchCall c SET c.IsCompleted = IsCompleted, c.CallCompletionTime = IF(IsCompleted, NOW(), NULL),
        c.fk_CurrentEditor = IF(IsCompleted, NULL, c.fk_CurrentEditor) WHERE c.pk_DispatchCall = pk_DispatchCall;
    IF IsCompleted THEN
        UPDATE DispatchedOfficer o SET o.IsActivelyDispatched = 0, o.CompletedTime = COALESCE(o.CompletedTime, NOW())
            WHERE o.fk_DispatchCall = pk_DispatchCall;
    END IF;
END$$

CREATE PROCEDURE Dispatch_V2_SecurityCall_Delete(IN pk_DispatchCall INT)
BEGIN
    UPDATE DispatchCall c SET c.IsDeleted = 1, c.fk_CurrentEditor = NULL WHERE c.pk_DispatchCall = pk_DispatchCall;
    UPDATE DispatchedOfficer o SET o.IsActivelyDispatched = 0 WHERE o.fk_DispatchCall = pk_DispatchCall;
END$$

-- The call report (frmCallReportWindow): the call, its notes and its officers.
CREATE PROCEDURE Dispatch_V2_CallReport(IN Call_ID INT)
BEGIN
    SELECT c.pk_DispatchCall, c.DispatchNumber, c.CallDateTime, g.`Group`, s.DispatchCallSource AS CallSource,
           ti.SecurityCallType AS InitialCallType, tf.SecurityCallType AS FinalCallType, p.Priority, c.Location,
           c.SpecificLocation, c.ReportingFirstName, c.ReportingLastName, c.ReportingPhone, c.Notes, c.ConfidentialNotes,
           d.`User` AS Dispatcher
        FROM DispatchCall c
        JOIN `Group` g ON g.pk_Group = c.fk_Group
        LEFT JOIN DispatchCallSource s ON s.pk_DispatchCallSource = c.fk_CallSource
        LEFT JOIN SecurityCallType ti ON ti.pk_SecurityCallType = c.fk_InitialCallType
        LEFT JOIN SecurityCallType tf ON tf.pk_SecurityCallType = c.fk_FinalCallType
        LEFT JOIN SecurityCallPriority p ON p.pk_SecurityCallPriority = c.Priority
        LEFT JOIN `User` d ON d.pk_User = c.fk_Dispatcher
        WHERE c.pk_DispatchCall = Call_ID;
END$$

CREATE PROCEDURE Dispatch_V2_AdvancedNote_Get_All(IN fk_DispatchCall INT)
BEGIN
    SELECT n.pk_Note, n.fk_DispatchCall, n.fk_User, n.Note, n.`TimeStamp`, n.`User`
        FROM DispatchAdvancedNote n WHERE n.fk_DispatchCall = fk_DispatchCall ORDER BY n.`TimeStamp` DESC;
END$$

CREATE PROCEDURE Dispatch_V2_Dispatched_Officers(IN pk_DispatchCall INT, IN pk_Group INT)
BEGIN
    CALL Dispatch_V2_Dispatched_Officers_New(pk_DispatchCall, pk_Group);
END$$

CREATE PROCEDURE Dispatch_V2_ReportEntityList(IN fk_Report CHAR(36))
BEGIN
    SELECT e.pk_Entity, COALESCE(e.BusinessName, CONCAT_WS(' ', NULLIF(e.FirstName, ''), NULLIF(e.MiddleName, ''), NULLIF(e.LastName, ''))) AS Name,
           e.DateOfBirth, CONCAT_WS(' ', e.StreetNumber, d.Direction, e.Street, t.StreetType, e.Apartment) AS Address,
           e.City, e.State, e.Zip,
           CASE e.fk_EntityType WHEN 101 THEN 'BUSINESS' WHEN 102 THEN 'AGENCY REPRESENTATIVE' ELSE 'PERSON' END AS EntityType
        FROM Entity e
        LEFT JOIN _Direction d ON d.pk_Direction = e.fk_Direction
        LEFT JOIN _StreetType t ON t.pk_StreetType = e.fk_StreetType
        WHERE e.fk_Report = fk_Report ORDER BY e.pk_Entity;
END$$

CREATE PROCEDURE Dispatch_V2_ReportAgencyList(IN fk_Report CHAR(36))
BEGIN
    SELECT r.pk_ReportAgency, a.Agency, r.ContactName, r.ContactId, r.CaseNumber, r.ContactTime, r.ArrivalTime, r.ClearedTime
        FROM ReportAgency r LEFT JOIN h_Agency a ON a.pk_Agency = r.fk_Agency
        WHERE r.fk_Report = fk_Report ORDER BY r.pk_ReportAgency;
END$$

CREATE PROCEDURE Dispatch_V2_ReportVehicleList(IN fk_Report CHAR(36))
BEGIN
    SELECT v.pk_Vehicle, v.Plate, v.PlateState, v.VIN, v.VehicleYear, v.Model, v.Note
        FROM Vehicle v WHERE v.fk_Report = fk_Report ORDER BY v.pk_Vehicle;
END$$

-- The shift report: the shifts of the period in the groups (one officer, or all for 0), with the
-- calls each officer was dispatched to during the shift; OnDutyOnly keeps the shifts still open.
CREATE PROCEDURE Dispatch_V2_ShiftReport(IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT,
    IN OnDutyOnly BOOLEAN, IN GroupList VARCHAR(1000))
BEGIN
    SELECT s.fk_Officer AS fk_User, CONCAT_WS(', ', p.LastName, p.FirstName) AS Officer, g.`Group`,
           s.StartShift AS OnDutyTime, s.EndShift AS OffDutyTime,
           (SELECT COUNT(*) FROM DispatchedOfficer o WHERE o.fk_User = s.fk_Officer AND o.fk_Group = s.fk_Group
               AND o.DispatchTime >= s.StartShift AND (s.EndShift IS NULL OR o.DispatchTime <= s.EndShift)) AS Calls
        FROM DispatchShift s
        JOIN `User` u ON u.pk_User = s.fk_Officer
        LEFT JOIN Person p ON p.pk_Person = u.fk_Person
        JOIN `Group` g ON g.pk_Group = s.fk_Group
        WHERE FIND_IN_SET(s.fk_Group, GroupList) AND s.StartShift < EndDate AND (s.EndShift IS NULL OR s.EndShift >= StartDate)
          AND (COALESCE(fk_User, 0) = 0 OR s.fk_Officer = fk_User) AND (NOT COALESCE(OnDutyOnly, 0) OR s.EndShift IS NULL)
        ORDER BY s.StartShift;
END$$

DELIMITER ;

-- First data -------------------------------------------------------------------------------------

-- The seeded dispatcher: user "dispatcher", password "dispatch" (String.GetHashCode under Mono),
-- Dispatch Supervisor of the group Campus Security; the administrator dispatches there too.
INSERT INTO Person (pk_Person, FirstName, LastName) VALUES
    (200, 'Dana', 'Dispatcher'), (201, 'Oscar', 'Officer'), (202, 'Olivia', 'Patrol');
INSERT INTO `User` (pk_User, fk_Person, `User`, Password, AKA) VALUES
    (200, 200, 'dispatcher', -1034209870, 'Dana'), (201, 201, 'officer1', NULL, 'Unit 1'), (202, 202, 'officer2', NULL, 'Unit 2');
INSERT INTO `Group` (pk_Group, `Group`, Description) VALUES (200, 'Campus Security', 'Security dispatch');
INSERT INTO GroupMember (pk_GroupMember, fk_Group, fk_Member, IsGroup) VALUES
    (200, 200, 200, 0), (201, 200, 201, 0), (202, 200, 202, 0), (203, 200, 1, 0);
INSERT INTO GroupMemberRole (fk_GroupMember, fk_Role) VALUES
    (200, 108), (200, 109), (201, 116), (202, 116), (203, 108);

INSERT INTO DispatcherGroup (pk_DispatcherGroup, TimeFormat, DispatchMode) VALUES (200, 0, 1);
INSERT INTO DispatchCallSource (DispatchCallSource, abbreviation, fk_DispatcherGroup) VALUES
    ('Phone', 'PH', 200), ('Radio', 'RD', 200), ('Walk In', 'WI', 200);
INSERT INTO SecurityCallType (SecurityCallType, Abbreviation, fk_DispatcherGroup, IsQuickCall) VALUES
    ('Alarm', 'ALM', 200, 0), ('Suspicious Person', 'SUS', 200, 0), ('Theft', 'THF', 200, 0),
    ('Building Check', 'BC', 200, 1), ('Lock Up', 'LU', 200, 1);
INSERT INTO SecurityCallPriority (pk_SecurityCallPriority, Priority) VALUES (1, '1 - High'), (2, '2 - Medium'), (3, '3 - Low');

INSERT INTO DispatchUser (fk_User, fk_Group, IsOnDuty, AvailableForDispatch, RecordDate) VALUES
    (201, 200, 1, 1, NOW()), (202, 200, 1, 1, NOW());
INSERT INTO DispatchShift (fk_Officer, fk_Group, StartShift, EndShift) VALUES
    (201, 200, NOW() - INTERVAL 4 HOUR, NULL), (202, 200, NOW() - INTERVAL 4 HOUR, NULL);

-- One call of each list: active (officer 1 dispatched), pending, completed today, quick.
INSERT INTO DispatchCall (pk_DispatchCall, fk_Group, fk_Report, DispatchNumber, CallDateTime, fk_CallSource, Priority,
    fk_InitialCallType, Location, SpecificLocation, ReportingLastName, Notes, IsQuickCall, IsCompleted, CallCompletionTime, fk_Dispatcher)
VALUES
    (200, 200, UUID(), '26-00001', NOW() - INTERVAL 40 MINUTE, 1, 1, 1, 'Library', 'North entrance', 'Smith', 'Alarm sounding', 0, 0, NULL, 200),
    (201, 200, UUID(), '26-00002', NOW() - INTERVAL 10 MINUTE, 1, 2, 2, 'Parking Lot B', 'Row 4', 'Jones', 'Person looking into cars', 0, 0, NULL, 200),
    (202, 200, UUID(), '26-00003', NOW() - INTERVAL 3 HOUR, 2, 3, 3, 'Student Center', NULL, 'Brown', 'Bicycle stolen', 0, 1, NOW() - INTERVAL 2 HOUR, 200),
    (203, 200, UUID(), '26-00004', NOW() - INTERVAL 5 MINUTE, 2, 3, 4, 'Science Hall', NULL, NULL, NULL, 1, 0, NULL, 200);
UPDATE DispatcherGroup SET LastDispatchNumber = 4 WHERE pk_DispatcherGroup = 200;
INSERT INTO DispatchedOfficer (fk_DispatchCall, fk_User, fk_Group, DispatchTime, IsActivelyDispatched, IsPrimary, RecordDate) VALUES
    (200, 201, 200, NOW() - INTERVAL 35 MINUTE, 1, 1, NOW()),
    (202, 202, 200, NOW() - INTERVAL 170 MINUTE, 0, 1, NOW());

INSERT INTO h_Location (pk_Location, Location, Abbreviation, FullString, ParentID) VALUES
    (200, 'Campus', 'CMP', 'Campus', 1), (201, 'Library', 'LIB', 'Campus - Library', 200),
    (202, 'Parking Lot B', 'PLB', 'Campus - Parking Lot B', 200), (203, 'Student Center', 'STC', 'Campus - Student Center', 200),
    (204, 'Science Hall', 'SCH', 'Campus - Science Hall', 200);
INSERT INTO _Direction (Direction) VALUES ('N'), ('S'), ('E'), ('W'), ('NE'), ('NW'), ('SE'), ('SW');
INSERT INTO _StreetType (StreetType) VALUES ('Ave'), ('Blvd'), ('Ct'), ('Dr'), ('Ln'), ('Rd'), ('St'), ('Way');

INSERT INTO DispatchShortcutAction (pk_DispatchShortcutAction, DispatchShortcutAction, Description) VALUES
    (1, 'AddSecurityCall', 'New security call'), (2, 'SaveCall', 'Save call'), (3, 'CloseCall', 'Close call'),
    (4, 'CompleteCall', 'Complete call'), (5, 'DispatchOfficer', 'Dispatch officer'), (6, 'SearchCalls', 'Search calls'),
    (7, 'NextActiveCall', 'Next active call'), (8, 'PreviousActiveCall', 'Previous active call');
INSERT INTO DispatchDisposition (DispatchDisposition, Abbreviation, fk_DispatcherGroup) VALUES
    ('REPORT TAKEN', 'RT', 200), ('UNFOUNDED', 'UF', 200), ('ASSISTED', 'AS', 200);
INSERT INTO AreaBeatSector (AreaBeatSector, Abbreviation, fk_Group) VALUES ('NORTH CAMPUS', 'N', 200), ('SOUTH CAMPUS', 'S', 200);
INSERT INTO DispatchOfficerActivity (DispatchOfficerActivity, Abbreviation, fk_DispatcherGroup) VALUES
    ('PATROL', 'PAT', 200), ('BREAK', 'BRK', 200), ('REPORT WRITING', 'RW', 200);

INSERT INTO DispatchLabelTitles (Label, DefaultValue) VALUES
    ('labelCallSource', 'Call Source'), ('labelInitialCallType', 'Initial Call Type'), ('labelFinalCallType', 'Final Call Type'),
    ('labelPriority', 'Priority'), ('labelGroup', 'Group'), ('labelLocation', 'Location'),
    ('labelSpecificLocation', 'Specific Location'), ('labelNotes', 'Notes'), ('labelConfidentialNotes', 'Confidential Notes');
INSERT INTO DispatchLabelTitles (Label, DefaultValue) VALUES
    ('labelDispatchNumber', 'Dispatch Number'), ('labelReportReference', 'Report Reference'),
    ('labelReportingLocation', 'Reporting Location'), ('labelReportingPhone', 'Phone'), ('labelReportingLastName', 'Last Name'),
    ('labelReportingMiddleName', 'Middle Name'), ('labelReportingFirstName', 'First Name'),
    ('labelContactZip', 'Zip'), ('labelContactDLState', 'DL State'), ('labelContactHeight', 'Height'),
    ('labelContactWeight', 'Weight'), ('labelContactState', 'State');
