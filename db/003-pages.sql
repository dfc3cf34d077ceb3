-- 003_JalveZo: the procedures (and their tables) of the module pages that list, search and print:
-- trespass and citation lists, Clery review, visitors, master name and vehicle searches, scheduling
-- views, daily events, report notifications. Tables here are this file's own; [User], Person, `Group`,
-- GroupMember(Role), GroupModule, h_Location are db/00-core.sql's, Statute and HierarchicalTable
-- db/001-admin.sql's, Entity and Vehicle db/002-dispatch.sql's, Report, CaseReport, ReportIncident
-- and UserDailyEvent db/003-offline.sql's, ReportType db/005-controls.sql's. Re-runnable: tables IF NOT EXISTS, procedures dropped first.

-- Incident types (a hierarchical lookup like h_Location): case reports' incidents, report notifications.
CREATE TABLE IF NOT EXISTS h_IncidentType (
  pk_IncidentType INT AUTO_INCREMENT PRIMARY KEY,
  IncidentType VARCHAR(200) NOT NULL,
  Abbreviation VARCHAR(10) NULL,
  FullString VARCHAR(1000) NULL,
  ParentID INT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0,
  IsCleryReportable BOOLEAN NOT NULL DEFAULT 0,
  KEY ix_h_IncidentType_ParentID (ParentID)
);
INSERT IGNORE INTO HierarchicalTable (TableName) VALUES ('IncidentType');

-- A citation (report type 111): Report.ReferenceNumber is the citation number; CitationReportUpdate's columns.
CREATE TABLE IF NOT EXISTS CitationReport (
  fk_Report CHAR(36) PRIMARY KEY,
  ActivityTime DATETIME(3) NULL,
  fk_Location INT NULL,
  StreetNumber VARCHAR(20) NULL,
  fk_Direction INT NULL,
  Street VARCHAR(50) NULL,
  fk_StreetType INT NULL,
  Apartment VARCHAR(20) NULL,
  fk_Statute INT NULL,
  fk_Disposition INT NULL,
  DueDate DATETIME(3) NULL,
  IsWarning BOOLEAN NOT NULL DEFAULT 0,
  FineAmount DECIMAL(19,4) NULL,
  PermitNumber VARCHAR(50) NULL,
  fk_TrafficStop CHAR(36) NULL
);

-- The visits of a person registered online (FrequentVisitorDetails.aspx?PID=<pk_Person>).
CREATE TABLE IF NOT EXISTS OLRVisit (
  pk_OLRVisit INT AUTO_INCREMENT PRIMARY KEY,
  fk_Person INT NOT NULL,
  Address VARCHAR(100) NULL,
  City VARCHAR(50) NULL,
  State VARCHAR(20) NULL,
  ZipCode VARCHAR(20) NULL,
  fk_Location INT NULL,
  VisitDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  KEY ix_OLRVisit_Person (fk_Person)
);

DELIMITER //

-- ActiveTrespassPrintPrep's group list: the user's groups that have the Trespass module (108).
DROP PROCEDURE IF EXISTS UserTrespassGroupList //
CREATE PROCEDURE UserTrespassGroupList(IN fk_User INT)
BEGIN
  SELECT DISTINCT g.pk_Group, g.`Group`
    FROM GroupMember gm JOIN `Group` g ON g.pk_Group = gm.fk_Group AND g.IsInactive = 0
    JOIN GroupModule gmo ON gmo.fk_Group = g.pk_Group AND gmo.fk_Module = 108
   WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0
   ORDER BY g.`Group`;
END //

-- AssignCitationReport: the citations of the user's groups that no traffic stop holds yet.
DROP PROCEDURE IF EXISTS CitationReportGetAll //
CREATE PROCEDURE CitationReportGetAll(IN fk_User INT)
BEGIN
  SELECT r.pk_Report, r.ReferenceNumber AS CitationNumber, c.ActivityTime AS CitationDate,
         (SELECT CONCAT_WS(', ', NULLIF(e.LastName, ''), NULLIF(e.FirstName, '')) FROM Entity e
           WHERE e.fk_Report = r.pk_Report ORDER BY e.pk_Entity LIMIT 1) AS Name,
         s.Description AS Violation, c.FineAmount
    FROM Report r JOIN CitationReport c ON c.fk_Report = r.pk_Report
    LEFT JOIN Statute s ON s.pk_Statute = c.fk_Statute
   WHERE r.fk_ReportType = 111 AND r.fk_ReportStatus <> 111 AND c.fk_TrafficStop IS NULL
     AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)
   ORDER BY c.ActivityTime DESC;
END //

DROP PROCEDURE IF EXISTS AddCitationToTrafficStopCitation //
CREATE PROCEDURE AddCitationToTrafficStopCitation(IN fk_User INT, IN CitationReportId CHAR(36), IN TrafficStopId CHAR(36))
BEGIN
  UPDATE CitationReport c SET c.fk_TrafficStop = TrafficStopId WHERE c.fk_Report = CitationReportId;
END //

-- CleryReportsReviewList: completed case reports of the user's Clery (role 110) groups that no one has
-- marked reviewed yet (ReportClery.IsCleryReviewed); then their incident types (pk_Report, FullString).
DROP PROCEDURE IF EXISTS ReportsForCleryReviewList //
CREATE PROCEDURE ReportsForCleryReviewList(IN fk_User INT)
BEGIN
  CREATE TEMPORARY TABLE IF NOT EXISTS tmpCleryReview (pk_Report CHAR(36) PRIMARY KEY);
  DELETE FROM tmpCleryReview;
  INSERT INTO tmpCleryReview (pk_Report)
    SELECT r.pk_Report FROM Report r JOIN CaseReport c ON c.fk_Report = r.pk_Report
     WHERE r.fk_ReportType = 103 AND r.fk_ReportStatus = 110 AND c.IsDeleted = 0
       AND NOT EXISTS (SELECT 1 FROM ReportClery rc WHERE rc.fk_Report = r.pk_Report AND rc.IsCleryReviewed = 1)
       AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm JOIN GroupMemberRole gmr ON gmr.fk_GroupMember = gm.pk_GroupMember
                           WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0 AND gmr.fk_Role = 110);
  SELECT r.pk_Report, COALESCE(r.RecordDate, r.CreateDate) AS RecordDate, r.ReferenceNumber,
         CAST('' AS CHAR(1000)) AS Incidents, l.FullString AS Location,
         COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS OfficerName
    FROM tmpCleryReview t JOIN Report r ON r.pk_Report = t.pk_Report
    JOIN CaseReport c ON c.fk_Report = r.pk_Report
    LEFT JOIN h_Location l ON l.pk_Location = c.fk_Location
    LEFT JOIN `User` u ON u.pk_User = r.fk_User LEFT JOIN Person p ON p.pk_Person = u.fk_Person;
  SELECT ri.fk_Report AS pk_Report, i.FullString
    FROM tmpCleryReview t JOIN ReportIncident ri ON ri.fk_Report = t.pk_Report
    JOIN h_IncidentType i ON i.pk_IncidentType = ri.fk_IncidentType;
  DROP TEMPORARY TABLE tmpCleryReview;
END //

-- CleryReviewSearch's group list: the user's groups in which the user holds the Clery role (110).
DROP PROCEDURE IF EXISTS GetGroupsWithCleryAccessByUser //
CREATE PROCEDURE GetGroupsWithCleryAccessByUser(IN fk_User INT)
BEGIN
  SELECT DISTINCT g.pk_Group, g.`Group`
    FROM GroupMember gm JOIN GroupMemberRole gmr ON gmr.fk_GroupMember = gm.pk_GroupMember AND gmr.fk_Role = 110
    JOIN `Group` g ON g.pk_Group = gm.fk_Group AND g.IsInactive = 0
   WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0
   ORDER BY g.`Group`;
END //

-- FrequentVisitorDetails: a person's visits, newest first, with the person's name on every row.
DROP PROCEDURE IF EXISTS OLRVisitingDetailsGetByPersonId //
CREATE PROCEDURE OLRVisitingDetailsGetByPersonId(IN PersonId INT)
BEGIN
  SELECT CONCAT_WS(' ', p.FirstName, p.MiddleName, p.LastName) AS PersonName, v.Address, v.City, v.State, v.ZipCode,
         l.FullString AS Location, v.VisitDate
    FROM OLRVisit v JOIN Person p ON p.pk_Person = v.fk_Person
    LEFT JOIN h_Location l ON l.pk_Location = v.fk_Location
   WHERE v.fk_Person = PersonId
   ORDER BY v.VisitDate DESC;
END //

-- MasterNamePrint: the people (Entity rows) that match the given name and address parts; empty or
-- missing criteria match everything. The address shown is the person's first EntityAddress (MasterNameEdit's
-- addresses), else the Entity row's own. Age and its range are in years from DateOfBirth.
DROP PROCEDURE IF EXISTS EntityFind4 //
CREATE PROCEDURE EntityFind4(IN fk_User INT, IN FirstName VARCHAR(50), IN MiddleName VARCHAR(50), IN LastName VARCHAR(50),
                             IN Age INT, IN ageRange INT, IN StreetNumber VARCHAR(20), IN fk_Direction INT, IN Street VARCHAR(50),
                             IN fk_StreetType INT, IN Apartment VARCHAR(50), IN City VARCHAR(50), IN State VARCHAR(5), IN ZIP VARCHAR(20),
                             IN fk_Gender INT, IN fk_Race INT, IN fk_HairColor INT, IN fk_EyeColor INT, IN Height INT, IN heightRange INT,
                             IN Weight INT, IN weightRange INT, IN IsUseCaution BOOLEAN, IN AdvancedSearchType INT, IN Input VARCHAR(50),
                             IN SSNumber VARCHAR(40), IN ShowAll BOOLEAN, IN EncryptionKey VARCHAR(50))
BEGIN
  SELECT e.pk_Entity, e.fk_Report,
         TRIM(CONCAT_WS(' ', NULLIF(e.FirstName, ''), NULLIF(e.MiddleName, ''), NULLIF(e.LastName, ''))) AS FullName,
         e.FirstName, e.MiddleName, e.LastName, e.BusinessName, e.DateOfBirth,
         IF(a.pk_EntityAddress IS NULL, TRIM(CONCAT_WS(' ', NULLIF(e.StreetNumber, ''), NULLIF(e.Street, ''), NULLIF(e.Apartment, ''))),
            TRIM(CONCAT_WS(' ', NULLIF(a.StreetNumber, ''), NULLIF(a.StreetName, ''), NULLIF(a.Apartment, '')))) AS Address,
         IF(a.pk_EntityAddress IS NULL, e.City, a.City) AS City, IF(a.pk_EntityAddress IS NULL, e.State, a.State) AS State,
         IF(a.pk_EntityAddress IS NULL, e.Zip, a.Zip) AS Zip
    FROM Entity e
    LEFT JOIN EntityAddress a ON a.pk_EntityAddress = (SELECT MIN(x.pk_EntityAddress) FROM EntityAddress x WHERE x.fk_Entity = e.pk_Entity)
   WHERE (IFNULL(FirstName, '') = '' OR e.FirstName LIKE CONCAT(FirstName, '%'))
     AND (IFNULL(MiddleName, '') = '' OR e.MiddleName LIKE CONCAT(MiddleName, '%'))
     AND (IFNULL(LastName, '') = '' OR e.LastName LIKE CONCAT(LastName, '%'))
     AND (Age IS NULL OR TIMESTAMPDIFF(YEAR, e.DateOfBirth, CURDATE()) BETWEEN Age - IFNULL(ageRange, 0) AND Age + IFNULL(ageRange, 0))
     AND (IFNULL(StreetNumber, '') = '' OR e.StreetNumber = StreetNumber)
     AND (IFNULL(fk_Direction, -1) = -1 OR e.fk_Direction = fk_Direction)
     AND (IFNULL(Street, '') = '' OR e.Street LIKE CONCAT(Street, '%'))
     AND (IFNULL(fk_StreetType, -1) = -1 OR e.fk_StreetType = fk_StreetType)
     AND (IFNULL(Apartment, '') = '' OR e.Apartment = Apartment)
     AND (IFNULL(City, '') = '' OR e.City LIKE CONCAT(City, '%'))
     AND (IFNULL(State, '') IN ('', '-1') OR e.State = State)
     AND (IFNULL(ZIP, '') = '' OR e.Zip LIKE CONCAT(ZIP, '%'))
   ORDER BY e.LastName, e.FirstName;
END //

-- The users of a group as (pk_User, firstname) for the officer lists (MonthlyView, ShowReportsOptions,
-- ReportNotificationSetup); firstname holds "Last, First".
DROP PROCEDURE IF EXISTS GetUsersByGroup //
CREATE PROCEDURE GetUsersByGroup(IN groupid INT)
BEGIN
  SELECT u.pk_User, COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS firstname
    FROM GroupMember gm JOIN `User` u ON u.pk_User = gm.fk_Member AND u.IsInactive = 0
    LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE gm.fk_Group = groupid AND gm.IsGroup = 0
   ORDER BY firstname;
END //

-- Every active item of the hierarchical table h_<TableName> (ReportNotificationSetup's tree):
-- pk_<TableName>, <TableName>, ParentID, abbreviation, FullString.
DROP PROCEDURE IF EXISTS TreeLoadAllNodes //
CREATE PROCEDURE TreeLoadAllNodes(IN TableName VARCHAR(50))
BEGIN
  IF TableName REGEXP '^[A-Za-z0-9_]+$' AND EXISTS (SELECT 1 FROM information_schema.TABLES i
      WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = CONCAT('h_', TableName)) THEN
    SET @treeAllSql = CONCAT('SELECT t.pk_', TableName, ', t.`', TableName, '`, t.ParentID, t.Abbreviation AS abbreviation, t.FullString ',
                             'FROM h_', TableName, ' t WHERE t.IsInactive = 0 ORDER BY t.`', TableName, '`');
    PREPARE treeAllStatement FROM @treeAllSql;
    EXECUTE treeAllStatement;
    DEALLOCATE PREPARE treeAllStatement;
  END IF;
END //

DELIMITER ;

-- Flat lookup tables (pk_<Name>, <Name>, Abbreviation, IsInactive) as DropDownListGet and DictionaryList read them:
-- the daily events' activity types, the reasons a reviewer sends a report back to its creator.
CREATE TABLE IF NOT EXISTS ActivityType (
  pk_ActivityType INT AUTO_INCREMENT PRIMARY KEY,
  ActivityType VARCHAR(50) NOT NULL,
  Abbreviation VARCHAR(10) NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS Reason (
  pk_Reason INT AUTO_INCREMENT PRIMARY KEY,
  Reason VARCHAR(50) NOT NULL,
  Abbreviation VARCHAR(10) NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);

-- The reports that a warrant (EntityWarrantReports.aspx?warrantid=) was served or violated in.
CREATE TABLE IF NOT EXISTS WarrantReport (
  fk_Warrant INT NOT NULL,
  fk_Report CHAR(36) NOT NULL,
  PRIMARY KEY (fk_Warrant, fk_Report)
);

-- Scheduling: day types with their calendar colours (a group's own, or every group's where fk_groupid is NULL;
-- keys are JalteNor's RequestTypes), overtime events, officers' requests and their days.
CREATE TABLE IF NOT EXISTS Sch_DayType (
  pk_day_type INT AUTO_INCREMENT PRIMARY KEY,
  day_type VARCHAR(50) NOT NULL,
  color_code VARCHAR(20) NULL,
  fk_groupid INT NULL
);
INSERT IGNORE INTO Sch_DayType (pk_day_type, day_type, color_code) VALUES
  (1, 'Day Off', '#99ccff'), (5, 'Over Time', '#ffcc66'), (8, 'Swap', '#cc99ff');

CREATE TABLE IF NOT EXISTS Sch_OTEvent (
  pk_OTEventID INT AUTO_INCREMENT PRIMARY KEY,
  fk_groupid INT NOT NULL,
  OTEvent VARCHAR(100) NULL,
  StartTime DATETIME NOT NULL,
  Endtime DATETIME NULL,
  fk_Location INT NULL,
  NumberOfOfficers INT NULL,
  Notes TEXT NULL,
  fk_ScheduledBy INT NULL
);

CREATE TABLE IF NOT EXISTS Sch_OfficerRequest (
  pk_request INT AUTO_INCREMENT PRIMARY KEY,
  fk_officer_id INT NOT NULL,
  rqst_on DATETIME NULL,
  rqst_4_dt DATETIME NULL,
  rqst_typ INT NULL,
  fk_swap_with INT NULL,
  fk_sft_rqstd INT NULL,
  is_of2_rdy BOOLEAN NULL,
  is_ot BOOLEAN NULL,
  sup_apprvd BOOLEAN NULL,
  fk_sup_id INT NULL,
  admin_apprvd BOOLEAN NULL,
  fk_approver INT NULL,
  is_denied BOOLEAN NULL,
  notes TEXT NULL,
  ofcr_infrm BOOLEAN NULL,
  swap_infrm BOOLEAN NULL,
  swap_aprvd BOOLEAN NULL,
  fk_org_shift INT NULL,
  swp_of2_dt DATETIME NULL,
  fk_groupid INT NULL,
  fk_OTEventID INT NULL
);

CREATE TABLE IF NOT EXISTS Sch_OfficerDailyInfo (
  pk_id INT AUTO_INCREMENT PRIMARY KEY,
  fk_officer_id INT NOT NULL,
  fk_day_type INT NULL,
  `date` DATETIME NOT NULL,
  notes TEXT NULL,
  fk_groupid INT NULL,
  fk_OTEventID INT NULL,
  is_any_ot BOOLEAN NOT NULL DEFAULT 0
);

DELIMITER //

-- The users of a group as (pk_User, Name) for PropertyCheckOutIn's officer lists.
DROP PROCEDURE IF EXISTS GroupUserListAll //
CREATE PROCEDURE GroupUserListAll(IN fk_User INT, IN fk_Group INT)
BEGIN
  SELECT u.pk_User, COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS Name
    FROM GroupMember gm JOIN `User` u ON u.pk_User = gm.fk_Member AND u.IsInactive = 0
    LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE gm.fk_Group = fk_Group AND gm.IsGroup = 0
   ORDER BY Name;
END //

-- The active items of a flat lookup table as (key, name) (ReviewLevelSendToCreator's reasons).
DROP PROCEDURE IF EXISTS DictionaryList //
CREATE PROCEDURE DictionaryList(IN tableName VARCHAR(50))
BEGIN
  IF tableName REGEXP '^[A-Za-z0-9_]+$' AND EXISTS (SELECT 1 FROM information_schema.TABLES i
      WHERE i.TABLE_SCHEMA = DATABASE() AND i.TABLE_NAME = tableName) THEN
    SET @dictionaryListSql = CONCAT('SELECT `pk_', tableName, '`, `', tableName, '` FROM `', tableName,
                                    '` WHERE IsInactive = 0 ORDER BY `', tableName, '`');
    PREPARE dictionaryListStatement FROM @dictionaryListSql;
    EXECUTE dictionaryListStatement;
    DEALLOCATE PREPARE dictionaryListStatement;
  END IF;
END //

-- TrainingReporting's group list: the groups in which the user supervises (Supervisor 104 or Administrator 105).
DROP PROCEDURE IF EXISTS SubordinateDailyEventGroupsList //
CREATE PROCEDURE SubordinateDailyEventGroupsList(IN fk_User INT)
BEGIN
  SELECT DISTINCT g.pk_Group, g.`Group`
    FROM GroupMember gm JOIN GroupMemberRole gmr ON gmr.fk_GroupMember = gm.pk_GroupMember AND gmr.fk_Role IN (104, 105)
    JOIN `Group` g ON g.pk_Group = gm.fk_Group AND g.IsInactive = 0
   WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0
   ORDER BY g.`Group`;
END //

-- UserDailyEventBrowse: the daily events between two dates of one officer (fk_UserToGet), or with
-- fk_UserToGet NULL those of the groups the user supervises. Columns by position: key, start,
-- activity, note, officer, IsEditable (the user's own), fk_Officer, group.
DROP PROCEDURE IF EXISTS UserDailyEventList_ByDateRange //
CREATE PROCEDURE UserDailyEventList_ByDateRange(IN fk_User INT, IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME)
BEGIN
  SELECT d.pk_UserDailyEvent, d.EventStart, a.ActivityType, d.Note,
         COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS OfficerName,
         (d.fk_User = fk_User) AS IsEditable, d.fk_Officer, g.`Group` AS GroupName
    FROM UserDailyEvent d
    LEFT JOIN ActivityType a ON a.pk_ActivityType = d.fk_ActivityType
    LEFT JOIN `User` u ON u.pk_User = IFNULL(d.fk_Officer, d.fk_User) LEFT JOIN Person p ON p.pk_Person = u.fk_Person
    LEFT JOIN `Group` g ON g.pk_Group = d.fk_Group
   WHERE d.IsDeleted = 0
     AND (StartDate IS NULL OR d.EventStart >= StartDate)
     AND (EndDate IS NULL OR d.EventStart <= EndDate)
     AND ((fk_UserToGet IS NOT NULL AND IFNULL(d.fk_Officer, d.fk_User) = fk_UserToGet)
       OR (fk_UserToGet IS NULL AND d.fk_Group IN
            (SELECT gm.fk_Group FROM GroupMember gm JOIN GroupMemberRole gmr ON gmr.fk_GroupMember = gm.pk_GroupMember
              WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0 AND gmr.fk_Role IN (104, 105))))
   ORDER BY d.EventStart DESC;
END //

-- DayTypesLegend: the day types and their colours for a group.
DROP PROCEDURE IF EXISTS Sch_GetDayWithColorCodes //
CREATE PROCEDURE Sch_GetDayWithColorCodes(IN groupid INT)
BEGIN
  SELECT d.pk_day_type, d.day_type, d.color_code FROM Sch_DayType d
   WHERE d.fk_groupid IS NULL OR d.fk_groupid = groupid
   ORDER BY d.day_type;
END //

-- OTDetails: the overtime event; the officers who asked for it (one row, a list each name led by a
-- comma); how many of them were approved.
DROP PROCEDURE IF EXISTS Sch_GetOTEventsByID //
CREATE PROCEDURE Sch_GetOTEventsByID(IN pk_OTEventID INT)
BEGIN
  SELECT o.pk_OTEventID, o.StartTime, o.Endtime, o.OTEvent, o.Notes, l.FullString AS Location, o.NumberOfOfficers,
         COALESCE(NULLIF(CONCAT_WS(' ', p.FirstName, p.LastName), ''), u.`User`) AS Scheduledby
    FROM Sch_OTEvent o LEFT JOIN h_Location l ON l.pk_Location = o.fk_Location
    LEFT JOIN `User` u ON u.pk_User = o.fk_ScheduledBy LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE o.pk_OTEventID = pk_OTEventID;
  SELECT GROUP_CONCAT(CONCAT(',', COALESCE(NULLIF(CONCAT_WS(' ', p.FirstName, p.LastName), ''), u.`User`)) SEPARATOR '') AS OFFICER
    FROM Sch_OfficerRequest r JOIN `User` u ON u.pk_User = r.fk_officer_id LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE r.fk_OTEventID = pk_OTEventID AND IFNULL(r.is_denied, 0) = 0;
  SELECT COUNT(*) AS CountofOfficers FROM Sch_OfficerRequest r
   WHERE r.fk_OTEventID = pk_OTEventID AND IFNULL(r.is_denied, 0) = 0 AND (r.sup_apprvd = 1 OR r.admin_apprvd = 1);
END //

DROP PROCEDURE IF EXISTS Sch_InsertOfficerRequest //
CREATE PROCEDURE Sch_InsertOfficerRequest(IN fk_officer_id INT, IN rqst_on DATETIME, IN rqst_4_dt DATETIME, IN rqst_typ INT,
    IN fk_swap_with INT, IN fk_sft_rqstd INT, IN is_of2_rdy BOOLEAN, IN is_ot BOOLEAN, IN sup_apprvd BOOLEAN, IN fk_sup_id INT,
    IN admin_apprvd BOOLEAN, IN fk_approver INT, IN is_denied BOOLEAN, IN notes TEXT, IN ofcr_infrm BOOLEAN, IN swap_infrm BOOLEAN,
    IN swap_aprvd BOOLEAN, IN fk_org_shift INT, IN swp_of2_dt DATETIME, IN fk_groupid INT, IN fk_OTEventID INT)
BEGIN
  INSERT INTO Sch_OfficerRequest (fk_officer_id, rqst_on, rqst_4_dt, rqst_typ, fk_swap_with, fk_sft_rqstd, is_of2_rdy, is_ot,
      sup_apprvd, fk_sup_id, admin_apprvd, fk_approver, is_denied, notes, ofcr_infrm, swap_infrm, swap_aprvd, fk_org_shift,
      swp_of2_dt, fk_groupid, fk_OTEventID)
    VALUES (fk_officer_id, rqst_on, rqst_4_dt, rqst_typ, fk_swap_with, fk_sft_rqstd, is_of2_rdy, is_ot,
      sup_apprvd, fk_sup_id, admin_apprvd, fk_approver, is_denied, notes, ofcr_infrm, swap_infrm, swap_aprvd, fk_org_shift,
      swp_of2_dt, fk_groupid, fk_OTEventID);
END //

DROP PROCEDURE IF EXISTS Sch_InsertOfficerDailyInfo //
CREATE PROCEDURE Sch_InsertOfficerDailyInfo(IN fk_officer_id INT, IN fk_day_type INT, IN `date` DATETIME, IN notes TEXT,
    IN fk_groupid INT, IN fk_OTEventID INT)
BEGIN
  INSERT INTO Sch_OfficerDailyInfo (fk_officer_id, fk_day_type, `date`, notes, fk_groupid, fk_OTEventID, is_any_ot)
    VALUES (fk_officer_id, fk_day_type, `date`, notes, fk_groupid, fk_OTEventID, fk_OTEventID IS NOT NULL);
END //

-- WeeklyViewNotesPopup: the notes of one scheduled day (is_any_ot: the day belongs to an overtime event).
DROP PROCEDURE IF EXISTS Sch_Schedule_GetSchedNotesById //
CREATE PROCEDURE Sch_Schedule_GetSchedNotesById(IN ID INT)
BEGIN
  SELECT d.pk_id, d.notes AS ot_notes, d.is_any_ot
    FROM Sch_OfficerDailyInfo d WHERE d.pk_id = ID;
END //

DROP PROCEDURE IF EXISTS Sch_Schedule_UpdateNotes //
CREATE PROCEDURE Sch_Schedule_UpdateNotes(IN ID INT, IN IsOT BOOLEAN, IN Notes TEXT)
BEGIN
  UPDATE Sch_OfficerDailyInfo d SET d.notes = Notes WHERE d.pk_id = ID;
END //

-- EntityWarrantReports: the reports of a warrant. Columns 2 (date) and 5 (description) are read by
-- position; ReportType is the report's page name (<ReportType>Main.aspx), CustomLabel and number its title.
DROP PROCEDURE IF EXISTS WarrantReportsGet //
CREATE PROCEDURE WarrantReportsGet(IN pk_warrant INT)
BEGIN
  SELECT r.pk_Report, r.fk_ReportType, COALESCE(r.RecordDate, r.CreateDate) AS RecordDate, r.ReferenceNumber AS number,
         r.fk_Group, rt.ReportType AS Description, REPLACE(rt.ReportType, ' ', '') AS ReportType, rt.ReportType AS CustomLabel
    FROM WarrantReport w JOIN Report r ON r.pk_Report = w.fk_Report
    JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType
   WHERE w.fk_Warrant = pk_warrant AND r.fk_ReportStatus <> 111
   ORDER BY RecordDate;
END //

-- VehicleSearchMain2: the vehicles of reports that match the given parts (at most 100); IsTowed keeps
-- those of towed vehicle reports (108). PlateIssuer is the plate's state.
DROP PROCEDURE IF EXISTS MasterVehicleFind //
CREATE PROCEDURE MasterVehicleFind(IN Fk_User INT, IN Plate VARCHAR(50), IN fk_PlateType INT, IN PlateIssuer VARCHAR(20),
    IN VIN VARCHAR(50), IN VehicleYear INT, IN fk_VehicleStyle INT, IN fk_VehicleMake INT, IN Model VARCHAR(50),
    IN fk_VehicleColor INT, IN IsTowed BOOLEAN)
BEGIN
  SELECT v.pk_Vehicle, v.fk_Report, REPLACE(rt.ReportType, ' ', '') AS reporttype, r.ReferenceNumber,
         v.Plate, v.PlateState, v.VIN, v.VehicleYear, v.Model, v.RecordDate
    FROM Vehicle v JOIN Report r ON r.pk_Report = v.fk_Report
    LEFT JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType
   WHERE r.fk_ReportStatus <> 111
     AND (Plate IS NULL OR v.Plate LIKE CONCAT(Plate, '%'))
     AND (fk_PlateType IS NULL OR v.fk_PlateType = fk_PlateType)
     AND (PlateIssuer IS NULL OR v.PlateState = PlateIssuer)
     AND (VIN IS NULL OR v.VIN LIKE CONCAT(VIN, '%'))
     AND (VehicleYear IS NULL OR v.VehicleYear = VehicleYear)
     AND (fk_VehicleStyle IS NULL OR v.fk_VehicleStyle = fk_VehicleStyle)
     AND (fk_VehicleMake IS NULL OR v.fk_VehicleMake = fk_VehicleMake)
     AND (Model IS NULL OR v.Model LIKE CONCAT(Model, '%'))
     AND (fk_VehicleColor IS NULL OR v.fk_VehicleColor = fk_VehicleColor)
     AND (IFNULL(IsTowed, 0) = 0 OR r.fk_ReportType = 108)
   ORDER BY v.RecordDate DESC
   LIMIT 100;
END //

DELIMITER ;

-- Property check-out and check-in (PropertyCheckOutIn.aspx?mode=0|1&pid=<property>&groupid=): the purposes
-- (a flat lookup) and one row per check-out (Status 0) or check-in (Status 1).
CREATE TABLE IF NOT EXISTS CheckOutPurpose (
  pk_CheckOutPurpose INT AUTO_INCREMENT PRIMARY KEY,
  CheckOutPurpose VARCHAR(100) NOT NULL,
  Abbreviation VARCHAR(10) NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT IGNORE INTO CheckOutPurpose (pk_CheckOutPurpose, CheckOutPurpose) VALUES (1, 'Court'), (2, 'Laboratory'), (3, 'Investigation'), (4, 'Return to Owner');

CREATE TABLE IF NOT EXISTS PropertyCheckInOut (
  pk_PropertyCheckInOut INT AUTO_INCREMENT PRIMARY KEY,
  fk_PropertyId INT NOT NULL,
  CheckOutDate DATETIME NULL,
  ExpReturnDate DATETIME NULL,
  CheckOutOfficer INT NULL,
  ReleasingOfficer INT NULL,
  CheckOutPurpose INT NULL,
  WhereBeingBrought VARCHAR(500) NULL,
  CheckoutNotes VARCHAR(100) NULL,
  CheckinDate DATETIME NULL,
  ReturningOfficer INT NULL,
  OfficerCheckingIn INT NULL,
  CheckInNotes VARCHAR(100) NULL,
  Recorder INT NULL,
  Status BOOLEAN NOT NULL DEFAULT 0,
  fk_PropertyLocation INT NULL,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  KEY ix_PropertyCheckInOut_Property (fk_PropertyId)
);

DELIMITER //

DROP PROCEDURE IF EXISTS GetCheckOutPurpose //
CREATE PROCEDURE GetCheckOutPurpose()
BEGIN
  SELECT c.pk_CheckOutPurpose, c.CheckOutPurpose FROM CheckOutPurpose c WHERE c.IsInactive = 0 ORDER BY c.CheckOutPurpose;
END //

-- The property locations a checked-in item can be put in (every active one but the tree's hidden top node, item 1: no table here ties a property to its group).
DROP PROCEDURE IF EXISTS PropertyLocationBYPropertyID //
CREATE PROCEDURE PropertyLocationBYPropertyID(IN pk_PropertyId INT)
BEGIN
  SELECT l.pk_PropertyLocation, l.FullString FROM h_PropertyLocation l WHERE l.IsInactive = 0 AND l.pk_PropertyLocation <> 1 ORDER BY l.FullString;
END //

-- The last check-in and check-out dates of a property as text ('' where there is none); no row when it never moved.
DROP PROCEDURE IF EXISTS PropertyCheckOutGetMostRecentDate //
CREATE PROCEDURE PropertyCheckOutGetMostRecentDate(IN pk_PropertyId INT)
BEGIN
  SELECT IFNULL(DATE_FORMAT(MAX(c.CheckinDate), '%c/%e/%Y %l:%i %p'), '') AS FCheckinDate,
         IFNULL(DATE_FORMAT(MAX(c.CheckOutDate), '%c/%e/%Y %l:%i %p'), '') AS FCheckOutDate
    FROM PropertyCheckInOut c WHERE c.fk_PropertyId = pk_PropertyId
  HAVING COUNT(*) > 0;
END //

DROP PROCEDURE IF EXISTS PropertyCheckInOutInsert //
CREATE PROCEDURE PropertyCheckInOutInsert(IN fk_PropertyId INT, IN CheckOutDate DATETIME, IN ExpReturnDate DATETIME,
    IN CheckOutOfficer INT, IN ReleasingOfficer INT, IN CheckOutPurpose INT, IN WhereBeingBrought VARCHAR(500),
    IN CheckoutNotes VARCHAR(100), IN CheckinDate DATETIME, IN ReturningOfficer INT, IN OfficerCheckingIn INT,
    IN CheckInNotes VARCHAR(100), IN recorder INT, IN Status BOOLEAN, IN fk_PropertyLocation INT)
BEGIN
  INSERT INTO PropertyCheckInOut (fk_PropertyId, CheckOutDate, ExpReturnDate, CheckOutOfficer, ReleasingOfficer, CheckOutPurpose,
      WhereBeingBrought, CheckoutNotes, CheckinDate, ReturningOfficer, OfficerCheckingIn, CheckInNotes, Recorder, Status, fk_PropertyLocation)
    VALUES (fk_PropertyId, CheckOutDate, ExpReturnDate, NULLIF(CheckOutOfficer, -1), ReleasingOfficer, NULLIF(CheckOutPurpose, -1),
      WhereBeingBrought, CheckoutNotes, CheckinDate, NULLIF(ReturningOfficer, -1), OfficerCheckingIn, CheckInNotes, recorder, IFNULL(Status, 0), fk_PropertyLocation);
END //

DELIMITER ;

-- Report notification rules of a group (ReportNotificationSetup.aspx?groupid=): when reports of the rule's
-- incident types meet its condition within NumberofDays, mail Emails (NotificationType 0) or send an
-- internal message to its users (1). RuleStatement and IncidentsList are the rule's text as the page writes it.
CREATE TABLE IF NOT EXISTS IncidentSetup (
  pk_IncidentSetup INT AUTO_INCREMENT PRIMARY KEY,
  fk_Group INT NOT NULL,
  Emails VARCHAR(4000) NULL,
  ConditionType INT NOT NULL,
  NumberofDays INT NOT NULL,
  NotificationType BOOLEAN NOT NULL DEFAULT 0,
  IsInactive BOOLEAN NOT NULL DEFAULT 0,
  RuleStatement VARCHAR(4000) NULL,
  IncidentsList VARCHAR(4000) NULL,
  KEY ix_IncidentSetup_Group (fk_Group)
);

CREATE TABLE IF NOT EXISTS IncidentSetupIncident (
  fk_IncidentSetup INT NOT NULL,
  fk_IncidentType INT NOT NULL,
  PRIMARY KEY (fk_IncidentSetup, fk_IncidentType)
);

CREATE TABLE IF NOT EXISTS IncidentSetupInternalMsgUser (
  fk_IncidentSetup INT NOT NULL,
  fk_User INT NOT NULL,
  PRIMARY KEY (fk_IncidentSetup, fk_User)
);

DELIMITER //

-- A new rule; its key comes back as the one value (ExecuteScalar).
DROP PROCEDURE IF EXISTS InsertIncidentSetup //
CREATE PROCEDURE InsertIncidentSetup(IN fk_Group INT, IN Emails VARCHAR(4000), IN ConditionType INT, IN NumberofDays INT,
    IN NotificationType BOOLEAN, IN IsInactive BOOLEAN, IN RuleStatement VARCHAR(4000), IN IncidentsList VARCHAR(4000))
BEGIN
  INSERT INTO IncidentSetup (fk_Group, Emails, ConditionType, NumberofDays, NotificationType, IsInactive, RuleStatement, IncidentsList)
    VALUES (fk_Group, Emails, ConditionType, NumberofDays, IFNULL(NotificationType, 0), IFNULL(IsInactive, 0), RuleStatement, IncidentsList);
  SELECT LAST_INSERT_ID() AS pk_IncidentSetup;
END //

DROP PROCEDURE IF EXISTS InsertIncidentSetupIncidents //
CREATE PROCEDURE InsertIncidentSetupIncidents(IN fk_IncidentSetup INT, IN fk_IncidentType INT)
BEGIN
  INSERT IGNORE INTO IncidentSetupIncident (fk_IncidentSetup, fk_IncidentType) VALUES (fk_IncidentSetup, fk_IncidentType);
END //

DROP PROCEDURE IF EXISTS InsertIncidentSetupInternalMsgUsers //
CREATE PROCEDURE InsertIncidentSetupInternalMsgUsers(IN fk_IncidentSetup INT, IN fk_User INT)
BEGIN
  INSERT IGNORE INTO IncidentSetupInternalMsgUser (fk_IncidentSetup, fk_User) VALUES (fk_IncidentSetup, fk_User);
END //

DROP PROCEDURE IF EXISTS UpdateIncidentSetup //
CREATE PROCEDURE UpdateIncidentSetup(IN pk_IncidentSetup INT, IN RuleStatement VARCHAR(4000), IN IncidentsList VARCHAR(4000))
BEGIN
  UPDATE IncidentSetup s SET s.RuleStatement = RuleStatement, s.IncidentsList = IncidentsList
   WHERE s.pk_IncidentSetup = pk_IncidentSetup;
END //

DROP PROCEDURE IF EXISTS GetAllIncidentSetups //
CREATE PROCEDURE GetAllIncidentSetups(IN fk_Group INT)
BEGIN
  SELECT s.pk_IncidentSetup, s.RuleStatement FROM IncidentSetup s
   WHERE s.fk_Group = fk_Group AND s.IsInactive = 0 ORDER BY s.pk_IncidentSetup;
END //

-- One rule for editing: IncidentList and UserList are its incident type and user keys, comma separated.
DROP PROCEDURE IF EXISTS GetIncidentSetup //
CREATE PROCEDURE GetIncidentSetup(IN pk_IncidentSetup INT)
BEGIN
  SELECT s.pk_IncidentSetup, s.fk_Group, s.Emails, s.ConditionType, s.NumberofDays AS NumberOfDays, s.NotificationType,
         (SELECT GROUP_CONCAT(i.fk_IncidentType ORDER BY i.fk_IncidentType) FROM IncidentSetupIncident i
           WHERE i.fk_IncidentSetup = s.pk_IncidentSetup) AS IncidentList,
         (SELECT GROUP_CONCAT(u.fk_User ORDER BY u.fk_User) FROM IncidentSetupInternalMsgUser u
           WHERE u.fk_IncidentSetup = s.pk_IncidentSetup) AS UserList
    FROM IncidentSetup s WHERE s.pk_IncidentSetup = pk_IncidentSetup;
END //

DROP PROCEDURE IF EXISTS DeleteIncidentSetup //
CREATE PROCEDURE DeleteIncidentSetup(IN pk_IncidentSetup INT)
BEGIN
  DELETE FROM IncidentSetupIncident WHERE IncidentSetupIncident.fk_IncidentSetup = pk_IncidentSetup;
  DELETE FROM IncidentSetupInternalMsgUser WHERE IncidentSetupInternalMsgUser.fk_IncidentSetup = pk_IncidentSetup;
  DELETE FROM IncidentSetup WHERE IncidentSetup.pk_IncidentSetup = pk_IncidentSetup;
END //

-- How many active rules already watch an incident type under a condition (one value).
DROP PROCEDURE IF EXISTS CheckIncidentSetupIncidentExists //
CREATE PROCEDURE CheckIncidentSetupIncidentExists(IN pk_IncidentType INT, IN ConditionType INT)
BEGIN
  SELECT COUNT(*) FROM IncidentSetupIncident i JOIN IncidentSetup s ON s.pk_IncidentSetup = i.fk_IncidentSetup
   WHERE i.fk_IncidentType = pk_IncidentType AND s.ConditionType = ConditionType AND s.IsInactive = 0;
END //

DELIMITER ;

-- Item 1 is the tree's hidden top node (as db/001-admin.sql's trees); the incident types are its children.
INSERT IGNORE INTO h_IncidentType (pk_IncidentType, IncidentType, Abbreviation, FullString, ParentID, IsCleryReportable) VALUES
  (1, 'Incident Type', NULL, NULL, NULL, 0), (6, 'Theft', 'THF', 'Theft', 1, 0), (2, 'Assault', 'ASL', 'Assault', 1, 1),
  (3, 'Vandalism', 'VAN', 'Vandalism', 1, 0), (4, 'Liquor Law Violation', 'LLV', 'Liquor Law Violation', 1, 1),
  (5, 'Drug Law Violation', 'DLV', 'Drug Law Violation', 1, 1);

DELIMITER //

-- CleryReviewSearch: the case reports of the user's Clery groups (or of one of them) between two dates,
-- those whose Clery entry needs a Clery report (a Clery incident in ReportClery) and/or the others. IncidentType lists the report's
-- incident types, CleryOffense those of them that count for Clery, CleryLocation the Clery incident's
-- location type, the referrals and arrests its offenders' flags (db/003-offline.sql's Clery tables).
-- This schema keeps no outside crimes or outside agencies: those columns come back empty.
-- Second result set: the totals of the referral and arrest columns.
DROP PROCEDURE IF EXISTS CleryReviewSearch //
CREATE PROCEDURE CleryReviewSearch(IN fk_User INT, IN IsNonCleryReportableCases BOOLEAN, IN IsCleryReportableCases BOOLEAN,
    IN StartDate DATETIME, IN EndDate DATETIME, IN fk_Group INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpCleryReviewSearch;
  CREATE TEMPORARY TABLE tmpCleryReviewSearch AS
  SELECT r.pk_Report, CAST(NULL AS INT) AS pk_outsidecrime, r.ReferenceNumber AS Reference,
         (SELECT GROUP_CONCAT(i.FullString ORDER BY i.FullString SEPARATOR ', ') FROM ReportIncident ri
            JOIN h_IncidentType i ON i.pk_IncidentType = ri.fk_IncidentType WHERE ri.fk_Report = r.pk_Report) AS IncidentType,
         l.FullString AS Location,
         TRIM(CONCAT_WS(' ', NULLIF(c.StreetNumber, ''), NULLIF(c.Street, ''), NULLIF(c.Apartment, ''))) AS SpecificLocation,
         CAST(NULL AS CHAR(100)) AS OutSideAgency,
         (SELECT ELT(ci.LocationCode, 'On Campus', 'Residence Halls', 'Off Campus', 'Adjacent To Campus') FROM ReportClery rc
            JOIN CleryIncident ci ON ci.pk_CleryIncident = rc.fk_CleryIncident WHERE rc.fk_Report = r.pk_Report) AS CleryLocation,
         (SELECT GROUP_CONCAT(i.FullString ORDER BY i.FullString SEPARATOR ', ') FROM ReportIncident ri
            JOIN h_IncidentType i ON i.pk_IncidentType = ri.fk_IncidentType
           WHERE ri.fk_Report = r.pk_Report AND i.IsCleryReportable = 1) AS CleryOffense,
         CAST(IFNULL(SUM(o.IsAlchRefer), 0) AS INT) AS AlcoholReferrals, CAST(IFNULL(SUM(o.IsDrugRefer), 0) AS INT) AS DrugReferrals,
         CAST(IFNULL(SUM(o.IsWeaponRefer), 0) AS INT) AS WeaponReferrals, CAST(IFNULL(SUM(o.IsAlchArrest), 0) AS INT) AS AlcoholArrests,
         CAST(IFNULL(SUM(o.IsDrugArrest), 0) AS INT) AS DrugArrests, CAST(IFNULL(SUM(o.IsWeaponArrest), 0) AS INT) AS WeaponArrests
    FROM Report r JOIN CaseReport c ON c.fk_Report = r.pk_Report
    LEFT JOIN h_Location l ON l.pk_Location = c.fk_Location
    LEFT JOIN ReportClery rco ON rco.fk_Report = r.pk_Report
    LEFT JOIN CleryIncidentOffender o ON o.fk_CleryIncident = rco.fk_CleryIncident
   WHERE r.fk_ReportType = 103 AND r.fk_ReportStatus <> 111 AND c.IsDeleted = 0
     AND ((IsCleryReportableCases = 1 AND rco.fk_CleryIncident > 0) OR (IsNonCleryReportableCases = 1 AND IFNULL(rco.fk_CleryIncident, -1) = -1))
     AND (StartDate IS NULL OR COALESCE(r.RecordDate, r.CreateDate) >= StartDate)
     AND (EndDate IS NULL OR COALESCE(r.RecordDate, r.CreateDate) <= EndDate)
     AND (IFNULL(fk_Group, 0) <= 0 OR r.fk_Group = fk_Group)
     AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm JOIN GroupMemberRole gmr ON gmr.fk_GroupMember = gm.pk_GroupMember
                         WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0 AND gmr.fk_Role = 110)
   GROUP BY r.pk_Report;
  SELECT * FROM tmpCleryReviewSearch;
  SELECT CAST(IFNULL(SUM(t.AlcoholReferrals), 0) AS INT) AS AlcoholReferrals, CAST(IFNULL(SUM(t.AlcoholArrests), 0) AS INT) AS AlcoholArrests,
         CAST(IFNULL(SUM(t.DrugReferrals), 0) AS INT) AS drugReferrals, CAST(IFNULL(SUM(t.DrugArrests), 0) AS INT) AS DrugArrests,
         CAST(IFNULL(SUM(t.WeaponReferrals), 0) AS INT) AS weaponReferrals, CAST(IFNULL(SUM(t.WeaponArrests), 0) AS INT) AS WeaponArrests
    FROM tmpCleryReviewSearch t;
  DROP TEMPORARY TABLE tmpCleryReviewSearch;
END //

DELIMITER ;

INSERT IGNORE INTO Reason (pk_Reason, Reason) VALUES (1, 'Incomplete'), (2, 'Incorrect information'), (3, 'Needs more detail');
INSERT IGNORE INTO ActivityType (pk_ActivityType, ActivityType) VALUES (1, 'Patrol'), (2, 'Building Check'), (3, 'Escort');
