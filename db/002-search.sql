-- 002_Dispatch: the call search, saved searches, reports, report numbers, the miscellaneous call
-- log, scheduled events, texting, quick keys and the ODBC settings (MariaDB dialect). DispatchCall,
-- DispatchedOfficer, DispatcherGroup and the lookup tables are db/002-dispatch.sql's.
-- Re-runnable: tables IF NOT EXISTS, procedures dropped first.

-- A saved search (clsReport_Search_Criteria writes it with its own INSERT text). The dates are kept
-- as the text the class holds; the flags take SQL Server's -1 for True.
CREATE TABLE IF NOT EXISTS DispatchReportCriteria (
    pk_DispatchReportCriteria INT AUTO_INCREMENT PRIMARY KEY,
    StartDate VARCHAR(50) NULL,
    EndDate VARCHAR(50) NULL,
    QuickDate INT NULL,
    DispatcherId INT NULL,
    ShowWorkOrders TINYINT NULL,
    ShowSecurityCalls TINYINT NULL,
    OnlyCompletedCalls TINYINT NULL,
    OfficerId INT NULL,
    PriorityFrom INT NULL,
    PriorityTo INT NULL,
    `Name` VARCHAR(100) NULL,
    Note VARCHAR(500) NULL,
    fk_Group INT NULL,
    UserName VARCHAR(50) NULL,
    LocationIds VARCHAR(2000) NULL,
    IncidentIds VARCHAR(2000) NULL,
    DispatchNumber VARCHAR(50) NULL,
    fk_CallSource INT NULL,
    ShowIssuedInError TINYINT NULL,
    SearchBothIncidents TINYINT NULL,
    IncludeQuickCalls TINYINT NULL,
    OnlyQuickCalls TINYINT NULL
);

-- The columns and lookups ExportCSV's statements read that the other files' tables lack: the
-- calling person under the export's names, an officer line's inactive flag, a vehicle's insurance
-- expiry, a business contact's name (a contact's description and a vehicle's insurance company are
-- db/003-entities.sql's and db/003-offline.sql's).
ALTER TABLE DispatchCall ADD COLUMN IF NOT EXISTS FirstName VARCHAR(50) AS (ReportingFirstName) VIRTUAL,
    ADD COLUMN IF NOT EXISTS MiddleName VARCHAR(50) AS (ReportingMiddleName) VIRTUAL,
    ADD COLUMN IF NOT EXISTS LastName VARCHAR(50) AS (ReportingLastName) VIRTUAL,
    ADD COLUMN IF NOT EXISTS PhoneNumber VARCHAR(30) AS (ReportingPhone) VIRTUAL,
    ADD COLUMN IF NOT EXISTS CallerLocation VARCHAR(255) NULL;
ALTER TABLE DispatchedOfficer ADD COLUMN IF NOT EXISTS IsInactive BOOLEAN NOT NULL DEFAULT 0;
ALTER TABLE Vehicle ADD COLUMN IF NOT EXISTS ExpiryDate DATETIME NULL;
ALTER TABLE Entity ADD COLUMN IF NOT EXISTS Business VARCHAR(100) AS (BusinessName) VIRTUAL;
-- A group with advanced notes exports them from DispatchCallNotes: the notes of db/002-dispatch.sql's
-- DispatchAdvancedNote, none of them inactive.
CREATE OR REPLACE VIEW DispatchCallNotes AS
    SELECT n.pk_Note, n.fk_DispatchCall, n.fk_User, n.Note, n.`TimeStamp`, n.`User`, 0 AS IsInactive FROM DispatchAdvancedNote n;
CREATE TABLE IF NOT EXISTS _PlateType (pk_PlateType INT AUTO_INCREMENT PRIMARY KEY, PlateType VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _VehicleStyle (pk_VehicleStyle INT AUTO_INCREMENT PRIMARY KEY, VehicleStyle VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _VehicleMake (pk_VehicleMake INT AUTO_INCREMENT PRIMARY KEY, VehicleMake VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _VehicleColor (pk_VehicleColor INT AUTO_INCREMENT PRIMARY KEY, VehicleColor VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _ContactType (pk_ContactType INT AUTO_INCREMENT PRIMARY KEY, ContactType VARCHAR(50) NOT NULL);

-- Scheduled events (clsScheduledEvent): DispatchScheduledEvent is db/002-dispatch.sql's; the event's
-- specific location, its active flag and the day it was made are kept here.
ALTER TABLE DispatchScheduledEvent ADD COLUMN IF NOT EXISTS SpecificLocation VARCHAR(250) NULL,
    ADD COLUMN IF NOT EXISTS IsActive BOOLEAN NOT NULL DEFAULT 1,
    ADD COLUMN IF NOT EXISTS DateCreated DATETIME NULL;

-- The event types of the miscellaneous events (frmEventType).
CREATE TABLE IF NOT EXISTS DispatchMiscEventType (
    Event_Id INT AUTO_INCREMENT PRIMARY KEY,
    Event_Type VARCHAR(100) NOT NULL
);

-- The report type a call type requires when a report is made from the call (frmCreateReport).
ALTER TABLE SecurityCallType ADD COLUMN IF NOT EXISTS fk_RequiredReportType INT NULL;

DELIMITER $$

-- The call search (ctlCallSearch.Search). Each criterion left NULL does not filter. The columns come
-- in the order ExportCSV reads them by position (0 the call, 14 the note, 10, 12, 13, 15-17, 21 and
-- 25 on not exported); the grid binds the named ones (Call_Key, Group_Key, Dispatcher, RcvdTime, ...).
DROP PROCEDURE IF EXISTS Dispatch_V2_CallSearch$$
CREATE PROCEDURE Dispatch_V2_CallSearch(IN GroupList VARCHAR(1000), IN StartDate DATETIME, IN EndDate DATETIME,
    IN CompletedOnly BOOLEAN, IN DispatchNumber VARCHAR(50), IN PriorityFrom INT, IN PriorityTo INT,
    IN OfficerID INT, IN DispatcherID INT, IN CallSource INT, IN CallTypes VARCHAR(2000),
    IN SearchBothIncidents BOOLEAN, IN LocationIDs VARCHAR(2000), IN ShowIssuedInError BOOLEAN,
    IN IncludeQuickCalls BOOLEAN, IN OnlyQuickCalls BOOLEAN)
BEGIN
    SELECT c.pk_DispatchCall, c.Location, c.SpecificLocation,
           (SELECT u.`User` FROM DispatchedOfficer o JOIN `User` u ON u.pk_User = o.fk_User
             WHERE o.fk_DispatchCall = c.pk_DispatchCall AND o.IsPrimary = 1 LIMIT 1) AS `Primary`,
           d.`User` AS Dispatcher, tf.SecurityCallType AS FinalCallType, ti.SecurityCallType AS CallType,
           (SELECT r.ReferenceNumber FROM Report r WHERE r.pk_Report = c.fk_Report) AS RptRef, c.CallDateTime AS RcvdTime, c.CallCompletionTime,
           c.fk_Group AS Group_Key, c.DispatchNumber, c.IsCompleted, c.fk_CallSource, c.Notes, c.IsQuickCall,
           c.fk_InitialCallType, c.fk_FinalCallType, p.Priority AS PriorityLevel, c.Priority, c.ConfidentialNotes,
           c.fk_Dispatcher,
           (SELECT GROUP_CONCAT(DISTINCT x.DispatchDisposition SEPARATOR '; ') FROM DispatchedOfficer o
              JOIN DispatchDisposition x ON x.pk_DispatchDisposition = o.fk_DispatchDisposition
             WHERE o.fk_DispatchCall = c.pk_DispatchCall) AS Disposition,
           s.DispatchCallSource AS CallSource, g.`Group`,
           c.pk_DispatchCall AS Call_Key, c.fk_Report,
           CONCAT_WS(' ', c.ReportingFirstName, c.ReportingMiddleName, c.ReportingLastName) AS ReportingPerson,
           c.ReportingPhone AS ReportingPersonPhone, c.SpecificLocation AS ReportingPersonLocation
        FROM DispatchCall c
        JOIN `Group` g ON g.pk_Group = c.fk_Group
        LEFT JOIN DispatcherGroup dg ON dg.pk_DispatcherGroup = c.fk_Group
        LEFT JOIN `User` d ON d.pk_User = c.fk_Dispatcher
        LEFT JOIN DispatchCallSource s ON s.pk_DispatchCallSource = c.fk_CallSource
        LEFT JOIN SecurityCallType ti ON ti.pk_SecurityCallType = c.fk_InitialCallType
        LEFT JOIN SecurityCallType tf ON tf.pk_SecurityCallType = c.fk_FinalCallType
        LEFT JOIN SecurityCallPriority p ON p.pk_SecurityCallPriority = c.Priority
        WHERE FIND_IN_SET(c.fk_Group, GroupList) AND c.IsDeleted = 0
          AND (StartDate IS NULL OR c.CallDateTime >= StartDate) AND (EndDate IS NULL OR c.CallDateTime <= EndDate)
          AND (NOT COALESCE(CompletedOnly, 0) OR c.IsCompleted = 1)
          AND (COALESCE(DispatchNumber, '') = '' OR c.DispatchNumber = DispatchNumber)
          AND (PriorityFrom IS NULL OR c.Priority >= PriorityFrom)
          AND (COALESCE(PriorityTo, 0) = 0 OR c.Priority <= PriorityTo)
          AND (OfficerID IS NULL OR EXISTS (SELECT 1 FROM DispatchedOfficer o WHERE o.fk_DispatchCall = c.pk_DispatchCall AND o.fk_User = OfficerID))
          AND (DispatcherID IS NULL OR c.fk_Dispatcher = DispatcherID)
          AND (CallSource IS NULL OR c.fk_CallSource = CallSource)
          AND (COALESCE(CallTypes, '') = ''
               OR (COALESCE(SearchBothIncidents, 0) AND (FIND_IN_SET(c.fk_InitialCallType, CallTypes) OR FIND_IN_SET(c.fk_FinalCallType, CallTypes)))
               OR (NOT COALESCE(SearchBothIncidents, 0) AND FIND_IN_SET(COALESCE(c.fk_FinalCallType, c.fk_InitialCallType), CallTypes)))
          AND (COALESCE(LocationIDs, '') = '' OR EXISTS (SELECT 1 FROM h_Location l
               WHERE FIND_IN_SET(l.pk_Location, LocationIDs) AND c.Location IN (l.Location, l.FullString)))
          AND (COALESCE(ShowIssuedInError, 0) OR tf.SecurityCallType IS NULL OR tf.SecurityCallType <> COALESCE(dg.IssuedInError, 'Issued In Error'))
          AND (IF(COALESCE(IncludeQuickCalls, 0), NOT COALESCE(OnlyQuickCalls, 0) OR c.IsQuickCall = 1, c.IsQuickCall = 0))
        ORDER BY c.CallDateTime DESC;
END$$

-- Saved searches (frmSavedSearches): a group's (0: every group's), the one to load, the one to delete.
DROP PROCEDURE IF EXISTS Dispatch_V2_ReportCriteriaList$$
CREATE PROCEDURE Dispatch_V2_ReportCriteriaList(IN fk_Group INT)
BEGIN
    SELECT r.pk_DispatchReportCriteria, r.`Name`, r.Note, r.UserName AS `User`, r.fk_Group
        FROM DispatchReportCriteria r
        WHERE COALESCE(fk_Group, 0) = 0 OR r.fk_Group = fk_Group OR COALESCE(r.fk_Group, 0) = 0
        ORDER BY r.`Name`;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_ReportCriteriaGet$$
CREATE PROCEDURE Dispatch_V2_ReportCriteriaGet(IN pk_DispatchReportCriteria INT)
BEGIN
    SELECT r.* FROM DispatchReportCriteria r WHERE r.pk_DispatchReportCriteria = pk_DispatchReportCriteria;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_ReportCriteriaDelete$$
CREATE PROCEDURE Dispatch_V2_ReportCriteriaDelete(IN pk_DispatchReportCriteria INT)
BEGIN
    DELETE FROM DispatchReportCriteria WHERE DispatchReportCriteria.pk_DispatchReportCriteria = pk_DispatchReportCriteria;
END$$

-- The location report (frmLocationReportWindow): the active locations with their place in the tree.
DROP PROCEDURE IF EXISTS Dispatch_V2_LocationReport$$
CREATE PROCEDURE Dispatch_V2_LocationReport()
BEGIN
    SELECT l.pk_Location, l.Location, l.FullString, l.Abbreviation, l.ParentID
        FROM h_Location l WHERE l.IsInactive = 0 ORDER BY l.FullString;
END$$

-- Scheduled events (clsScheduledEvent, ctlScheduledEvents): the list the alert timer checks (key as
-- pk_Schedule), one event, save, update, delete, and moving a recurring event to its next time.
DROP PROCEDURE IF EXISTS Dispatch_V2_Scheduling_GetList$$
CREATE PROCEDURE Dispatch_V2_Scheduling_GetList()
BEGIN
    SELECT e.pk_DispatchScheduledEvent AS pk_Schedule, e.fk_Group, g.`Group`, e.CallDateTime, e.PreAlert, e.Recurring,
           e.RecurType, t.SecurityCallType AS CallType, l.Location, e.SpecificLocation, e.Note
        FROM DispatchScheduledEvent e
        LEFT JOIN `Group` g ON g.pk_Group = e.fk_Group
        LEFT JOIN SecurityCallType t ON t.pk_SecurityCallType = e.fk_CallType
        LEFT JOIN h_Location l ON l.pk_Location = e.fk_Location
        WHERE e.IsActive = 1 ORDER BY e.CallDateTime;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_Scheduling_GetEvent$$
CREATE PROCEDURE Dispatch_V2_Scheduling_GetEvent(IN ID INT)
BEGIN
    SELECT e.pk_DispatchScheduledEvent AS pk_Schedule, e.CallDateTime, COALESCE(e.fk_CallSource, 0) AS CallSource,
           COALESCE(e.fk_CallType, 0) AS CallType, COALESCE(e.Priority, 0) AS Priority, COALESCE(e.fk_Location, 0) AS Location,
           COALESCE(e.SpecificLocation, '') AS SpecificLocation, e.fk_Group AS ActiveGroup, COALESCE(e.Note, '') AS Notes,
           e.Recurring, COALESCE(e.RecurType, -1) AS RecurType, e.PreAlert, e.DateCreated
        FROM DispatchScheduledEvent e WHERE e.pk_DispatchScheduledEvent = ID;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_Scheduling_SaveEvent$$
CREATE PROCEDURE Dispatch_V2_Scheduling_SaveEvent(IN Recurring BOOLEAN, IN RecurType INT, IN IsActive BOOLEAN, IN Alert INT,
    IN CallDateTime DATETIME, IN CallSource INT, IN CallType INT, IN Priority INT, IN Location INT,
    IN SpecificLocation VARCHAR(250), IN ActiveGroup INT, IN Notes VARCHAR(4000), IN Today DATETIME)
BEGIN
    INSERT INTO DispatchScheduledEvent (fk_Group, CallDateTime, PreAlert, Recurring, RecurType, fk_CallSource, fk_CallType,
        Priority, fk_Location, SpecificLocation, Note, IsActive, DateCreated)
    VALUES (ActiveGroup, CallDateTime, Alert, Recurring, RecurType, NULLIF(CallSource, 0), NULLIF(CallType, 0),
        NULLIF(Priority, 0), NULLIF(Location, 0), SpecificLocation, Notes, COALESCE(IsActive, 1), Today);
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_Scheduling_UpdateEvent$$
CREATE PROCEDURE Dispatch_V2_Scheduling_UpdateEvent(IN Recurring BOOLEAN, IN RecurType INT, IN IsActive BOOLEAN, IN Alert INT,
    IN CallDateTime DATETIME, IN CallSource INT, IN CallType INT, IN Priority INT, IN Location INT,
    IN SpecificLocation VARCHAR(250), IN ActiveGroup INT, IN Notes VARCHAR(4000), IN ID INT)
BEGIN
    UPDATE DispatchScheduledEvent e SET e.fk_Group = ActiveGroup, e.CallDateTime = CallDateTime, e.PreAlert = Alert,
        e.Recurring = Recurring, e.RecurType = RecurType, e.fk_CallSource = NULLIF(CallSource, 0),
        e.fk_CallType = NULLIF(CallType, 0), e.Priority = NULLIF(Priority, 0), e.fk_Location = NULLIF(Location, 0),
        e.SpecificLocation = SpecificLocation, e.Note = Notes, e.IsActive = COALESCE(IsActive, 1)
        WHERE e.pk_DispatchScheduledEvent = ID;
END$$

-- Deleting clears the active flag: Check_For_Event deletes a due event before it reads it again
-- (Open_Event) to raise its call.
DROP PROCEDURE IF EXISTS Dispatch_V2_Scheduling_DeleteEvent$$
CREATE PROCEDURE Dispatch_V2_Scheduling_DeleteEvent(IN ID INT)
BEGIN
    UPDATE DispatchScheduledEvent e SET e.IsActive = 0 WHERE e.pk_DispatchScheduledEvent = ID;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_Scheduling_ResetEvent$$
CREATE PROCEDURE Dispatch_V2_Scheduling_ResetEvent(IN ID INT, IN `Date` DATETIME)
BEGIN
    UPDATE DispatchScheduledEvent e SET e.CallDateTime = `Date` WHERE e.pk_DispatchScheduledEvent = ID;
END$$

-- The pending call a due scheduled event raises, made as Dispatch_V2_SecurityCall_Save makes a call.
DROP PROCEDURE IF EXISTS Dispatch_V2_SecurityCall_Insert_From_Scheduled_Event$$
CREATE PROCEDURE Dispatch_V2_SecurityCall_Insert_From_Scheduled_Event(IN fk_User INT, IN fk_DispatcherGroup INT,
    IN CallTime DATETIME, IN Priority INT, IN CallType INT, IN Location INT, IN CallSource INT,
    IN Note VARCHAR(4000), IN SpecificLocation VARCHAR(250))
BEGIN
    DECLARE v_location VARCHAR(255);
    SELECT l.Location INTO v_location FROM h_Location l WHERE l.pk_Location = Location;
    CALL Dispatch_V2_SecurityCall_Save(0, fk_DispatcherGroup, fk_User, CallTime, NULLIF(CallSource, 0), NULLIF(Priority, 0),
        NULLIF(CallType, 0), NULL, v_location, SpecificLocation, NULL, NULL, NULL, NULL, Note, NULL);
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_Get_CallType_From_ID$$
CREATE PROCEDURE Dispatch_V2_Get_CallType_From_ID(IN ID INT)
BEGIN
    SELECT COALESCE((SELECT t.SecurityCallType FROM SecurityCallType t WHERE t.pk_SecurityCallType = ID), '') AS SecurityCallType;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_Get_Location_From_ID$$
CREATE PROCEDURE Dispatch_V2_Get_Location_From_ID(IN ID INT)
BEGIN
    SELECT COALESCE((SELECT l.Location FROM h_Location l WHERE l.pk_Location = ID), '') AS Location;
END$$

-- The miscellaneous call log (frmMiscCallLogReportWindow): the quick (status) calls of the groups in
-- the period, with the caller, the event (call type) and the note.
DROP PROCEDURE IF EXISTS Dispatch_V2_MiscCallLog$$
CREATE PROCEDURE Dispatch_V2_MiscCallLog(IN GroupList VARCHAR(1000), IN FromDate DATETIME, IN ToDate DATETIME)
BEGIN
    SELECT CONCAT_WS(' ', c.ReportingFirstName, c.ReportingLastName) AS Caller, c.CallDateTime AS CallTime,
           CONCAT_WS(' - ', c.Location, c.SpecificLocation) AS Location, t.SecurityCallType AS `Event`, c.Notes AS Note
        FROM DispatchCall c
        LEFT JOIN SecurityCallType t ON t.pk_SecurityCallType = COALESCE(c.fk_FinalCallType, c.fk_InitialCallType)
        WHERE FIND_IN_SET(c.fk_Group, GroupList) AND c.IsDeleted = 0 AND c.IsQuickCall = 1
          AND c.CallDateTime >= FromDate AND c.CallDateTime <= ToDate
        ORDER BY c.CallDateTime;
END$$

-- Making a report from a call (frmCreateReport): the report types the group writes (its report
-- modules, by name), every report type, a call type's required report type, and the next reference
-- number, counted in ReportReferenceCounter (db/003-offline.sql) as the site's ReportReferenceNumberNew
-- counts it: {0} the date, {1} the number, e.g. 2026-00042.
DROP PROCEDURE IF EXISTS Dispatch_V2_GroupReportsGet$$
CREATE PROCEDURE Dispatch_V2_GroupReportsGet(IN fk_Group INT)
BEGIN
    SELECT rt.pk_ReportType AS fk_Report, rt.ReportType
        FROM ReportType rt
        JOIN Module m ON m.Module = rt.ReportType
        JOIN GroupModule gm ON gm.fk_Module = m.pk_Module
        WHERE gm.fk_Group = fk_Group;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_ReportTypeList$$
CREATE PROCEDURE Dispatch_V2_ReportTypeList()
BEGIN
    SELECT rt.pk_ReportType, rt.ReportType AS ReportName FROM ReportType rt ORDER BY rt.ReportType;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_SecurityCallTypeGetSimple$$
CREATE PROCEDURE Dispatch_V2_SecurityCallTypeGetSimple(IN pk_SecurityCallType INT)
BEGIN
    SELECT t.pk_SecurityCallType, t.SecurityCallType, t.Abbreviation, t.fk_RequiredReportType
        FROM SecurityCallType t WHERE t.pk_SecurityCallType = pk_SecurityCallType;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_NewReportReferenceNumberGet$$
CREATE PROCEDURE Dispatch_V2_NewReportReferenceNumberGet(IN fk_group INT, IN fk_ReportTypeID INT)
BEGIN
    DECLARE y INT DEFAULT YEAR(NOW());
    INSERT INTO ReportReferenceCounter (fk_Group, ReferenceYear, LastNumber) VALUES (fk_group, y, 1)
        ON DUPLICATE KEY UPDATE LastNumber = LastNumber + 1;
    SELECT c.LastNumber AS NextNumberInSequence, '{0:yyyy}-{1:D5}' AS NumberFormat, '' AS PrefixText,
           AsBit(1) AS IsAutomaticNumbering
        FROM ReportReferenceCounter c WHERE c.fk_Group = fk_group AND c.ReferenceYear = y;
END$$

-- The officers a text can go to (frmTexting): the group's members with a mobile address
-- (DispatchMobileUser, db/002-calls.sql), shown by badge and name, sent to MobileNumber@Gateway.
DROP PROCEDURE IF EXISTS Dispatch_Mobile_DispatchedOfficer_GetAll$$
CREATE PROCEDURE Dispatch_Mobile_DispatchedOfficer_GetAll(IN Group_Id INT)
BEGIN
    SELECT m.fk_User, CONCAT(u.`User`, ' - ', CONCAT_WS(', ', p.LastName, p.FirstName)) AS Texting_Display,
           CONCAT(m.MobileNumber, '@', m.Gateway) AS Texting_Address
        FROM DispatchMobileUser m
        JOIN `User` u ON u.pk_User = m.fk_User
        JOIN GroupMember gm ON gm.fk_Member = u.pk_User AND gm.IsGroup = 0
        LEFT JOIN Person p ON p.pk_Person = u.fk_Person
        WHERE gm.fk_Group = Group_Id AND m.MobileNumber IS NOT NULL AND m.Gateway IS NOT NULL
        ORDER BY u.`User`;
END$$

-- Quick keys: the actions a key can run (KeyboardShortcutActionCollection), and one key's action
-- written into the group's F1..F12 (KeyboardShortcut: keys 100 to 111 are F1 to F12).
DROP PROCEDURE IF EXISTS Dispatch_DispatchShortcutActionList$$
CREATE PROCEDURE Dispatch_DispatchShortcutActionList()
BEGIN
    SELECT a.pk_DispatchShortcutAction, a.DispatchShortcutAction, a.Description FROM DispatchShortcutAction a
        ORDER BY a.pk_DispatchShortcutAction;
END$$

DROP PROCEDURE IF EXISTS Dispatch_DispatcherGroupShortcutUpdate$$
CREATE PROCEDURE Dispatch_DispatcherGroupShortcutUpdate(IN fk_User INT, IN fk_DispatcherGroup INT, IN fk_DispatchShortcut INT,
    IN fk_DispatchShortcutAction INT)
BEGIN
    SET @s = CONCAT('UPDATE DispatcherGroup SET F', fk_DispatchShortcut - 99, ' = ? WHERE pk_DispatcherGroup = ?');
    SET @a = COALESCE(fk_DispatchShortcutAction, 0), @g = fk_DispatcherGroup;
    IF fk_DispatchShortcut BETWEEN 100 AND 111 THEN
        PREPARE st FROM @s; EXECUTE st USING @a, @g; DEALLOCATE PREPARE st;
    END IF;
END$$

-- The ODBC tab of the group settings (ctlODBCContact): whether contacts are looked up in the ODBC
-- source of OdbcQueryType 100 (db/001-admin.sql), "TRUE" or "FALSE", and the source's table, kept as
-- SystemData settings; no row until the dispatcher first sets it.
DROP PROCEDURE IF EXISTS Dispatch_V2_ODBC$$
CREATE PROCEDURE Dispatch_V2_ODBC()
BEGIN
    SELECT s.Data FROM SystemData s WHERE s.DataType = 'DispatchContactOdbc';
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_ODBC_Update$$
CREATE PROCEDURE Dispatch_V2_ODBC_Update(IN Val VARCHAR(10))
BEGIN
    INSERT INTO SystemData (DataType, Data) VALUES ('DispatchContactOdbc', Val) ON DUPLICATE KEY UPDATE Data = Val;
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_ODBC_SourceInfo$$
CREATE PROCEDURE Dispatch_V2_ODBC_SourceInfo()
BEGIN
    SELECT 'Default' AS DataSource, s.Data AS SourceTable FROM SystemData s WHERE s.DataType = 'DispatchContactOdbcTable';
END$$

DROP PROCEDURE IF EXISTS Dispatch_V2_ODBC_SaveSourceInfo$$
CREATE PROCEDURE Dispatch_V2_ODBC_SaveSourceInfo(IN SourceTable VARCHAR(50))
BEGIN
    INSERT INTO SystemData (DataType, Data) VALUES ('DispatchContactOdbcTable', SourceTable)
        ON DUPLICATE KEY UPDATE Data = SourceTable;
END$$

DELIMITER ;

-- First data: Campus Security writes case and activity reports.
INSERT INTO GroupModule (fk_Group, fk_Module)
    SELECT 200, m.pk_Module FROM Module m
    WHERE m.Module IN ('Case Report', 'Activity Report')
      AND NOT EXISTS (SELECT 1 FROM GroupModule gm WHERE gm.fk_Group = 200 AND gm.fk_Module = m.pk_Module);
