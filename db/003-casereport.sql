-- 003_JalveZo: the case report (CaseReportMain, CaseReport, DispatchCallReportMain, ReportContactPrint,
-- RunReport and its print UberReport, the review popups). The report rows and the case report tables
-- are db/003-offline.sql's; Vehicle and ReportAgency db/002-dispatch.sql's; DigitalMedia, Reviewer and
-- SubReportType db/001-admin.sql's; Entity db/002-dispatch.sql's and EntityAddress db/003-entities.sql's.
-- Re-runnable: tables IF NOT EXISTS, procedures dropped first.

-- The root of the group's violation tree (GroupInformationGet's column 7, MasterPageReport.HasGroupViolation).
ALTER TABLE `Group` ADD COLUMN IF NOT EXISTS fk_ParentViolation INT NULL;

-- The reports a report is a supplement to (SupplementToReports, the master's "Supplement to" link).
CREATE TABLE IF NOT EXISTS ReportSupplement (
  fk_Report CHAR(36) NOT NULL,
  fk_SupplementTo CHAR(36) NOT NULL,
  PRIMARY KEY (fk_Report, fk_SupplementTo)
);

-- The case report's drop-down lists (DropDownListGet), named after the key each one stores: the alarm
-- section's fk_AlarmType and fk_KeyholderIdType, the fire section's fk_StructureType, fk_AlarmNature,
-- fk_AlarmMethod and fk_FireExtType, the injury section's fk_SurfaceType, fk_Lighting and fk_Weather
-- (EntitySingle's weather and lighting conditions too), the report's UCR codes, ReportHateCrime's
-- fk_HateCrimeType and IncidentCost's fk_IncidentCostItem. The yes/no questions read YesNo
-- (db/003-entity-single.sql).
CREATE TABLE IF NOT EXISTS AlarmType (pk_AlarmType INT AUTO_INCREMENT PRIMARY KEY, AlarmType VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO AlarmType (pk_AlarmType, AlarmType) VALUES (1, 'Burglary'), (2, 'Fire'), (3, 'Panic'), (4, 'Medical');
CREATE TABLE IF NOT EXISTS KeyholderIdType (pk_KeyholderIdType INT AUTO_INCREMENT PRIMARY KEY, KeyholderIdType VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO KeyholderIdType (pk_KeyholderIdType, KeyholderIdType) VALUES (1, 'Driver License'), (2, 'Employee ID'), (3, 'Student ID'), (4, 'Passport');
CREATE TABLE IF NOT EXISTS StructureType (pk_StructureType INT AUTO_INCREMENT PRIMARY KEY, StructureType VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO StructureType (pk_StructureType, StructureType) VALUES (1, 'Residence Hall'), (2, 'Academic Building'), (3, 'Office'), (4, 'Vehicle'), (5, 'Outdoor');
CREATE TABLE IF NOT EXISTS AlarmNature (pk_AlarmNature INT AUTO_INCREMENT PRIMARY KEY, AlarmNature VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO AlarmNature (pk_AlarmNature, AlarmNature) VALUES (1, 'Actual Fire'), (2, 'Smoke'), (3, 'False Alarm'), (4, 'Malfunction');
CREATE TABLE IF NOT EXISTS AlarmMethod (pk_AlarmMethod INT AUTO_INCREMENT PRIMARY KEY, AlarmMethod VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO AlarmMethod (pk_AlarmMethod, AlarmMethod) VALUES (1, 'Pull Station'), (2, 'Smoke Detector'), (3, 'Sprinkler'), (4, 'Telephone');
CREATE TABLE IF NOT EXISTS FireExtType (pk_FireExtType INT AUTO_INCREMENT PRIMARY KEY, FireExtType VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO FireExtType (pk_FireExtType, FireExtType) VALUES (1, 'Water'), (2, 'Dry Chemical'), (3, 'CO2'), (4, 'Foam');
CREATE TABLE IF NOT EXISTS SurfaceType (pk_SurfaceType INT AUTO_INCREMENT PRIMARY KEY, SurfaceType VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO SurfaceType (pk_SurfaceType, SurfaceType) VALUES (1, 'Concrete'), (2, 'Asphalt'), (3, 'Tile'), (4, 'Carpet'), (5, 'Grass');
CREATE TABLE IF NOT EXISTS Lighting (pk_Lighting INT AUTO_INCREMENT PRIMARY KEY, Lighting VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Lighting (pk_Lighting, Lighting) VALUES (1, 'Daylight'), (2, 'Dusk'), (3, 'Dark - Lighted'), (4, 'Dark - Unlighted');
CREATE TABLE IF NOT EXISTS Weather (pk_Weather INT AUTO_INCREMENT PRIMARY KEY, Weather VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Weather (pk_Weather, Weather) VALUES (1, 'Clear'), (2, 'Cloudy'), (3, 'Rain'), (4, 'Snow'), (5, 'Fog');
CREATE TABLE IF NOT EXISTS UcrIncidentCode (pk_UcrIncidentCode INT AUTO_INCREMENT PRIMARY KEY, UcrIncidentCode VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO UcrIncidentCode (pk_UcrIncidentCode, UcrIncidentCode) VALUES (1, 'Homicide'), (2, 'Robbery'), (3, 'Assault'), (4, 'Burglary'), (5, 'Larceny'), (6, 'Motor Vehicle Theft'), (7, 'Arson');
CREATE TABLE IF NOT EXISTS UcrDispositionCode (pk_UcrDispositionCode INT AUTO_INCREMENT PRIMARY KEY, UcrDispositionCode VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO UcrDispositionCode (pk_UcrDispositionCode, UcrDispositionCode) VALUES (1, 'Open'), (2, 'Cleared by Arrest'), (3, 'Exceptionally Cleared'), (4, 'Unfounded');
CREATE TABLE IF NOT EXISTS UcrExceptionalClearCode (pk_UcrExceptionalClearCode INT AUTO_INCREMENT PRIMARY KEY, UcrExceptionalClearCode VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO UcrExceptionalClearCode (pk_UcrExceptionalClearCode, UcrExceptionalClearCode) VALUES (1, 'Death of Offender'), (2, 'Prosecution Declined'), (3, 'Extradition Denied'), (4, 'Victim Refused to Cooperate');
CREATE TABLE IF NOT EXISTS HateCrimeType (pk_HateCrimeType INT AUTO_INCREMENT PRIMARY KEY, HateCrimeType VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO HateCrimeType (pk_HateCrimeType, HateCrimeType) VALUES (1, 'Race'), (2, 'Religion'), (3, 'Sexual Orientation'), (4, 'Gender'), (5, 'Disability'), (6, 'Ethnicity');
CREATE TABLE IF NOT EXISTS IncidentCostItem (pk_IncidentCostItem INT AUTO_INCREMENT PRIMARY KEY, IncidentCostItem VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO IncidentCostItem (pk_IncidentCostItem, IncidentCostItem) VALUES (1, 'Labor'), (2, 'Materials'), (3, 'Equipment'), (4, 'Other');

DELIMITER $$

-- The print of a report (ZenmerelReportData, for UberReport): its result sets in this order: the
-- report row, its sections, the rows of its type's main section (for a case report with its alarm, damage,
-- fire, injury and theft sections where they are ticked; a WPV report's and an emergency response's
-- row under the names WPVReport_Activity reads), vehicles, external agencies,
-- narratives (with those of the supplements listed in SupplementIDs, comma separated), digital
-- media, contacts, property, the WPV actions (one per person the report names), the emergency
-- notifications, the incident types, costs, hate crime types and injured persons, and at position
-- 15 (where WPVReport_Activity looks for them) the reviewers of its group at its review level.
DROP PROCEDURE IF EXISTS UberReportGet$$
CREATE PROCEDURE UberReportGet(IN fk_User INT, IN pk_Report CHAR(36), IN SupplementIDs VARCHAR(4000))
BEGIN
    DECLARE t INT;
    SELECT r.fk_ReportType INTO t FROM Report r WHERE r.pk_Report = pk_Report;
    SELECT r.fk_ReportType, rt.ReportType, r.ReferenceNumber, g.`Group` AS GroupName, r.fk_ReportStatus AS ReportStatus,
           r.RecordDate, u.`User` AS Recorder
      FROM Report r
      LEFT JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType
      LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
      LEFT JOIN CaseReport c ON c.fk_Report = r.pk_Report
      LEFT JOIN `User` u ON u.pk_User = IFNULL(c.Recorder, r.fk_User)
     WHERE r.pk_Report = pk_Report;
    CALL SubReportTypeList(pk_Report, fk_User);
    IF t = 104 THEN
        SELECT a.ActivityTime, a.StreetNumber, a.Street, a.Apartment, a.ReferenceNumber, a.fk_ActivityType, a.fk_Disposition
          FROM ActivityReport a WHERE a.fk_Report = pk_Report;
    ELSEIF t = 159 THEN
        SELECT r.ReferenceNumber AS `WPVReport#`, r.ReferenceNumber AS TrackingNumber, w.DateOccured AS `Date`,
               h.FullString AS Location, w.EventType, w.Disposition, w.Synopsis AS DescribetheEvent,
               (SELECT COUNT(*) FROM Entity e WHERE e.fk_Report = w.fk_Report AND e.fk_ContactType = 2) AS `Witness#`,
               (SELECT GROUP_CONCAT(CONCAT_WS(' ', e.FirstName, e.LastName) SEPARATOR ', ') FROM Entity e
                 WHERE e.fk_Report = w.fk_Report AND e.fk_ContactType = 2) AS Witness
          FROM WPVReport w JOIN Report r ON r.pk_Report = w.fk_Report
          LEFT JOIN h_Location h ON h.pk_Location = w.fk_Location
         WHERE w.fk_Report = pk_Report;
    ELSEIF t = 160 THEN
        SELECT r.ReferenceNumber AS TrackingNumber, l.ResponseLevel, e.EmergencySynopsis, e.Notes
          FROM EmergencyResponse e JOIN Report r ON r.pk_Report = e.fk_Report
          LEFT JOIN ResponseLevel l ON l.pk_ResponseLevel = e.fk_ResponseLevel
         WHERE e.fk_Report = pk_Report;
    ELSE
        -- The main section prints each field of the case report and of its ticked sections.
        SELECT c.DateReported, c.OccurredAfter, c.OccurredBefore, c.StreetNumber, c.Street, c.Apartment,
               c.IsConfidential, c.IsJuvenileRelated, c.IsDomesticViolence, c.IsHateCrime, c.Synopsis,
               dp.Disposition, c.Reference AS RelatedNumber, c.Prefix,
               a.AlarmLocation, a.AlarmTrigger, a.KeyholderArrivalTime, a.KeyholderLeftTime, a.OfficerArrivalTime, a.KeyholderId,
               a.FalseAlarm, d.DamageLocation, d.DamagedItems, d.EstDamageAmount AS DamageAmount, d.SourceOfDamage,
               d.WasDamageOnPurpose, f.IgnitionLocation, f.IgnitionSource, f.TimeFireDeptArrived, f.TimeFireControlled,
               f.TimeAllClear, f.EstDamageAmount AS FireDamageAmount, f.WasFireOutOnArrival, f.DamagedPropertyDesc,
               f.IsArsonSuspected, f.AlarmPoint, f.WasFireDeptNotified, f.WasSecurityDeptNotified, f.WasMaintenanceNotified,
               f.WasAnyoneInjured, f.DamagedItems AS FireDamagedItems, f.ItemRepairRequestNeeded, f.ItemRepairSubmitDate,
               f.SmokeSource, f.FireExtinguishedBy, f.WasFireExtUsed, f.WasFireExtCorrectType, f.WasFireExtReplaced,
               f.FireExtLocation, f.WasFirePreventable, f.HowWasFirePreventable, f.IsOnCampus, f.RequiresTreatment,
               f.WereDeathsRelatedToFire, f.NoOfDeaths,
               j.SurfaceCondition, j.ForeignMaterial, j.Temperature, j.ContributingFactors, j.WasWellLit, j.WasOffenderInvolved,
               j.SurfaceDamage, j.LocationOfInjury, j.WellLitExplanation, j.FirstAidGiven, j.SceneNotExaminedExplain,
               j.OfficerDispatchedDate, j.OfficerArrivedDate, j.OtherOfficers,
               t.TimeSubjectEnteredOffice, t.TimeSubjectLeftOffice, t.MoneyOnPerson, t.PoliceCaseNumber, t.StolenItemDescription,
               t.StolenItemValue, t.LocationOfConcealment, t.TimeOfConcealment, t.LocationOfApprehension, t.TimeOfApprehension,
               t.LocationFirstObserved, t.TimeFirstObserved, t.IsRetailTheft
          FROM CaseReport c
          LEFT JOIN Disposition dp ON dp.pk_Disposition = c.fk_Disposition
          LEFT JOIN AlarmInfoReport a ON c.IsAlarmRelated AND a.fk_Report = c.fk_Report
          LEFT JOIN DamageInfoReport d ON c.IsDamageRelated AND d.fk_Report = c.fk_Report
          LEFT JOIN FireInfoReport f ON c.IsFireRelated AND f.fk_Report = c.fk_Report
          LEFT JOIN InjuryInfoReport j ON c.IsInjuryRelated AND j.fk_Report = c.fk_Report
          LEFT JOIN TheftInfoReport t ON c.IsTheftRelated AND t.fk_Report = c.fk_Report
         WHERE c.fk_Report = pk_Report;
    END IF;
    SELECT v.Plate, v.PlateState, v.VIN, v.VehicleYear, v.Model, v.Note FROM Vehicle v WHERE v.fk_Report = pk_Report ORDER BY v.pk_Vehicle;
    SELECT a.ContactName, a.CaseNumber, a.ContactTime, a.SpecificInfo, a.Note FROM ReportAgency a WHERE a.fk_Report = pk_Report ORDER BY a.pk_ReportAgency;
    SELECT n.Narrative, n.RecordDate FROM ReportNarrative n
     WHERE n.fk_Report = pk_Report OR FIND_IN_SET(n.fk_Report, IFNULL(SupplementIDs, '')) > 0
     ORDER BY n.RecordDate;
    SELECT d.Title, d.Extension, d.Detail FROM DigitalMedia d WHERE d.ParentID = pk_Report AND d.IsDeleted = 0 ORDER BY d.RecordDate;
    SELECT TRIM(CONCAT_WS(' ', e.FirstName, e.MiddleName, e.LastName, e.BusinessName)) AS Name, c.ContactType,
           e.DateOfBirth, e.SSNumber, e.StreetNumber, e.Street, e.Apartment, e.City, e.State, e.Zip,
           (e.DateOfBirth IS NOT NULL AND TIMESTAMPDIFF(YEAR, e.DateOfBirth, NOW()) < 18) AS IsJuvenile
      FROM Entity e LEFT JOIN ContactType c ON c.pk_ContactType = e.fk_ContactType
     WHERE e.fk_Report = pk_Report ORDER BY e.pk_Entity;
    SELECT p.Description, p.Brand, p.Model, p.SerialNumber, p.Size, p.Quantity, p.Value, p.Note
      FROM Property p WHERE p.fk_Report = pk_Report AND p.IsDeleted = 0 ORDER BY p.pk_Property;
    SELECT TRIM(CONCAT_WS(' ', e.FirstName, e.LastName, e.BusinessName)) AS ActionTakenFor, e.RecordDate AS `Date`,
           u.`User` AS ActionBy, c.ContactType AS NameTypelabel
      FROM Entity e JOIN Report r ON r.pk_Report = e.fk_Report
      LEFT JOIN `User` u ON u.pk_User = r.fk_User
      LEFT JOIN ContactType c ON c.pk_ContactType = e.fk_ContactType
     WHERE e.fk_Report = pk_Report AND t = 159 ORDER BY e.pk_Entity;
    SELECT y.EmergencyNotificationType, n.DepartmentName, h.FullString AS LocationSentTo, n.ContactName,
           n.NotifiedDate, n.RespondedDate, n.DepartedDate, n.ArrivedDate
      FROM EmergencyNotification n
      LEFT JOIN EmergencyNotificationType y ON y.pk_EmergencyNotificationType = n.fk_EmergencyNotificationType
      LEFT JOIN h_Location h ON h.pk_Location = n.fk_LocationSentTo
     WHERE n.fk_Report = pk_Report ORDER BY y.EmergencyNotificationType, n.pk_EmergencyNotification;
    SELECT i.fk_IncidentType, i.IsAttempted FROM ReportIncident i WHERE i.fk_Report = pk_Report;
    SELECT c.fk_IncidentCostItem, c.ItemCost FROM IncidentCost c WHERE c.fk_Report = pk_Report ORDER BY c.pk_IncidentCost;
    SELECT h.fk_HateCrimeType FROM ReportHateCrime h WHERE h.fk_Report = pk_Report;
    SELECT e.FirstName, e.LastName FROM Entity e WHERE e.fk_Report = pk_Report AND e.IsDeleted = 0 AND e.IsInjured = 1;
    SELECT u.`User` AS ReviewerName, v.RecordDate AS ReviewDate
      FROM ReviewReport v
      JOIN Report r ON r.pk_Report = v.fk_Report
      JOIN Reviewer w ON w.fk_Group = r.fk_Group AND w.ReviewLevel = v.ReviewLevel
      JOIN `User` u ON u.pk_User = w.fk_User
     WHERE v.fk_Report = pk_Report;
END$$

-- The case report's lists: the group's users (recorder) and supervisors (on duty), value then name.
DROP PROCEDURE IF EXISTS VisibleUsersListByGroup$$
CREATE PROCEDURE VisibleUsersListByGroup(IN fk_User INT, IN fk_Group INT)
BEGIN
    SELECT u.pk_User, TRIM(CONCAT(IFNULL(p.LastName, u.`User`), IF(p.FirstName IS NULL, '', CONCAT(', ', p.FirstName)))) AS Name
      FROM GroupMember m
      JOIN `User` u ON u.pk_User = m.fk_Member
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
     WHERE m.fk_Group = fk_Group AND m.IsGroup = 0 AND u.IsInactive = 0
     ORDER BY Name;
END$$

DROP PROCEDURE IF EXISTS GroupSupervisorList$$
CREATE PROCEDURE GroupSupervisorList(IN fk_User INT, IN fk_Group INT)
BEGIN
    SELECT DISTINCT u.pk_User, TRIM(CONCAT(IFNULL(p.LastName, u.`User`), IF(p.FirstName IS NULL, '', CONCAT(', ', p.FirstName)))) AS Name
      FROM GroupMember m
      JOIN GroupMemberRole r ON r.fk_GroupMember = m.pk_GroupMember AND r.fk_Role = 104
      JOIN `User` u ON u.pk_User = m.fk_Member
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
     WHERE m.fk_Group = fk_Group AND m.IsGroup = 0 AND u.IsInactive = 0
     ORDER BY Name;
END$$

-- A case report's incident types, costs, hate crime types, witnessing officers and injured persons.
DROP PROCEDURE IF EXISTS ReportIncidentList$$
CREATE PROCEDURE ReportIncidentList(IN fk_Report CHAR(36))
BEGIN
    SELECT i.fk_IncidentType, i.IsAttempted, t.FullString AS fullstring
      FROM ReportIncident i LEFT JOIN h_IncidentType t ON t.pk_IncidentType = i.fk_IncidentType WHERE i.fk_Report = fk_Report;
END$$

DROP PROCEDURE IF EXISTS ReportIncidentCostList$$
CREATE PROCEDURE ReportIncidentCostList(IN fk_Report CHAR(36))
BEGIN
    SELECT c.pk_IncidentCost, c.fk_IncidentCostItem, CAST(c.fk_IncidentCostItem AS CHAR) AS IncidentCostItem, c.ItemCost AS Cost
      FROM IncidentCost c WHERE c.fk_Report = fk_Report ORDER BY c.pk_IncidentCost;
END$$

DROP PROCEDURE IF EXISTS ReportHateCrimeList$$
CREATE PROCEDURE ReportHateCrimeList(IN fk_Report CHAR(36))
BEGIN
    SELECT h.fk_HateCrimeType, t.HateCrimeType
      FROM ReportHateCrime h LEFT JOIN HateCrimeType t ON t.pk_HateCrimeType = h.fk_HateCrimeType WHERE h.fk_Report = fk_Report;
END$$

DROP PROCEDURE IF EXISTS ReportTheftObserverList$$
CREATE PROCEDURE ReportTheftObserverList(IN fk_Report CHAR(36))
BEGIN
    SELECT o.fk_Officer, u.`User` FROM ReportTheftObserver o LEFT JOIN `User` u ON u.pk_User = o.fk_Officer WHERE o.fk_Report = fk_Report;
END$$

DROP PROCEDURE IF EXISTS ReportInjuredPersonsList$$
CREATE PROCEDURE ReportInjuredPersonsList(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    SELECT e.pk_Entity, e.FirstName, e.LastName
      FROM Entity e WHERE e.fk_Report = fk_Report AND e.IsDeleted = 0 AND e.IsInjured = 1;
END$$

-- The reports this report is a supplement to; SupplementToReports reads the date at position 2 and the
-- location at position 8, the rest by name (ReportType without spaces names its page, <ReportType>Main.aspx).
DROP PROCEDURE IF EXISTS ReportSupplementalToList$$
CREATE PROCEDURE ReportSupplementalToList(IN pk_Report CHAR(36))
BEGIN
    SELECT r.pk_Report, r.fk_ReportType, COALESCE(r.RecordDate, r.CreateDate) AS RecordDate, r.ReferenceNumber AS number,
           r.fk_Group, rt.ReportType AS Description, REPLACE(rt.ReportType, ' ', '') AS ReportType, rt.ReportType AS CustomLabel,
           IFNULL(h.FullString, '') AS Location
      FROM ReportSupplement s
      JOIN Report r ON r.pk_Report = s.fk_SupplementTo
      LEFT JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType
      LEFT JOIN CaseReport c ON c.fk_Report = r.pk_Report
      LEFT JOIN h_Location h ON h.pk_Location = c.fk_Location
     WHERE s.fk_Report = pk_Report
     ORDER BY RecordDate;
END$$

-- UnauthorizedReportAccess: name, group, type, reference number, status, by position.
DROP PROCEDURE IF EXISTS ReportSummary$$
CREATE PROCEDURE ReportSummary(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    SELECT u.`User` AS ReportName, g.`Group` AS GroupName, rt.ReportType, r.ReferenceNumber, CAST(r.fk_ReportStatus AS CHAR) AS Status
      FROM Report r
      LEFT JOIN `User` u ON u.pk_User = r.fk_User
      LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
      LEFT JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType
     WHERE r.pk_Report = fk_Report;
END$$

-- DispatchCallReportMain: by position the report id, the created date, the group, the location, the
-- tracking (dispatch) number, the status, the creator and the time the call was reported.
DROP PROCEDURE IF EXISTS DispatchCallReportGet$$
CREATE PROCEDURE DispatchCallReportGet(IN fk_User INT, IN pk_Report CHAR(36))
BEGIN
    SELECT c.fk_Report, IFNULL(r.CreateDate, c.RecordDate) AS CreateDate, c.fk_Group, NULL AS fk_Location,
           IFNULL(c.DispatchNumber, r.ReferenceNumber) AS TrackingNumber, IFNULL(r.fk_ReportStatus, 102) AS fk_ReportStatus,
           IFNULL(u.`User`, '') AS Recorder, c.CallDateTime
      FROM DispatchCall c
      LEFT JOIN Report r ON r.pk_Report = c.fk_Report
      LEFT JOIN `User` u ON u.pk_User = IFNULL(r.fk_User, c.fk_Dispatcher)
     WHERE c.fk_Report = pk_Report;
END$$

-- ReportContactPrint: the report's contacts with their first address.
DROP PROCEDURE IF EXISTS GetReportContacts$$
CREATE PROCEDURE GetReportContacts(IN reportId CHAR(36))
BEGIN
    SELECT e.pk_Entity, (SELECT MIN(a.pk_EntityAddress) FROM EntityAddress a WHERE a.fk_Entity = e.pk_Entity) AS pk_EntityAddress,
           e.FirstName, e.LastName, e.BusinessName
      FROM Entity e WHERE e.fk_Report = reportId ORDER BY e.pk_Entity;
END$$

DELIMITER ;
