-- 002_Dispatch: the call window's jobs (dispatching officers, their times, duty and area, the
-- mobile notices, the call's contacts, agencies, vehicles and notes), MariaDB dialect. The call and
-- officer tables are db/002-dispatch.sql's (loaded after this file; procedures find them when run).
-- Procedure parameters are the T-SQL names without '@'; columns that share a parameter's name are
-- qualified.

-- An officer's mobile address for dispatch notices: MobileNumber@Gateway (e-mail to text), and
-- whether (AutoNotify) and how (NotificationType 1 e-mail, 2 the mobile client, 3 both) a dispatch
-- notifies the officer.
CREATE TABLE DispatchMobileUser (
    fk_User INT PRIMARY KEY,
    MobileNumber VARCHAR(30) NULL,
    Carrier VARCHAR(50) NULL,
    Gateway VARCHAR(100) NULL,
    AutoNotify BOOLEAN NOT NULL DEFAULT 0,
    NotificationType INT NULL
);

-- The mail relay the notices go through (one row).
CREATE TABLE DispatchMobileSettings (
    pk_DispatchMobileSettings INT PRIMARY KEY,
    MobileEmail VARCHAR(100) NULL,
    RelayServer VARCHAR(100) NULL,
    UserName VARCHAR(100) NULL,
    `Password` VARCHAR(100) NULL
);

-- The calls handed to the officers' mobile client (frmOfficers writes them on dispatch).
CREATE TABLE DispatchMobileClient (
    pk_DispatchMobileClient INT AUTO_INCREMENT PRIMARY KEY,
    Master_DateTime DATETIME NULL,
    User_Id INT NULL,
    NameAndBadge VARCHAR(150) NULL,
    Report_Id VARCHAR(36) NULL,
    Call_Type VARCHAR(100) NULL,
    Notified BOOLEAN NOT NULL DEFAULT 0,
    Notified_DateTime DATETIME NULL,
    Acknowledged BOOLEAN NOT NULL DEFAULT 0,
    Acknowledged_DateTime DATETIME NULL,
    Cleared BOOLEAN NOT NULL DEFAULT 0,
    Cleared_DateTime DATETIME NULL,
    Call_Id INT NULL,
    IsActive BOOLEAN NOT NULL DEFAULT 1,
    EmergencyAlert BOOLEAN NOT NULL DEFAULT 0,
    Dispatcher_Id INT NULL,
    Location VARCHAR(255) NULL,
    SpecificLocation VARCHAR(255) NULL
);

DELIMITER $$

-- Officers ---------------------------------------------------------------------------------------

-- One officer in one dispatch group, as the officers panel shows him (the officer menu).
CREATE PROCEDURE Dispatch_V2_ActiveOfficerLookup(IN fk_User INT, IN fk_dispatcherGroup INT)
BEGIN
    SELECT s.* FROM DispatchOfficerState s WHERE s.fk_User = fk_User AND s.fk_Group = fk_dispatcherGroup;
END$$

-- An officer's times on a call (ctlCallMenu).
CREATE PROCEDURE Dispatch_V2_Dispatched_Officer_Get_Times(IN pk_DispatchCall INT, IN pk_User INT)
BEGIN
    SELECT o.pk_DispatchedOfficer, o.DispatchTime, o.EnRouteTime, o.ArrivalTime, o.CompletedTime, o.IsPrimary
        FROM DispatchedOfficer o WHERE o.fk_DispatchCall = pk_DispatchCall AND o.fk_User = pk_User
        ORDER BY o.pk_DispatchedOfficer;
END$$

-- Dispatches an officer to a call.
CREATE PROCEDURE Dispatch_V2_SecurityCall_Dispatch(IN fk_User INT, IN fk_Group INT, IN fk_OfficerToDispatch INT,
    IN fk_DispatchCall INT, IN DispositionID INT, IN DispatchMode INT, IN DispatchTime DATETIME, IN IsPrimary BOOLEAN)
BEGIN
    INSERT INTO DispatchedOfficer (fk_DispatchCall, fk_User, fk_Group, DispatchTime, fk_DispatchDisposition,
        IsActivelyDispatched, IsPrimary, Recorder, RecordDate)
    VALUES (fk_DispatchCall, fk_OfficerToDispatch, fk_Group, COALESCE(DispatchTime, NOW()), NULLIF(DispositionID, 0),
        1, COALESCE(IsPrimary, 0), fk_User, NOW());
END$$

-- Clears an officer from a call.
CREATE PROCEDURE Dispatch_V2_DispatchedOfficer_Clear(IN fk_DispatchCall INT, IN fk_User INT, IN CompletedTime DATETIME,
    IN IsActivelyDispatched BOOLEAN)
BEGIN
    UPDATE DispatchedOfficer o SET o.CompletedTime = CompletedTime, o.IsActivelyDispatched = COALESCE(IsActivelyDispatched, 0)
        WHERE o.fk_DispatchCall = fk_DispatchCall AND o.fk_User = fk_User AND o.IsActivelyDispatched = 1;
END$$

-- An officer's area (0 or less: none), in the group the area belongs to.
CREATE PROCEDURE Dispatch_V2_Officer_Area_Update(IN intArea INT, IN `User` INT)
BEGIN
    UPDATE DispatchUser du SET du.fk_AreaBeatSector = IF(intArea > 0, intArea, NULL)
        WHERE du.fk_User = `User`
          AND (intArea <= 0 OR du.fk_Group = (SELECT a.fk_Group FROM AreaBeatSector a WHERE a.pk_AreaBeatSector = intArea));
END$$

-- An officer's dispatch state in a group (made on first use).
CREATE PROCEDURE Dispatch_V2_User_GroupSpecificUpdate(IN fk_User INT, IN fk_Group INT, IN fk_AreaBeatSector INT,
    IN IsOnDuty BOOLEAN, IN Note VARCHAR(250), IN AKA VARCHAR(50), IN fk_ResponderType INT, IN fk_Department INT)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM DispatchUser du WHERE du.fk_User = fk_User AND du.fk_Group = fk_Group) THEN
        INSERT INTO DispatchUser (fk_User, fk_Group, IsOnDuty, RecordDate) VALUES (fk_User, fk_Group, 0, NOW());
    END IF;
    UPDATE DispatchUser du SET du.fk_AreaBeatSector = fk_AreaBeatSector, du.IsOnDuty = COALESCE(IsOnDuty, 0),
        du.Note = COALESCE(Note, du.Note), du.RecordDate = NOW()
        WHERE du.fk_User = fk_User AND du.fk_Group = fk_Group;
    IF AKA IS NOT NULL THEN
        UPDATE `User` u SET u.AKA = AKA WHERE u.pk_User = fk_User;
    END IF;
END$$

-- The mobile address of an officer: MobileNumber, Carrier, Gateway (read by position).
CREATE PROCEDURE Dispatch_Mobile_DispatchedOfficer_MobileInfo_Get(IN fk_User INT)
BEGIN
    SELECT m.MobileNumber, m.Carrier, m.Gateway FROM DispatchMobileUser m
        WHERE m.fk_User = fk_User AND m.MobileNumber IS NOT NULL AND m.Gateway IS NOT NULL;
END$$

CREATE PROCEDURE Dispatch_Mobile_Settings_Get()
BEGIN
    SELECT s.MobileEmail, s.RelayServer, s.UserName, s.`Password` FROM DispatchMobileSettings s
        ORDER BY s.pk_DispatchMobileSettings LIMIT 1;
END$$

DELIMITER ;

-- The relay on this machine (a setting, never an address the code names).
INSERT INTO DispatchMobileSettings (pk_DispatchMobileSettings, MobileEmail, RelayServer, UserName, `Password`)
    VALUES (1, 'dispatch@localhost', '127.0.0.1', '', '');
