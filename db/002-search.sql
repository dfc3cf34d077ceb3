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

-- The columns and lookups ExportCSV's statements read that db/002-dispatch.sql's tables lack: the
-- calling person under the export's names, an officer line's inactive flag, a vehicle's insurance,
-- a contact's description and an agency representative's title and badge.
ALTER TABLE DispatchCall ADD COLUMN IF NOT EXISTS FirstName VARCHAR(50) AS (ReportingFirstName) VIRTUAL,
    ADD COLUMN IF NOT EXISTS MiddleName VARCHAR(50) AS (ReportingMiddleName) VIRTUAL,
    ADD COLUMN IF NOT EXISTS LastName VARCHAR(50) AS (ReportingLastName) VIRTUAL,
    ADD COLUMN IF NOT EXISTS PhoneNumber VARCHAR(30) AS (ReportingPhone) VIRTUAL,
    ADD COLUMN IF NOT EXISTS CallerLocation VARCHAR(255) NULL;
ALTER TABLE DispatchedOfficer ADD COLUMN IF NOT EXISTS IsInactive BOOLEAN NOT NULL DEFAULT 0;
ALTER TABLE Vehicle ADD COLUMN IF NOT EXISTS InsuranceCompany VARCHAR(100) NULL,
    ADD COLUMN IF NOT EXISTS InsurancePolicyNumber VARCHAR(50) NULL,
    ADD COLUMN IF NOT EXISTS ExpiryDate DATETIME NULL;
ALTER TABLE Entity ADD COLUMN IF NOT EXISTS DriversLicenseNumber VARCHAR(30) NULL,
    ADD COLUMN IF NOT EXISTS DriversLicenseState VARCHAR(20) NULL,
    ADD COLUMN IF NOT EXISTS Height VARCHAR(10) NULL,
    ADD COLUMN IF NOT EXISTS Weight VARCHAR(10) NULL,
    ADD COLUMN IF NOT EXISTS fk_Gender INT NULL,
    ADD COLUMN IF NOT EXISTS fk_HairColor INT NULL,
    ADD COLUMN IF NOT EXISTS fk_Race INT NULL,
    ADD COLUMN IF NOT EXISTS fk_EyeColor INT NULL,
    ADD COLUMN IF NOT EXISTS Business VARCHAR(100) AS (BusinessName) VIRTUAL,
    ADD COLUMN IF NOT EXISTS Title VARCHAR(50) NULL,
    ADD COLUMN IF NOT EXISTS BadgeNumber VARCHAR(30) NULL,
    ADD COLUMN IF NOT EXISTS fk_Agency INT NULL;
CREATE TABLE IF NOT EXISTS _PlateType (pk_PlateType INT AUTO_INCREMENT PRIMARY KEY, PlateType VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _VehicleStyle (pk_VehicleStyle INT AUTO_INCREMENT PRIMARY KEY, VehicleStyle VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _VehicleMake (pk_VehicleMake INT AUTO_INCREMENT PRIMARY KEY, VehicleMake VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _VehicleColor (pk_VehicleColor INT AUTO_INCREMENT PRIMARY KEY, VehicleColor VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _ContactType (pk_ContactType INT AUTO_INCREMENT PRIMARY KEY, ContactType VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _Gender (pk_Gender INT AUTO_INCREMENT PRIMARY KEY, Gender VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _HairColor (pk_HairColor INT AUTO_INCREMENT PRIMARY KEY, HairColor VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _Race (pk_Race INT AUTO_INCREMENT PRIMARY KEY, Race VARCHAR(50) NOT NULL);
CREATE TABLE IF NOT EXISTS _EyeColor (pk_EyeColor INT AUTO_INCREMENT PRIMARY KEY, EyeColor VARCHAR(50) NOT NULL);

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
           c.fk_Report AS RptRef, c.CallDateTime AS RcvdTime, c.CallCompletionTime,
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

DELIMITER ;
