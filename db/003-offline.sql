-- 003_JalveZo: the offline reports and their sync (ReportSync, SyncOfflineXml, the *Offline pages,
-- MasterPageReportOffline, ReportToolBarOffline, ReportMenuOffline): the report rows every report
-- page shares, their reference numbers, status changes and review messages.
-- Tables here are this file's own; [User], `Group` and SystemData are db/00-core.sql's, DigitalMedia
-- db/001-admin.sql's, ReportType db/005-controls.sql's.

-- One row per report of any type (fk_ReportType: JalteNor's ReportType); fk_ReportStatus holds
-- JalteNor's ReportStatus (102 work in progress, 110 completed, 111 deleted, 105 in review).
CREATE TABLE Report (
  pk_Report CHAR(36) PRIMARY KEY,
  fk_User INT NOT NULL,
  fk_ReportType INT NOT NULL,
  fk_Group INT NOT NULL,
  ReferenceNumber VARCHAR(50) NULL,
  fk_ReportStatus INT NOT NULL DEFAULT 102,
  CreateDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  RecordDate DATETIME(3) NULL,
  CompletedDate DATETIME(3) NULL,
  IsIssuedInError BOOLEAN NOT NULL DEFAULT 0,
  StatusMessage VARCHAR(500) NULL,
  KEY ix_Report_Group (fk_Group, fk_ReportType)
);

-- The last reference number handed out per group and year (ReportReferenceNumberNew).
CREATE TABLE ReportReferenceCounter (
  fk_Group INT NOT NULL,
  ReferenceYear INT NOT NULL,
  LastNumber INT NOT NULL,
  PRIMARY KEY (fk_Group, ReferenceYear)
);

-- Messages between users about a report (ReportToolBarOffline.SendMessage, ReportSync.SendMessage).
CREATE TABLE UserMessage (
  pk_UserMessage INT AUTO_INCREMENT PRIMARY KEY,
  fk_UserSender INT NOT NULL,
  fk_ToUser INT NOT NULL,
  fk_Report CHAR(36) NULL,
  MessageReason INT NULL,
  HumanMessage VARCHAR(8000) NULL,
  SentDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  IsRead BOOLEAN NOT NULL DEFAULT 0,
  IsPriority BOOLEAN NOT NULL DEFAULT 0,
  KEY ix_UserMessage_ToUser (fk_ToUser)
);

-- The activity report's own fields (report type 104), one row per Report row.
CREATE TABLE ActivityReport (
  fk_Report CHAR(36) PRIMARY KEY,
  ActivityTime DATETIME(3) NULL,
  fk_Location INT NULL,
  StreetNumber VARCHAR(20) NULL,
  fk_Direction INT NULL,
  Street VARCHAR(50) NULL,
  fk_StreetType INT NULL,
  Apartment VARCHAR(20) NULL,
  fk_Disposition INT NULL,
  ReferenceNumber VARCHAR(20) NULL,
  fk_ActivityType INT NULL
);

-- A report waiting for review, at the review level it waits on (ReportSync.ReportInsertIntoReview,
-- ReportToolBarOffline's review buttons).
CREATE TABLE ReviewReport (
  fk_Report CHAR(36) PRIMARY KEY,
  ReviewLevel INT NOT NULL,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3)
);

-- The report types that go through review (ReportCanReviewList); a type without a row does not.
CREATE TABLE ReportTypeReview (
  fk_ReportType INT PRIMARY KEY,
  IsReviewed BOOLEAN NOT NULL DEFAULT 0
);

-- Shift information: a user's shift (ShiftInformationSingleOffline, ReportSync's module sync), the
-- group's shift questions and a shift's answers, and the group shift log (ShiftInformationGroupOffline).
CREATE TABLE UserShiftInformation (
  pk_UserShiftInformation INT AUTO_INCREMENT PRIMARY KEY,
  fk_User INT NOT NULL,
  fk_Group INT NOT NULL,
  ShiftStart DATETIME(3) NULL,
  ShiftEnd DATETIME(3) NULL,
  Narrative LONGTEXT NULL,
  StartMiles INT NULL,
  EndMiles INT NULL,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  IsDeleted BOOLEAN NOT NULL DEFAULT 0,
  KEY ix_UserShiftInformation_User (fk_User, fk_Group)
);

-- QuestionType 103 is a text answer, any other a drop-down of QuestionAnswerList.
CREATE TABLE ShiftQuestion (
  pk_ShiftQuestion INT AUTO_INCREMENT PRIMARY KEY,
  fk_Group INT NOT NULL,
  QuestionType INT NOT NULL DEFAULT 103,
  Question VARCHAR(200) NOT NULL,
  IsRequired BOOLEAN NOT NULL DEFAULT 0,
  IsActive BOOLEAN NOT NULL DEFAULT 1
);

CREATE TABLE ShiftAnswer (
  fk_UserShiftInformation INT NOT NULL,
  fk_Question INT NOT NULL,
  Answer VARCHAR(100) NULL,
  PRIMARY KEY (fk_UserShiftInformation, fk_Question)
);

CREATE TABLE GroupShiftInformation (
  pk_GroupShiftInformation INT AUTO_INCREMENT PRIMARY KEY,
  fk_Group INT NOT NULL,
  fk_User INT NOT NULL,
  ShiftStart DATETIME(3) NULL,
  ShiftEnd DATETIME(3) NULL,
  Narrative LONGTEXT NULL,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3)
);

-- Daily events (ReportSync's module sync of "Daily Event" entries).
CREATE TABLE UserDailyEvent (
  pk_UserDailyEvent INT AUTO_INCREMENT PRIMARY KEY,
  fk_User INT NOT NULL,
  fk_Officer INT NULL,
  fk_Group INT NULL,
  fk_ActivityType INT NULL,
  EventStart DATETIME(3) NULL,
  EventEnd DATETIME(3) NULL,
  fk_Location INT NULL,
  StreetNumber VARCHAR(20) NULL,
  fk_Direction INT NULL,
  Street VARCHAR(100) NULL,
  fk_StreetType INT NULL,
  Apartment VARCHAR(50) NULL,
  Note VARCHAR(6000) NULL,
  fk_Report CHAR(36) NULL,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  IsDeleted BOOLEAN NOT NULL DEFAULT 0
);

-- The case report's own fields (report type 103), one row per Report row (CaseReportMainOffline,
-- ReportSync.UpdateCaseReportXml).
CREATE TABLE CaseReport (
  fk_Report CHAR(36) PRIMARY KEY,
  DateReported DATETIME(3) NULL,
  OccurredAfter DATETIME(3) NULL,
  OccurredBefore DATETIME(3) NULL,
  fk_Disposition INT NULL,
  fk_Location INT NULL,
  StreetNumber VARCHAR(20) NULL,
  fk_Direction INT NULL,
  Street VARCHAR(50) NULL,
  fk_StreetType INT NULL,
  Apartment VARCHAR(20) NULL,
  IsDomesticViolence BOOLEAN NULL,
  IsConfidential BOOLEAN NULL,
  IsJuvenileRelated BOOLEAN NULL,
  fk_UcrDispositionCode INT NULL,
  fk_UcrExceptionalClearCode INT NULL,
  fk_UcrIncidentCode INT NULL,
  Synopsis VARCHAR(500) NULL,
  IsAlarmRelated BOOLEAN NULL,
  IsDamageRelated BOOLEAN NULL,
  IsFireRelated BOOLEAN NULL,
  IsInjuryRelated BOOLEAN NULL,
  IsTheftRelated BOOLEAN NULL,
  fk_SupervisorOnDuty INT NULL,
  IsSupervisorNotified BOOLEAN NULL,
  IsHateCrime BOOLEAN NULL,
  fk_Investigation INT NULL,
  Prefix VARCHAR(50) NULL,
  Reference VARCHAR(50) NULL,
  Recorder INT NULL,
  IsDeleted BOOLEAN NOT NULL DEFAULT 0
);

-- A case report's alarm, damage, fire, injury and theft sections: one row each per report, the
-- columns as the pages and ReportSync send them.
CREATE TABLE AlarmInfoReport (
  fk_Report CHAR(36) PRIMARY KEY,
  AlarmTrigger VARCHAR(200) NULL,
  AlarmLocation VARCHAR(200) NULL,
  fk_AlarmType INT NULL,
  fk_AlarmStarter INT NULL,
  fk_Keyholder INT NULL,
  KeyholderArrivalTime DATETIME(3) NULL,
  KeyholderLeftTime DATETIME(3) NULL,
  OfficerArrivalTime DATETIME(3) NULL,
  fk_KeyholderIdType INT NULL,
  KeyholderId VARCHAR(100) NULL,
  FalseAlarm BOOLEAN NULL
);

CREATE TABLE DamageInfoReport (
  fk_Report CHAR(36) PRIMARY KEY,
  DamageLocation VARCHAR(100) NULL,
  DamagedItems VARCHAR(100) NULL,
  EstDamageAmount DECIMAL(19,4) NULL,
  SourceOfDamage VARCHAR(100) NULL,
  fk_PersonResponsible INT NULL,
  WasDamageOnPurpose BOOLEAN NULL
);

CREATE TABLE FireInfoReport (
  fk_Report CHAR(36) PRIMARY KEY,
  IgnitionLocation VARCHAR(200) NULL,
  IgnitionSource VARCHAR(200) NULL,
  fk_StructureType INT NULL,
  TimeFireControlled DATETIME(3) NULL,
  TimeFireDeptArrived DATETIME(3) NULL,
  TimeAllClear DATETIME(3) NULL,
  EstDamageAmount DECIMAL(19,4) NULL,
  WasFireOutOnArrival BOOLEAN NULL,
  DamagedPropertyDesc VARCHAR(100) NULL,
  fk_PersonStartedFire INT NULL,
  IsArsonSuspected BOOLEAN NULL,
  fk_AlarmNature INT NULL,
  fk_AlarmMethod INT NULL,
  fk_PersonReported INT NULL,
  AlarmPoint VARCHAR(100) NULL,
  WasFireDeptNotified BOOLEAN NULL,
  WasSecurityDeptNotified BOOLEAN NULL,
  WasMaintenanceNotified BOOLEAN NULL,
  WasAnyoneInjured BOOLEAN NULL,
  DamagedItems VARCHAR(100) NULL,
  ItemRepairRequestNeeded BOOLEAN NULL,
  ItemRepairSubmitDate DATETIME(3) NULL,
  SmokeSource VARCHAR(100) NULL,
  FireExtinguishedBy VARCHAR(100) NULL,
  WasFireExtUsed BOOLEAN NULL,
  fk_FireExtType INT NULL,
  WasFireExtCorrectType BOOLEAN NULL,
  WasFireExtReplaced BOOLEAN NULL,
  FireExtLocation VARCHAR(100) NULL,
  WasFirePreventable BOOLEAN NULL,
  HowWasFirePreventable VARCHAR(100) NULL,
  IsOnCampus BOOLEAN NULL,
  RequiresTreatment INT NULL,
  WereDeathsRelatedToFire BOOLEAN NULL,
  NoOfDeaths INT NULL
);

CREATE TABLE InjuryInfoReport (
  fk_Report CHAR(36) PRIMARY KEY,
  fk_SurfaceType INT NULL,
  SurfaceCondition VARCHAR(250) NULL,
  ForeignMaterial VARCHAR(250) NULL,
  fk_Lighting INT NULL,
  fk_Weather INT NULL,
  Temperature INT NULL,
  ContributingFactors TEXT NULL,
  fk_FirstAidOfficer INT NULL,
  fk_SceneOfficer INT NULL,
  WasWellLit BOOLEAN NULL,
  WasOffenderInvolved BOOLEAN NULL,
  fk_Offender INT NULL,
  SurfaceDamage VARCHAR(250) NULL,
  LocationOfInjury VARCHAR(100) NULL,
  WellLitExplanation VARCHAR(100) NULL,
  FirstAidGiven TEXT NULL,
  SceneNotExaminedExplain VARCHAR(250) NULL,
  OfficerDispatchedDate DATETIME(3) NULL,
  OfficerArrivedDate DATETIME(3) NULL,
  OtherOfficers VARCHAR(500) NULL
);

CREATE TABLE TheftInfoReport (
  fk_Report CHAR(36) PRIMARY KEY,
  fk_ApprehendedBy INT NULL,
  TimeSubjectEnteredOffice DATETIME(3) NULL,
  TimeSubjectLeftOffice DATETIME(3) NULL,
  MoneyOnPerson DECIMAL(19,4) NULL,
  fk_Subject INT NULL,
  PoliceCaseNumber VARCHAR(30) NULL,
  StolenItemDescription VARCHAR(100) NULL,
  StolenItemValue DECIMAL(19,4) NULL,
  LocationOfConcealment VARCHAR(100) NULL,
  TimeOfConcealment DATETIME(3) NULL,
  LocationOfApprehension VARCHAR(100) NULL,
  TimeOfApprehension DATETIME(3) NULL,
  LocationFirstObserved VARCHAR(100) NULL,
  TimeFirstObserved DATETIME(3) NULL,
  IsRetailTheft BOOLEAN NULL
);

-- The sections a report type's menu lists (ReportMenuOffline through SubReportTypeList), in order;
-- fk_SubReportType is db/001-admin.sql's SubReportType (1004 case report, 1017 activity report,
-- 1002 vehicles, 1033 external agencies, 1008 narrative, 1006 digital media).
CREATE TABLE ReportTypeSection (
  fk_ReportType INT NOT NULL,
  fk_SubReportType INT NOT NULL,
  SortOrder INT NOT NULL,
  PRIMARY KEY (fk_ReportType, fk_SubReportType)
);
INSERT IGNORE INTO SubReportType (pk_SubReportType, SubReportType) VALUES
  (1004, 'Case Report'), (1017, 'Activity Report'), (1002, 'Vehicles'), (1033, 'External Agencies'),
  (1008, 'Narrative'), (1006, 'Digital Media');
INSERT INTO ReportTypeSection (fk_ReportType, fk_SubReportType, SortOrder) VALUES
  (103, 1004, 1), (103, 1002, 2), (103, 1033, 3), (103, 1008, 4), (103, 1006, 5),
  (104, 1017, 1), (104, 1002, 2), (104, 1033, 3), (104, 1008, 4), (104, 1006, 5);

-- A report's narratives (ReportSync's narrative sync); Version counts the updates.
CREATE TABLE ReportNarrative (
  pk_ReportNarrative INT AUTO_INCREMENT PRIMARY KEY,
  fk_Report CHAR(36) NOT NULL,
  fk_User INT NOT NULL,
  Narrative LONGTEXT NULL,
  Version INT NOT NULL DEFAULT 1,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  KEY ix_ReportNarrative_Report (fk_Report)
);

-- A case report's incident types, costs, hate crime types and theft observers.
CREATE TABLE ReportIncident (
  fk_Report CHAR(36) NOT NULL,
  fk_IncidentType INT NOT NULL,
  IsAttempted BOOLEAN NULL,
  PRIMARY KEY (fk_Report, fk_IncidentType)
);

CREATE TABLE IncidentCost (
  pk_IncidentCost INT AUTO_INCREMENT PRIMARY KEY,
  fk_Report CHAR(36) NOT NULL,
  fk_IncidentCostItem INT NULL,
  ItemCost VARCHAR(20) NULL,
  KEY ix_IncidentCost_Report (fk_Report)
);

CREATE TABLE ReportHateCrime (
  fk_Report CHAR(36) NOT NULL,
  fk_HateCrimeType INT NOT NULL,
  PRIMARY KEY (fk_Report, fk_HateCrimeType)
);

CREATE TABLE ReportTheftObserver (
  fk_Report CHAR(36) NOT NULL,
  fk_Officer INT NOT NULL,
  PRIMARY KEY (fk_Report, fk_Officer)
);

-- Who is mailed a report's PDF when it is written (IsFinish 0) or finished (IsFinish 1), by incident type.
CREATE TABLE IncidentTypeEmail (
  fk_IncidentType INT NOT NULL,
  EmailAddress VARCHAR(200) NOT NULL,
  IsFinish BOOLEAN NOT NULL DEFAULT 1,
  PRIMARY KEY (fk_IncidentType, EmailAddress, IsFinish)
);

-- A citation's payment state (CitationPaid, CitationUnPaid, CitationCancel) and its violations
-- (ReportViolationInsert); the citation's own fields are db/003-pages.sql's CitationReport.
CREATE TABLE CitationPayment (
  fk_Report CHAR(36) PRIMARY KEY,
  IsPaid BOOLEAN NOT NULL DEFAULT 0,
  IsCancelled BOOLEAN NOT NULL DEFAULT 0,
  fk_User INT NULL,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3)
);

CREATE TABLE ReportViolation (
  pk_ReportViolation INT AUTO_INCREMENT PRIMARY KEY,
  fk_Report CHAR(36) NOT NULL,
  fk_Violation INT NOT NULL,
  FineAmount DECIMAL(19,4) NULL,
  KEY ix_ReportViolation_Report (fk_Report)
);

-- Clery data of a case report: whether it was reviewed and its Clery incident (-1: marked
-- reportable by hand), the incident's bias flags and location, its offenders and crimes.
CREATE TABLE ReportClery (
  fk_Report CHAR(36) PRIMARY KEY,
  fk_CleryIncident INT NULL,
  IsCleryReviewed BOOLEAN NOT NULL DEFAULT 0
);

CREATE TABLE CleryIncident (
  pk_CleryIncident INT AUTO_INCREMENT PRIMARY KEY,
  fk_Report CHAR(36) NOT NULL,
  IsRaceRelated BOOLEAN NULL,
  IsSexualOrientRelated BOOLEAN NULL,
  IsGenderRelated BOOLEAN NULL,
  IsEthnicityRelated BOOLEAN NULL,
  IsReligionRelated BOOLEAN NULL,
  IsDisabilityRelated BOOLEAN NULL,
  IsStudentHousing BOOLEAN NULL,
  LocationCode INT NULL,
  IsOther BOOLEAN NULL
);

CREATE TABLE CleryIncidentOffender (
  pk_CleryIncidentOffender INT AUTO_INCREMENT PRIMARY KEY,
  fk_CleryIncident INT NOT NULL,
  IsAlchArrest BOOLEAN NULL,
  IsAlchRefer BOOLEAN NULL,
  IsDrugArrest BOOLEAN NULL,
  IsDrugRefer BOOLEAN NULL,
  IsWeaponArrest BOOLEAN NULL,
  IsWeaponRefer BOOLEAN NULL
);

CREATE TABLE CleryIncidentCrime (
  pk_CleryIncidentCrime INT AUTO_INCREMENT PRIMARY KEY,
  fk_CleryIncident INT NOT NULL,
  CrimeCode INT NULL,
  CrimeDesc VARCHAR(100) NULL
);

-- The dispositions a report type offers (dispositionlist: the disposition drop-downs of the case,
-- activity and citation reports and of property items).
CREATE TABLE Disposition (
  pk_Disposition INT AUTO_INCREMENT PRIMARY KEY,
  Disposition VARCHAR(50) NOT NULL,
  fk_ReportType INT NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0,
  KEY ix_Disposition_ReportType (fk_ReportType)
);
INSERT INTO Disposition (Disposition, fk_ReportType) VALUES
  ('Open', 103), ('Closed', 103), ('Referred', 103), ('Unfounded', 103),
  ('Completed', 104), ('Referred', 104),
  ('Issued', 111), ('Warning', 111), ('Voided', 111),
  ('Held', 135), ('Returned to owner', 135), ('Released', 135), ('Destroyed', 135);

-- Whether report writers may change a new report's reference number (ZenmerelReportData).
INSERT INTO SystemData (DataType, Data) VALUES ('ReportReferenceEditable', 'FALSE');

DELIMITER $$

-- Reference numbers ---------------------------------------------------------------------------------

-- ZenmerelReportData.GetNewReportReferenceNumber: the group's next number in the record date's
-- year, as <year>-<five digits>.
CREATE PROCEDURE ReportReferenceNumberNew(IN fk_Group INT, IN RecordDate DATETIME)
BEGIN
    DECLARE y INT DEFAULT YEAR(IFNULL(RecordDate, NOW()));
    INSERT INTO ReportReferenceCounter (fk_Group, ReferenceYear, LastNumber) VALUES (fk_Group, y, 1)
        ON DUPLICATE KEY UPDATE LastNumber = LastNumber + 1;
    SELECT CONCAT(y, '-', LPAD(c.LastNumber, 5, '0')) AS ReferenceNumber
      FROM ReportReferenceCounter c WHERE c.fk_Group = fk_Group AND c.ReferenceYear = y;
END$$

-- ZenmerelReportData.GetReportReferenceEditStatus: 1 when the ReportReferenceEditable setting is TRUE.
CREATE PROCEDURE ReportReferenceEditStatusGet(IN fk_Group INT, IN fk_ReportType INT)
BEGIN
    SELECT IFNULL((SELECT UPPER(s.Data) = 'TRUE' FROM SystemData s WHERE s.DataType = 'ReportReferenceEditable'), 0) AS IsEditable;
END$$

-- Report rows ---------------------------------------------------------------------------------------

-- The disposition drop-downs ("SQL:Exec dispositionlist <report type>"): value and text.
CREATE PROCEDURE dispositionlist(IN fk_ReportType INT)
BEGIN
    SELECT d.pk_Disposition AS Value, d.Disposition AS Text FROM Disposition d
     WHERE d.fk_ReportType = fk_ReportType AND d.IsInactive = 0 ORDER BY d.Disposition;
END$$

CREATE PROCEDURE ReportNew(IN fk_User INT, IN pk_Report CHAR(36), IN fk_ReportType INT, IN fk_Group INT,
                           IN ReferenceNumber VARCHAR(50))
BEGIN
    INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate)
    VALUES (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, NOW(3))
    -- A dispatch call's own report (made by its save) becomes the report made from the call (frmCall).
    ON DUPLICATE KEY UPDATE fk_User = VALUES(fk_User), fk_ReportType = VALUES(fk_ReportType),
        fk_Group = VALUES(fk_Group), ReferenceNumber = VALUES(ReferenceNumber);
END$$

-- The report number the master page shows.
CREATE PROCEDURE ReportTrackingNumberGet(IN fk_Report CHAR(36))
BEGIN
    SELECT r.ReferenceNumber FROM Report r WHERE r.pk_Report = fk_Report;
END$$

-- ReportToolBarOffline.GetReportInfo: group, status, report type (as the module), creator, and the
-- report type by name.
CREATE PROCEDURE ReportGroupAndStatusGet(IN pk_Report CHAR(36))
BEGIN
    SELECT r.fk_Group, r.fk_ReportStatus, r.fk_ReportType AS fk_Module, r.fk_User, r.fk_ReportType
      FROM Report r WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE ReportStatusIsInProgressGet(IN fk_Report CHAR(36))
BEGIN
    SELECT r.fk_ReportStatus = 102 AS IsInProgress FROM Report r WHERE r.pk_Report = fk_Report;
END$$

CREATE PROCEDURE ReportSetToInProgress(IN fk_User INT, IN pk_Report CHAR(36), IN Message VARCHAR(500))
BEGIN
    UPDATE Report r SET r.fk_ReportStatus = 102, r.StatusMessage = Message WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE ReportMarkCompleted(IN fk_User INT, IN pk_Report CHAR(36), IN RecordDate DATETIME)
BEGIN
    UPDATE Report r SET r.fk_ReportStatus = 110, r.CompletedDate = IFNULL(RecordDate, NOW(3))
     WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE ReportMarkIssuedInError(IN fk_User INT, IN pk_Report CHAR(36), IN RecordDate DATETIME)
BEGIN
    UPDATE Report r SET r.IsIssuedInError = 1, r.fk_ReportStatus = 111 WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE ReportDelete(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    UPDATE Report r SET r.fk_ReportStatus = 111 WHERE r.pk_Report = fk_Report;
END$$

-- Activity reports ----------------------------------------------------------------------------------

-- ActivityReportMainOffline.LoadExistingActivityReport reads the columns by position: report,
-- writer, time, location, street number, direction, street, street type, apartment, disposition,
-- status, writer's name, case number, activity type, report number.
CREATE PROCEDURE ActivityReportGet(IN fk_User INT, IN pk_Report CHAR(36))
BEGIN
    SELECT r.pk_Report, r.fk_User, a.ActivityTime, a.fk_Location, a.StreetNumber, a.fk_Direction, a.Street,
           a.fk_StreetType, a.Apartment, a.fk_Disposition, r.fk_ReportStatus,
           CONCAT_WS(' ', p.FirstName, p.LastName) AS Recorder, a.ReferenceNumber, a.fk_ActivityType,
           r.ReferenceNumber AS ReportNumber
      FROM Report r
      LEFT JOIN ActivityReport a ON a.fk_Report = r.pk_Report
      LEFT JOIN `User` u ON u.pk_User = r.fk_User
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
     WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE ActivityReportUpdate(IN fk_User INT, IN pk_Report CHAR(36), IN ActivityTime DATETIME, IN fk_Status INT,
                                      IN fk_Location INT, IN StreetNumber VARCHAR(20), IN fk_Direction INT,
                                      IN Street VARCHAR(50), IN fk_StreetType INT, IN Apartment VARCHAR(20),
                                      IN ReferenceNumber VARCHAR(20), IN fk_ActivityType INT, IN fk_Disposition INT,
                                      IN RecordDate DATETIME)
BEGIN
    INSERT INTO ActivityReport (fk_Report, ActivityTime, fk_Location, StreetNumber, fk_Direction, Street, fk_StreetType,
                                Apartment, fk_Disposition, ReferenceNumber, fk_ActivityType)
    VALUES (pk_Report, ActivityTime, fk_Location, StreetNumber, fk_Direction, Street, fk_StreetType,
            Apartment, fk_Disposition, ReferenceNumber, fk_ActivityType)
    ON DUPLICATE KEY UPDATE ActivityTime = VALUES(ActivityTime), fk_Location = VALUES(fk_Location),
        StreetNumber = VALUES(StreetNumber), fk_Direction = VALUES(fk_Direction), Street = VALUES(Street),
        fk_StreetType = VALUES(fk_StreetType), Apartment = VALUES(Apartment), fk_Disposition = VALUES(fk_Disposition),
        ReferenceNumber = VALUES(ReferenceNumber), fk_ActivityType = VALUES(fk_ActivityType);
    UPDATE Report r SET r.fk_ReportStatus = IFNULL(fk_Status, r.fk_ReportStatus), r.RecordDate = IFNULL(RecordDate, r.RecordDate)
     WHERE r.pk_Report = pk_Report;
END$$

-- Review ----------------------------------------------------------------------------------------------

-- The user's review level in the group (no row: not a reviewer).
CREATE PROCEDURE ReviewerGet(IN fk_Group INT, IN fk_user INT)
BEGIN
    SELECT MAX(r.ReviewLevel) AS ReviewLevel FROM Reviewer r
     WHERE r.fk_Group = fk_Group AND r.fk_User = fk_user HAVING MAX(r.ReviewLevel) IS NOT NULL;
END$$

CREATE PROCEDURE ReviewersGetByLevel(IN fk_Group INT, IN ReviewLevel INT)
BEGIN
    SELECT r.fk_User FROM Reviewer r WHERE r.fk_Group = fk_Group AND r.ReviewLevel = ReviewLevel;
END$$

-- Report type and whether it goes through review.
CREATE PROCEDURE ReportCanReviewList()
BEGIN
    SELECT t.fk_ReportType, t.IsReviewed FROM ReportTypeReview t;
END$$

-- A finished report handed on for review.
CREATE PROCEDURE ReportPublish(IN fk_User INT, IN pk_Report CHAR(36))
BEGIN
    UPDATE Report r SET r.fk_ReportStatus = 105 WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE ReviewReportInsert(IN fk_report CHAR(36), IN ReviewLevel INT)
BEGIN
    INSERT INTO ReviewReport (fk_Report, ReviewLevel) VALUES (fk_report, ReviewLevel)
        ON DUPLICATE KEY UPDATE ReviewLevel = VALUES(ReviewLevel);
END$$

CREATE PROCEDURE ReviewReportGet(IN fk_report CHAR(36))
BEGIN
    SELECT v.fk_Report, v.ReviewLevel FROM ReviewReport v WHERE v.fk_Report = fk_report;
END$$

CREATE PROCEDURE ReviewReportUpdate(IN ReviewLevel INT, IN fk_Report CHAR(36))
BEGIN
    UPDATE ReviewReport v SET v.ReviewLevel = ReviewLevel WHERE v.fk_Report = fk_Report;
END$$

CREATE PROCEDURE ReviewReportDelete(IN fk_Report CHAR(36))
BEGIN
    DELETE FROM ReviewReport WHERE ReviewReport.fk_Report = fk_Report;
END$$

-- Shift information ---------------------------------------------------------------------------------

-- The id of the user's latest shift in the group (no row: none yet).
CREATE PROCEDURE UserShiftInformationLookup_Latest(IN fk_User INT, IN fk_Group INT)
BEGIN
    SELECT s.pk_UserShiftInformation FROM UserShiftInformation s
     WHERE s.fk_User = fk_User AND s.fk_Group = fk_Group AND s.IsDeleted = 0
     ORDER BY s.RecordDate DESC, s.pk_UserShiftInformation DESC LIMIT 1;
END$$

-- The user's earlier shifts with a start time, newest first: id and start.
CREATE PROCEDURE UserShiftInformationList_ByDate(IN fk_User INT, IN groupId INT)
BEGIN
    SELECT s.pk_UserShiftInformation, s.ShiftStart FROM UserShiftInformation s
     WHERE s.fk_User = fk_User AND s.fk_Group = groupId AND s.IsDeleted = 0 AND s.ShiftStart IS NOT NULL
     ORDER BY s.ShiftStart DESC;
END$$

-- Read by position: id, user, user's first and last name, start, end, narrative, group, miles
-- at start and end; and by name: fk_Group, RecordDate.
CREATE PROCEDURE UserShiftInformationGet(IN fk_User INT, IN fk_UserShiftInformation INT, IN fk_Group INT)
BEGIN
    SELECT s.pk_UserShiftInformation, s.fk_User, p.FirstName, p.LastName, s.ShiftStart, s.ShiftEnd, s.Narrative,
           s.fk_Group, s.StartMiles, s.EndMiles, s.RecordDate
      FROM UserShiftInformation s
      LEFT JOIN `User` u ON u.pk_User = s.fk_User
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
     WHERE s.pk_UserShiftInformation = fk_UserShiftInformation;
END$$

-- Returns the new shift's id.
CREATE PROCEDURE UserShiftInformationInsert(IN fk_User INT, IN ShiftStart DATETIME, IN ShiftEnd DATETIME, IN Narrative LONGTEXT,
                                            IN fk_group INT, IN StartMiles INT, IN EndMiles INT, IN RecordDate DATETIME)
BEGIN
    INSERT INTO UserShiftInformation (fk_User, fk_Group, ShiftStart, ShiftEnd, Narrative, StartMiles, EndMiles, RecordDate)
    VALUES (fk_User, fk_group, ShiftStart, ShiftEnd, Narrative, StartMiles, EndMiles, IFNULL(RecordDate, NOW(3)));
    SELECT CAST(LAST_INSERT_ID() AS INT) AS pk_UserShiftInformation;
END$$

CREATE PROCEDURE UserShiftInformationUpdate(IN fk_UserShiftInformation INT, IN ShiftStart DATETIME, IN ShiftEnd DATETIME,
                                            IN Narrative LONGTEXT, IN StartMiles INT, IN EndMiles INT)
BEGIN
    UPDATE UserShiftInformation s
       SET s.ShiftStart = ShiftStart, s.ShiftEnd = ShiftEnd, s.Narrative = Narrative,
           s.StartMiles = StartMiles, s.EndMiles = EndMiles
     WHERE s.pk_UserShiftInformation = fk_UserShiftInformation;
END$$

CREATE PROCEDURE UserShiftInformationDelete(IN fk_User INT, IN fk_UserShiftInformation INT)
BEGIN
    UPDATE UserShiftInformation s SET s.IsDeleted = 1 WHERE s.pk_UserShiftInformation = fk_UserShiftInformation;
END$$

-- The group's active questions with this shift's answers: id, type, question, required, answer.
CREATE PROCEDURE UserShiftQuestionList(IN fk_User INT, IN fk_Group INT, IN fk_UserShiftInformation INT)
BEGIN
    SELECT q.pk_ShiftQuestion, q.QuestionType, q.Question, q.IsRequired, a.Answer
      FROM ShiftQuestion q
      LEFT JOIN ShiftAnswer a ON a.fk_Question = q.pk_ShiftQuestion AND a.fk_UserShiftInformation = fk_UserShiftInformation
     WHERE q.fk_Group = fk_Group AND q.IsActive = 1
     ORDER BY q.pk_ShiftQuestion;
END$$

CREATE PROCEDURE ShiftQuestionsAndAnswersInsert(IN fk_User INT, IN fk_UserShiftInformation INT, IN fk_Question INT, IN Answer VARCHAR(100))
BEGIN
    INSERT INTO ShiftAnswer (fk_UserShiftInformation, fk_Question, Answer) VALUES (fk_UserShiftInformation, fk_Question, Answer)
        ON DUPLICATE KEY UPDATE Answer = VALUES(Answer);
END$$

CREATE PROCEDURE ShiftQuestionsAndAnswersClear(IN fk_User INT, IN fk_UserShiftInformation INT)
BEGIN
    DELETE FROM ShiftAnswer WHERE ShiftAnswer.fk_UserShiftInformation = fk_UserShiftInformation;
END$$

-- Returns the new group shift entry's id.
CREATE PROCEDURE GroupShiftInformationInsert(IN fk_user INT, IN fk_Group INT, IN ShiftStart DATETIME, IN Narrative LONGTEXT,
                                             IN RecordDate DATETIME, IN ShiftEnd DATETIME)
BEGIN
    INSERT INTO GroupShiftInformation (fk_Group, fk_User, ShiftStart, ShiftEnd, Narrative, RecordDate)
    VALUES (fk_Group, fk_user, ShiftStart, ShiftEnd, Narrative, IFNULL(RecordDate, NOW(3)));
    SELECT CAST(LAST_INSERT_ID() AS INT) AS pk_GroupShiftInformation;
END$$

CREATE PROCEDURE GroupShiftInformationUpdate(IN fk_GroupShiftInformation INT, IN ShiftStart DATETIME, IN Narrative LONGTEXT, IN fk_User INT,
                                             IN ShiftEnd DATETIME)
BEGIN
    UPDATE GroupShiftInformation g SET g.ShiftStart = ShiftStart, g.ShiftEnd = IFNULL(ShiftEnd, g.ShiftEnd), g.Narrative = Narrative
     WHERE g.pk_GroupShiftInformation = fk_GroupShiftInformation;
END$$

-- Daily events --------------------------------------------------------------------------------------

-- Returns the new event's id.
CREATE PROCEDURE UserDailyEventInsert(IN fk_User INT, IN fk_Officer INT, IN fk_ActivityType INT, IN EventStart DATETIME,
                                      IN EventEnd DATETIME, IN fk_Location INT, IN StreetNumber VARCHAR(20), IN fk_Direction INT,
                                      IN Street VARCHAR(100), IN fk_StreetType INT, IN Apartment VARCHAR(50), IN Note VARCHAR(6000),
                                      IN fk_group INT, IN RecordDate DATETIME, IN fk_Report CHAR(36))
BEGIN
    INSERT INTO UserDailyEvent (fk_User, fk_Officer, fk_Group, fk_ActivityType, EventStart, EventEnd, fk_Location, StreetNumber,
                                fk_Direction, Street, fk_StreetType, Apartment, Note, fk_Report, RecordDate)
    VALUES (fk_User, fk_Officer, fk_group, fk_ActivityType, EventStart, EventEnd, fk_Location, StreetNumber,
            fk_Direction, Street, fk_StreetType, Apartment, Note, fk_Report, IFNULL(RecordDate, NOW(3)));
    SELECT CAST(LAST_INSERT_ID() AS INT) AS pk_UserDailyEvent;
END$$

CREATE PROCEDURE UserDailyEventUpdate(IN fk_User INT, IN fk_Officer INT, IN pk_UserDailyEvent INT, IN fk_ActivityType INT,
                                      IN EventStart DATETIME, IN EventEnd DATETIME, IN fk_Location INT, IN StreetNumber VARCHAR(20),
                                      IN fk_Direction INT, IN Street VARCHAR(100), IN fk_StreetType INT, IN Apartment VARCHAR(50),
                                      IN Note VARCHAR(6000), IN fk_Report CHAR(36))
BEGIN
    UPDATE UserDailyEvent e
       SET e.fk_Officer = fk_Officer, e.fk_ActivityType = fk_ActivityType, e.EventStart = EventStart, e.EventEnd = EventEnd,
           e.fk_Location = fk_Location, e.StreetNumber = StreetNumber, e.fk_Direction = fk_Direction, e.Street = Street,
           e.fk_StreetType = fk_StreetType, e.Apartment = Apartment, e.Note = Note, e.fk_Report = fk_Report
     WHERE e.pk_UserDailyEvent = pk_UserDailyEvent;
END$$

CREATE PROCEDURE UserDailyEventDelete(IN fk_User INT, IN fk_UserDailyevent INT)
BEGIN
    UPDATE UserDailyEvent e SET e.IsDeleted = 1 WHERE e.pk_UserDailyEvent = fk_UserDailyevent;
END$$

-- Case reports --------------------------------------------------------------------------------------

-- CaseReportMainOffline.LoadExistingCaseReport reads the record date first, the rest by name.
CREATE PROCEDURE CaseReportGet(IN fk_User INT, IN pk_Report CHAR(36))
BEGIN
    SELECT r.RecordDate, c.DateReported, c.OccurredBefore, c.OccurredAfter, c.fk_Location, c.StreetNumber, c.fk_Direction,
           c.Street, c.fk_StreetType, c.Apartment, IFNULL(c.fk_Disposition, -1) AS fk_Disposition, c.IsDomesticViolence,
           c.IsJuvenileRelated, c.IsConfidential, r.ReferenceNumber, r.ReferenceNumber AS TrackingNumber, c.IsHateCrime,
           c.fk_UcrIncidentCode, c.fk_UcrExceptionalClearCode, c.fk_UcrDispositionCode, IFNULL(c.Synopsis, '') AS Synopsis,
           c.IsAlarmRelated, c.IsDamageRelated, c.IsFireRelated, c.IsInjuryRelated, c.IsTheftRelated,
           c.fk_SupervisorOnDuty, c.IsSupervisorNotified, c.fk_Investigation, r.fk_Group, r.fk_ReportStatus,
           c.Recorder, c.Prefix, c.Reference, g.`Group` AS GroupName,
           TRIM(CONCAT(IFNULL(p.LastName, u.`User`), IF(p.FirstName IS NULL, '', CONCAT(', ', p.FirstName)))) AS RecorderName
      FROM Report r
      LEFT JOIN CaseReport c ON c.fk_Report = r.pk_Report
      LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
      LEFT JOIN `User` u ON u.pk_User = IFNULL(c.Recorder, r.fk_User)
      LEFT JOIN Person p ON p.pk_Person = u.fk_Person
     WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE CaseReportUpdate(IN fk_User INT, IN pk_Report CHAR(36), IN TimeReported DATETIME, IN OccurredAfterTime DATETIME,
                                  IN OccurredBeforeTime DATETIME, IN fk_disposition INT, IN fk_Status INT, IN fk_Location INT,
                                  IN StreetNumber VARCHAR(20), IN fk_Direction INT, IN street VARCHAR(50), IN fk_StreetType INT,
                                  IN Apartment VARCHAR(20), IN IsDomesticViolence BOOLEAN, IN IsConfidential BOOLEAN,
                                  IN IsJuvenile BOOLEAN, IN ReferenceNumber VARCHAR(20), IN fk_UcrDispositionCode INT,
                                  IN fk_UcrExceptionalClearCode INT, IN fk_UcrIncidentCode INT, IN Synopsis VARCHAR(500),
                                  IN IsAlarmRelated BOOLEAN, IN IsDamageRelated BOOLEAN, IN IsFireRelated BOOLEAN,
                                  IN IsInjuryRelated BOOLEAN, IN IsTheftRelated BOOLEAN, IN fk_SupervisorOnDuty INT,
                                  IN IsSupervisorNotified BOOLEAN, IN IsHateCrime BOOLEAN, IN RecordDate DATETIME,
                                  IN Recorder INT, IN Prefix VARCHAR(50), IN Reference VARCHAR(50))
BEGIN
    INSERT INTO CaseReport (fk_Report) VALUES (pk_Report) ON DUPLICATE KEY UPDATE fk_Report = fk_Report;
    UPDATE CaseReport c
       SET c.DateReported = TimeReported, c.OccurredAfter = OccurredAfterTime, c.OccurredBefore = OccurredBeforeTime,
           c.fk_Disposition = fk_disposition, c.fk_Location = fk_Location, c.StreetNumber = StreetNumber,
           c.fk_Direction = fk_Direction, c.Street = street, c.fk_StreetType = fk_StreetType, c.Apartment = Apartment,
           c.IsDomesticViolence = IsDomesticViolence, c.IsConfidential = IsConfidential, c.IsJuvenileRelated = IsJuvenile,
           c.fk_UcrDispositionCode = fk_UcrDispositionCode, c.fk_UcrExceptionalClearCode = fk_UcrExceptionalClearCode,
           c.fk_UcrIncidentCode = fk_UcrIncidentCode, c.Synopsis = Synopsis, c.IsAlarmRelated = IsAlarmRelated,
           c.IsDamageRelated = IsDamageRelated, c.IsFireRelated = IsFireRelated, c.IsInjuryRelated = IsInjuryRelated,
           c.IsTheftRelated = IsTheftRelated, c.fk_SupervisorOnDuty = fk_SupervisorOnDuty,
           c.IsSupervisorNotified = IsSupervisorNotified, c.IsHateCrime = IsHateCrime,
           c.Prefix = IFNULL(Prefix, c.Prefix), c.Reference = IFNULL(Reference, c.Reference),
           c.Recorder = IFNULL(Recorder, c.Recorder)
     WHERE c.fk_Report = pk_Report;
    UPDATE Report r
       SET r.fk_ReportStatus = IFNULL(fk_Status, r.fk_ReportStatus), r.RecordDate = IFNULL(RecordDate, r.RecordDate),
           r.ReferenceNumber = IFNULL(ReferenceNumber, r.ReferenceNumber)
     WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE CaseReportDelete(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    UPDATE CaseReport c SET c.IsDeleted = 1 WHERE c.fk_Report = fk_Report;
END$$

-- Case report sections: Get returns the row by column name, Update writes the whole row.

CREATE PROCEDURE AlarmInfoReportGet(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    -- Unset text reads as empty and an unset choice as -1 ("none"), as the pages load them.
    SELECT x.fk_Report, IFNULL(x.AlarmTrigger, '') AS AlarmTrigger,
           IFNULL(x.AlarmLocation, '') AS AlarmLocation, IFNULL(x.fk_AlarmType, -1) AS fk_AlarmType,
           IFNULL(x.fk_AlarmStarter, -1) AS fk_AlarmStarter, IFNULL(x.fk_Keyholder, -1) AS fk_Keyholder,
           x.KeyholderArrivalTime, x.KeyholderLeftTime, x.OfficerArrivalTime,
           IFNULL(x.fk_KeyholderIdType, -1) AS fk_KeyholderIdType, IFNULL(x.KeyholderId, '') AS KeyholderId,
           x.FalseAlarm
      FROM AlarmInfoReport x WHERE x.fk_Report = fk_Report;
END$$

CREATE PROCEDURE AlarmInfoReportUpdate(IN fk_User INT,
    IN fk_Report CHAR(36),
    IN AlarmTrigger VARCHAR(200),
    IN AlarmLocation VARCHAR(200),
    IN fk_AlarmType INT,
    IN fk_AlarmStarter INT,
    IN fk_Keyholder INT,
    IN KeyholderArrivalTime DATETIME,
    IN KeyholderLeftTime DATETIME,
    IN OfficerArrivalTime DATETIME,
    IN fk_KeyholderIdType INT,
    IN KeyholderId VARCHAR(100),
    IN FalseAlarm BOOLEAN)
BEGIN
    INSERT INTO AlarmInfoReport (fk_Report, AlarmTrigger, AlarmLocation, fk_AlarmType, fk_AlarmStarter, fk_Keyholder, KeyholderArrivalTime, KeyholderLeftTime, OfficerArrivalTime, fk_KeyholderIdType, KeyholderId, FalseAlarm)
    VALUES (fk_Report, AlarmTrigger, AlarmLocation, fk_AlarmType, fk_AlarmStarter, fk_Keyholder, KeyholderArrivalTime, KeyholderLeftTime, OfficerArrivalTime, fk_KeyholderIdType, KeyholderId, FalseAlarm)
    ON DUPLICATE KEY UPDATE
        AlarmTrigger = VALUES(AlarmTrigger),
        AlarmLocation = VALUES(AlarmLocation),
        fk_AlarmType = VALUES(fk_AlarmType),
        fk_AlarmStarter = VALUES(fk_AlarmStarter),
        fk_Keyholder = VALUES(fk_Keyholder),
        KeyholderArrivalTime = VALUES(KeyholderArrivalTime),
        KeyholderLeftTime = VALUES(KeyholderLeftTime),
        OfficerArrivalTime = VALUES(OfficerArrivalTime),
        fk_KeyholderIdType = VALUES(fk_KeyholderIdType),
        KeyholderId = VALUES(KeyholderId),
        FalseAlarm = VALUES(FalseAlarm);
END$$

CREATE PROCEDURE DamageInfoReportGet(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    -- Unset text reads as empty and an unset choice as -1 ("none"), as the pages load them.
    SELECT x.fk_Report, IFNULL(x.DamageLocation, '') AS DamageLocation,
           IFNULL(x.DamagedItems, '') AS DamagedItems, x.EstDamageAmount,
           IFNULL(x.SourceOfDamage, '') AS SourceOfDamage,
           IFNULL(x.fk_PersonResponsible, -1) AS fk_PersonResponsible, x.WasDamageOnPurpose
      FROM DamageInfoReport x WHERE x.fk_Report = fk_Report;
END$$

CREATE PROCEDURE DamageInfoReportUpdate(IN fk_User INT,
    IN fk_Report CHAR(36),
    IN DamageLocation VARCHAR(100),
    IN DamagedItems VARCHAR(100),
    IN EstDamageAmount DECIMAL(19,4),
    IN SourceOfDamage VARCHAR(100),
    IN fk_PersonResponsible INT,
    IN WasDamageOnPurpose BOOLEAN)
BEGIN
    INSERT INTO DamageInfoReport (fk_Report, DamageLocation, DamagedItems, EstDamageAmount, SourceOfDamage, fk_PersonResponsible, WasDamageOnPurpose)
    VALUES (fk_Report, DamageLocation, DamagedItems, EstDamageAmount, SourceOfDamage, fk_PersonResponsible, WasDamageOnPurpose)
    ON DUPLICATE KEY UPDATE
        DamageLocation = VALUES(DamageLocation),
        DamagedItems = VALUES(DamagedItems),
        EstDamageAmount = VALUES(EstDamageAmount),
        SourceOfDamage = VALUES(SourceOfDamage),
        fk_PersonResponsible = VALUES(fk_PersonResponsible),
        WasDamageOnPurpose = VALUES(WasDamageOnPurpose);
END$$

CREATE PROCEDURE FireInfoReportGet(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    -- Unset text reads as empty and an unset choice as -1 ("none"), as the pages load them.
    SELECT x.fk_Report, IFNULL(x.IgnitionLocation, '') AS IgnitionLocation,
           IFNULL(x.IgnitionSource, '') AS IgnitionSource, IFNULL(x.fk_StructureType, -1) AS fk_StructureType,
           x.TimeFireControlled, x.TimeFireDeptArrived, x.TimeAllClear, x.EstDamageAmount,
           x.WasFireOutOnArrival, IFNULL(x.DamagedPropertyDesc, '') AS DamagedPropertyDesc,
           IFNULL(x.fk_PersonStartedFire, -1) AS fk_PersonStartedFire, x.IsArsonSuspected,
           IFNULL(x.fk_AlarmNature, -1) AS fk_AlarmNature, IFNULL(x.fk_AlarmMethod, -1) AS fk_AlarmMethod,
           IFNULL(x.fk_PersonReported, -1) AS fk_PersonReported, IFNULL(x.AlarmPoint, '') AS AlarmPoint,
           x.WasFireDeptNotified, x.WasSecurityDeptNotified, x.WasMaintenanceNotified, x.WasAnyoneInjured,
           IFNULL(x.DamagedItems, '') AS DamagedItems, x.ItemRepairRequestNeeded, x.ItemRepairSubmitDate,
           IFNULL(x.SmokeSource, '') AS SmokeSource, IFNULL(x.FireExtinguishedBy, '') AS FireExtinguishedBy,
           x.WasFireExtUsed, IFNULL(x.fk_FireExtType, -1) AS fk_FireExtType, x.WasFireExtCorrectType,
           x.WasFireExtReplaced, IFNULL(x.FireExtLocation, '') AS FireExtLocation, x.WasFirePreventable,
           IFNULL(x.HowWasFirePreventable, '') AS HowWasFirePreventable, x.IsOnCampus, x.RequiresTreatment,
           x.WereDeathsRelatedToFire, x.NoOfDeaths,
           x.IsOnCampus AS IsOnCampusStudentHousing, x.RequiresTreatment AS NumbersRequiringTreatment,
           x.WereDeathsRelatedToFire AS WereAnyDeaths, x.NoOfDeaths AS NumberOfDeaths
      FROM FireInfoReport x WHERE x.fk_Report = fk_Report;
END$$

CREATE PROCEDURE FireInfoReportUpdate(IN fk_User INT,
    IN fk_Report CHAR(36),
    IN IgnitionLocation VARCHAR(200),
    IN IgnitionSource VARCHAR(200),
    IN fk_StructureType INT,
    IN TimeFireControlled DATETIME,
    IN TimeFireDeptArrived DATETIME,
    IN TimeAllClear DATETIME,
    IN EstDamageAmount DECIMAL(19,4),
    IN WasFireOutOnArrival BOOLEAN,
    IN DamagedPropertyDesc VARCHAR(100),
    IN fk_PersonStartedFire INT,
    IN IsArsonSuspected BOOLEAN,
    IN fk_AlarmNature INT,
    IN fk_AlarmMethod INT,
    IN fk_PersonReported INT,
    IN AlarmPoint VARCHAR(100),
    IN WasFireDeptNotified BOOLEAN,
    IN WasSecurityDeptNotified BOOLEAN,
    IN WasMaintenanceNotified BOOLEAN,
    IN WasAnyoneInjured BOOLEAN,
    IN DamagedItems VARCHAR(100),
    IN ItemRepairRequestNeeded BOOLEAN,
    IN ItemRepairSubmitDate DATETIME,
    IN SmokeSource VARCHAR(100),
    IN FireExtinguishedBy VARCHAR(100),
    IN WasFireExtUsed BOOLEAN,
    IN fk_FireExtType INT,
    IN WasFireExtCorrectType BOOLEAN,
    IN WasFireExtReplaced BOOLEAN,
    IN FireExtLocation VARCHAR(100),
    IN WasFirePreventable BOOLEAN,
    IN HowWasFirePreventable VARCHAR(100),
    IN IsOnCampus BOOLEAN,
    IN RequiresTreatment INT,
    IN WereDeathsRelatedToFire BOOLEAN,
    IN NoOfDeaths INT)
BEGIN
    INSERT INTO FireInfoReport (fk_Report, IgnitionLocation, IgnitionSource, fk_StructureType, TimeFireControlled, TimeFireDeptArrived, TimeAllClear, EstDamageAmount, WasFireOutOnArrival, DamagedPropertyDesc, fk_PersonStartedFire, IsArsonSuspected, fk_AlarmNature, fk_AlarmMethod, fk_PersonReported, AlarmPoint, WasFireDeptNotified, WasSecurityDeptNotified, WasMaintenanceNotified, WasAnyoneInjured, DamagedItems, ItemRepairRequestNeeded, ItemRepairSubmitDate, SmokeSource, FireExtinguishedBy, WasFireExtUsed, fk_FireExtType, WasFireExtCorrectType, WasFireExtReplaced, FireExtLocation, WasFirePreventable, HowWasFirePreventable, IsOnCampus, RequiresTreatment, WereDeathsRelatedToFire, NoOfDeaths)
    VALUES (fk_Report, IgnitionLocation, IgnitionSource, fk_StructureType, TimeFireControlled, TimeFireDeptArrived, TimeAllClear, EstDamageAmount, WasFireOutOnArrival, DamagedPropertyDesc, fk_PersonStartedFire, IsArsonSuspected, fk_AlarmNature, fk_AlarmMethod, fk_PersonReported, AlarmPoint, WasFireDeptNotified, WasSecurityDeptNotified, WasMaintenanceNotified, WasAnyoneInjured, DamagedItems, ItemRepairRequestNeeded, ItemRepairSubmitDate, SmokeSource, FireExtinguishedBy, WasFireExtUsed, fk_FireExtType, WasFireExtCorrectType, WasFireExtReplaced, FireExtLocation, WasFirePreventable, HowWasFirePreventable, IsOnCampus, RequiresTreatment, WereDeathsRelatedToFire, NoOfDeaths)
    ON DUPLICATE KEY UPDATE
        IgnitionLocation = VALUES(IgnitionLocation),
        IgnitionSource = VALUES(IgnitionSource),
        fk_StructureType = VALUES(fk_StructureType),
        TimeFireControlled = VALUES(TimeFireControlled),
        TimeFireDeptArrived = VALUES(TimeFireDeptArrived),
        TimeAllClear = VALUES(TimeAllClear),
        EstDamageAmount = VALUES(EstDamageAmount),
        WasFireOutOnArrival = VALUES(WasFireOutOnArrival),
        DamagedPropertyDesc = VALUES(DamagedPropertyDesc),
        fk_PersonStartedFire = VALUES(fk_PersonStartedFire),
        IsArsonSuspected = VALUES(IsArsonSuspected),
        fk_AlarmNature = VALUES(fk_AlarmNature),
        fk_AlarmMethod = VALUES(fk_AlarmMethod),
        fk_PersonReported = VALUES(fk_PersonReported),
        AlarmPoint = VALUES(AlarmPoint),
        WasFireDeptNotified = VALUES(WasFireDeptNotified),
        WasSecurityDeptNotified = VALUES(WasSecurityDeptNotified),
        WasMaintenanceNotified = VALUES(WasMaintenanceNotified),
        WasAnyoneInjured = VALUES(WasAnyoneInjured),
        DamagedItems = VALUES(DamagedItems),
        ItemRepairRequestNeeded = VALUES(ItemRepairRequestNeeded),
        ItemRepairSubmitDate = VALUES(ItemRepairSubmitDate),
        SmokeSource = VALUES(SmokeSource),
        FireExtinguishedBy = VALUES(FireExtinguishedBy),
        WasFireExtUsed = VALUES(WasFireExtUsed),
        fk_FireExtType = VALUES(fk_FireExtType),
        WasFireExtCorrectType = VALUES(WasFireExtCorrectType),
        WasFireExtReplaced = VALUES(WasFireExtReplaced),
        FireExtLocation = VALUES(FireExtLocation),
        WasFirePreventable = VALUES(WasFirePreventable),
        HowWasFirePreventable = VALUES(HowWasFirePreventable),
        IsOnCampus = IFNULL(VALUES(IsOnCampus), FireInfoReport.IsOnCampus),
        RequiresTreatment = IFNULL(VALUES(RequiresTreatment), FireInfoReport.RequiresTreatment),
        WereDeathsRelatedToFire = IFNULL(VALUES(WereDeathsRelatedToFire), FireInfoReport.WereDeathsRelatedToFire),
        NoOfDeaths = IFNULL(VALUES(NoOfDeaths), FireInfoReport.NoOfDeaths);
END$$

CREATE PROCEDURE InjuryInfoReportGet(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    -- Unset text reads as empty and an unset choice as -1 ("none"), as the pages load them.
    SELECT x.fk_Report, IFNULL(x.fk_SurfaceType, -1) AS fk_SurfaceType,
           IFNULL(x.SurfaceCondition, '') AS SurfaceCondition, IFNULL(x.ForeignMaterial, '') AS ForeignMaterial,
           IFNULL(x.fk_Lighting, -1) AS fk_Lighting, IFNULL(x.fk_Weather, -1) AS fk_Weather, IFNULL(x.Temperature, '') AS Temperature,
           IFNULL(x.ContributingFactors, '') AS ContributingFactors,
           IFNULL(x.fk_FirstAidOfficer, -1) AS fk_FirstAidOfficer,
           IFNULL(x.fk_SceneOfficer, -1) AS fk_SceneOfficer, x.WasWellLit, x.WasOffenderInvolved,
           IFNULL(x.fk_Offender, -1) AS fk_Offender, IFNULL(x.SurfaceDamage, '') AS SurfaceDamage,
           IFNULL(x.LocationOfInjury, '') AS LocationOfInjury,
           IFNULL(x.WellLitExplanation, '') AS WellLitExplanation, IFNULL(x.FirstAidGiven, '') AS FirstAidGiven,
           IFNULL(x.SceneNotExaminedExplain, '') AS SceneNotExaminedExplain, x.OfficerDispatchedDate,
           x.OfficerArrivedDate, IFNULL(x.OtherOfficers, '') AS OtherOfficers
      FROM InjuryInfoReport x WHERE x.fk_Report = fk_Report;
END$$

CREATE PROCEDURE InjuryInfoReportUpdate(IN fk_User INT,
    IN fk_Report CHAR(36),
    IN fk_SurfaceType INT,
    IN SurfaceCondition VARCHAR(250),
    IN ForeignMaterial VARCHAR(250),
    IN fk_Lighting INT,
    IN fk_Weather INT,
    IN Temperature INT,
    IN ContributingFactors TEXT,
    IN fk_FirstAidOfficer INT,
    IN fk_SceneOfficer INT,
    IN WasWellLit BOOLEAN,
    IN WasOffenderInvolved BOOLEAN,
    IN fk_Offender INT,
    IN SurfaceDamage VARCHAR(250),
    IN LocationOfInjury VARCHAR(100),
    IN WellLitExplanation VARCHAR(100),
    IN FirstAidGiven TEXT,
    IN SceneNotExaminedExplain VARCHAR(250),
    IN OfficerDispatchedDate DATETIME,
    IN OfficerArrivedDate DATETIME,
    IN OtherOfficers VARCHAR(500))
BEGIN
    INSERT INTO InjuryInfoReport (fk_Report, fk_SurfaceType, SurfaceCondition, ForeignMaterial, fk_Lighting, fk_Weather, Temperature, ContributingFactors, fk_FirstAidOfficer, fk_SceneOfficer, WasWellLit, WasOffenderInvolved, fk_Offender, SurfaceDamage, LocationOfInjury, WellLitExplanation, FirstAidGiven, SceneNotExaminedExplain, OfficerDispatchedDate, OfficerArrivedDate, OtherOfficers)
    VALUES (fk_Report, fk_SurfaceType, SurfaceCondition, ForeignMaterial, fk_Lighting, fk_Weather, Temperature, ContributingFactors, fk_FirstAidOfficer, fk_SceneOfficer, WasWellLit, WasOffenderInvolved, fk_Offender, SurfaceDamage, LocationOfInjury, WellLitExplanation, FirstAidGiven, SceneNotExaminedExplain, OfficerDispatchedDate, OfficerArrivedDate, OtherOfficers)
    ON DUPLICATE KEY UPDATE
        fk_SurfaceType = VALUES(fk_SurfaceType),
        SurfaceCondition = VALUES(SurfaceCondition),
        ForeignMaterial = VALUES(ForeignMaterial),
        fk_Lighting = VALUES(fk_Lighting),
        fk_Weather = VALUES(fk_Weather),
        Temperature = VALUES(Temperature),
        ContributingFactors = VALUES(ContributingFactors),
        fk_FirstAidOfficer = VALUES(fk_FirstAidOfficer),
        fk_SceneOfficer = VALUES(fk_SceneOfficer),
        WasWellLit = VALUES(WasWellLit),
        WasOffenderInvolved = VALUES(WasOffenderInvolved),
        fk_Offender = VALUES(fk_Offender),
        SurfaceDamage = VALUES(SurfaceDamage),
        LocationOfInjury = VALUES(LocationOfInjury),
        WellLitExplanation = VALUES(WellLitExplanation),
        FirstAidGiven = VALUES(FirstAidGiven),
        SceneNotExaminedExplain = VALUES(SceneNotExaminedExplain),
        OfficerDispatchedDate = IFNULL(VALUES(OfficerDispatchedDate), InjuryInfoReport.OfficerDispatchedDate),
        OfficerArrivedDate = IFNULL(VALUES(OfficerArrivedDate), InjuryInfoReport.OfficerArrivedDate),
        OtherOfficers = IFNULL(VALUES(OtherOfficers), InjuryInfoReport.OtherOfficers);
END$$

CREATE PROCEDURE TheftInfoReportGet(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    -- Unset text reads as empty and an unset choice as -1 ("none"), as the pages load them.
    SELECT x.fk_Report, IFNULL(x.fk_ApprehendedBy, -1) AS fk_ApprehendedBy, x.TimeSubjectEnteredOffice,
           x.TimeSubjectLeftOffice, x.MoneyOnPerson, IFNULL(x.fk_Subject, -1) AS fk_Subject,
           IFNULL(x.PoliceCaseNumber, '') AS PoliceCaseNumber,
           IFNULL(x.StolenItemDescription, '') AS StolenItemDescription, x.StolenItemValue,
           IFNULL(x.LocationOfConcealment, '') AS LocationOfConcealment, x.TimeOfConcealment,
           IFNULL(x.LocationOfApprehension, '') AS LocationOfApprehension, x.TimeOfApprehension,
           IFNULL(x.LocationFirstObserved, '') AS LocationFirstObserved, x.TimeFirstObserved, x.IsRetailTheft
      FROM TheftInfoReport x WHERE x.fk_Report = fk_Report;
END$$

CREATE PROCEDURE TheftInfoReportUpdate(IN fk_User INT,
    IN fk_Report CHAR(36),
    IN fk_ApprehendedBy INT,
    IN TimeSubjectEnteredOffice DATETIME,
    IN TimeSubjectLeftOffice DATETIME,
    IN MoneyOnPerson DECIMAL(19,4),
    IN fk_Subject INT,
    IN PoliceCaseNumber VARCHAR(30),
    IN StolenItemDescription VARCHAR(100),
    IN StolenItemValue DECIMAL(19,4),
    IN LocationOfConcealment VARCHAR(100),
    IN TimeOfConcealment DATETIME,
    IN LocationOfApprehension VARCHAR(100),
    IN TimeOfApprehension DATETIME,
    IN LocationFirstObserved VARCHAR(100),
    IN TimeFirstObserved DATETIME,
    IN IsRetailTheft BOOLEAN)
BEGIN
    INSERT INTO TheftInfoReport (fk_Report, fk_ApprehendedBy, TimeSubjectEnteredOffice, TimeSubjectLeftOffice, MoneyOnPerson, fk_Subject, PoliceCaseNumber, StolenItemDescription, StolenItemValue, LocationOfConcealment, TimeOfConcealment, LocationOfApprehension, TimeOfApprehension, LocationFirstObserved, TimeFirstObserved, IsRetailTheft)
    VALUES (fk_Report, fk_ApprehendedBy, TimeSubjectEnteredOffice, TimeSubjectLeftOffice, MoneyOnPerson, fk_Subject, PoliceCaseNumber, StolenItemDescription, StolenItemValue, LocationOfConcealment, TimeOfConcealment, LocationOfApprehension, TimeOfApprehension, LocationFirstObserved, TimeFirstObserved, IsRetailTheft)
    ON DUPLICATE KEY UPDATE
        fk_ApprehendedBy = VALUES(fk_ApprehendedBy),
        TimeSubjectEnteredOffice = VALUES(TimeSubjectEnteredOffice),
        TimeSubjectLeftOffice = VALUES(TimeSubjectLeftOffice),
        MoneyOnPerson = VALUES(MoneyOnPerson),
        fk_Subject = VALUES(fk_Subject),
        PoliceCaseNumber = VALUES(PoliceCaseNumber),
        StolenItemDescription = VALUES(StolenItemDescription),
        StolenItemValue = VALUES(StolenItemValue),
        LocationOfConcealment = VALUES(LocationOfConcealment),
        TimeOfConcealment = VALUES(TimeOfConcealment),
        LocationOfApprehension = VALUES(LocationOfApprehension),
        TimeOfApprehension = VALUES(TimeOfApprehension),
        LocationFirstObserved = VALUES(LocationFirstObserved),
        TimeFirstObserved = VALUES(TimeFirstObserved),
        IsRetailTheft = VALUES(IsRetailTheft);
END$$

-- Report menu ---------------------------------------------------------------------------------------

-- The report's sections: code, label.
CREATE PROCEDURE SubReportTypeList(IN fk_Report CHAR(36), IN fk_User INT)
BEGIN
    SELECT s.pk_SubReportType, IFNULL(s.CustomLabel, s.SubReportType) AS Label
      FROM Report r
      JOIN ReportTypeSection t ON t.fk_ReportType = r.fk_ReportType
      JOIN SubReportType s ON s.pk_SubReportType = t.fk_SubReportType
     WHERE r.pk_Report = fk_Report
     ORDER BY t.SortOrder;
END$$

CREATE PROCEDURE ReportNarrativeCount(IN fk_Report CHAR(36))
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM ReportNarrative n WHERE n.fk_Report = fk_Report;
END$$

CREATE PROCEDURE ReportDigitalMediaCount(IN fk_Report CHAR(36))
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM DigitalMedia d WHERE d.ParentID = fk_Report AND d.IsDeleted = 0;
END$$

CREATE PROCEDURE ReportNarrativeInsertOffline(IN fk_User INT, IN fk_Report CHAR(36), IN Narrative LONGTEXT, IN RecordDate DATETIME)
BEGIN
    INSERT INTO ReportNarrative (fk_Report, fk_User, Narrative, RecordDate) VALUES (fk_Report, fk_User, Narrative, IFNULL(RecordDate, NOW(3)));
END$$

-- The report's latest narrative gets the new text.
CREATE PROCEDURE ReportNarrativeUpdateOffline(IN fk_User INT, IN fk_Report CHAR(36), IN Narrative LONGTEXT, IN Version INT)
BEGIN
    UPDATE ReportNarrative n SET n.Narrative = Narrative, n.Version = IFNULL(Version, n.Version + 1)
     WHERE n.fk_Report = fk_Report ORDER BY n.pk_ReportNarrative DESC LIMIT 1;
END$$

-- The offline module master's menus ---------------------------------------------------------------

-- Module id, label, name.
CREATE PROCEDURE ModuleMenuListGet(IN fk_user INT)
BEGIN
    SELECT m.pk_Module, m.Module AS CustomLabel, m.Module FROM Module m WHERE m.IsEnabled = 1 ORDER BY m.pk_Module;
END$$

-- Report type id, label, name (ReportType is db/005-controls.sql's).
CREATE PROCEDURE ReportTypeList(IN input INT)
BEGIN
    SELECT t.pk_ReportType, t.ReportType AS CustomLabel, t.ReportType FROM ReportType t ORDER BY t.ReportType;
END$$

-- The report types that can be written offline: id, name.
CREATE PROCEDURE ReportTypeForReportingList(IN input INT)
BEGIN
    SELECT t.pk_ReportType, t.ReportType FROM ReportType t WHERE t.HasOfflineSupport = 1 ORDER BY t.ReportType;
END$$

-- Non-zero when the user reviews reports in any group.
CREATE PROCEDURE ReviewIsReviewer(IN fk_User INT)
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM Reviewer r WHERE r.fk_User = fk_User;
END$$

-- The user's reports in progress, the reports waiting in review at a level the user reviews in
-- that group, and the user's completed reports.
CREATE PROCEDURE UserReportCount(IN fk_User INT, OUT ReportsToComplete INT, OUT ReportsForReview INT, OUT ReportsCompleted INT)
BEGIN
    SELECT COUNT(*) INTO ReportsToComplete FROM Report r
     WHERE r.fk_User = fk_User AND r.fk_ReportStatus = 102 AND r.IsIssuedInError = 0;
    SELECT COUNT(*) INTO ReportsForReview FROM Report r
      JOIN ReviewReport v ON v.fk_Report = r.pk_Report
      JOIN Reviewer w ON w.fk_Group = r.fk_Group AND w.ReviewLevel = v.ReviewLevel AND w.fk_User = fk_User;
    SELECT COUNT(*) INTO ReportsCompleted FROM Report r
     WHERE r.fk_User = fk_User AND r.fk_ReportStatus = 110;
END$$

-- The user's open tasks (Task is db/003-shell.sql's).
CREATE PROCEDURE TaskCountByUser(IN fk_User INT)
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM Task k WHERE k.fk_User = fk_User AND k.IsComplete = 0;
END$$

-- Case report lists ---------------------------------------------------------------------------------

CREATE PROCEDURE ReportIncidentInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_IncidentType INT, IN IsAttempted BOOLEAN)
BEGIN
    INSERT INTO ReportIncident (fk_Report, fk_IncidentType, IsAttempted) VALUES (fk_Report, fk_IncidentType, IsAttempted)
        ON DUPLICATE KEY UPDATE IsAttempted = VALUES(IsAttempted);
    SELECT fk_IncidentType;
END$$

CREATE PROCEDURE ReportIncidentDelete(IN fk_User INT, IN fk_Report CHAR(36), IN fk_IncidentType INT)
BEGIN
    DELETE FROM ReportIncident WHERE ReportIncident.fk_Report = fk_Report AND ReportIncident.fk_IncidentType = fk_IncidentType;
END$$

CREATE PROCEDURE IncidentCostInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_IncidentCostItem INT, IN ItemCost VARCHAR(20))
BEGIN
    INSERT INTO IncidentCost (fk_Report, fk_IncidentCostItem, ItemCost) VALUES (fk_Report, fk_IncidentCostItem, ItemCost);
    SELECT LAST_INSERT_ID();
END$$

CREATE PROCEDURE IncidentCostDelete(IN fk_User INT, IN pk_IncidentCost INT)
BEGIN
    DELETE FROM IncidentCost WHERE IncidentCost.pk_IncidentCost = pk_IncidentCost;
END$$

CREATE PROCEDURE ReportHateCrimeInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_HateCrimeType INT)
BEGIN
    INSERT IGNORE INTO ReportHateCrime (fk_Report, fk_HateCrimeType) VALUES (fk_Report, fk_HateCrimeType);
END$$

CREATE PROCEDURE ReportHateCrimeDelete(IN fk_User INT, IN fk_Report CHAR(36), IN fk_HateCrimeType INT)
BEGIN
    DELETE FROM ReportHateCrime WHERE ReportHateCrime.fk_Report = fk_Report AND ReportHateCrime.fk_HateCrimeType = fk_HateCrimeType;
END$$

CREATE PROCEDURE ReportTheftObserverInsert(IN fk_User INT, IN fk_Officer INT, IN fk_Report CHAR(36))
BEGIN
    INSERT IGNORE INTO ReportTheftObserver (fk_Report, fk_Officer) VALUES (fk_Report, fk_Officer);
END$$

CREATE PROCEDURE ReportTheftObserverDelete(IN fk_User INT, IN fk_Officer INT, IN fk_Report CHAR(36))
BEGIN
    DELETE FROM ReportTheftObserver WHERE ReportTheftObserver.fk_Report = fk_Report AND ReportTheftObserver.fk_Officer = fk_Officer;
END$$

CREATE PROCEDURE ReportRecordDateUpdate(IN pk_Report CHAR(36), IN RecordDate DATETIME)
BEGIN
    UPDATE Report r SET r.RecordDate = RecordDate WHERE r.pk_Report = pk_Report;
END$$

-- The addresses for the report's incident types, separated by ';' (NULL when there are none).
CREATE PROCEDURE ReportIncidentEmailAddressesGet(IN pk_Report CHAR(36), IN GetFinish BOOLEAN)
BEGIN
    SELECT GROUP_CONCAT(DISTINCT e.EmailAddress SEPARATOR ';') AS EmailAddresses
      FROM ReportIncident i JOIN IncidentTypeEmail e ON e.fk_IncidentType = i.fk_IncidentType
     WHERE i.fk_Report = pk_Report AND e.IsFinish = IFNULL(GetFinish, 1);
END$$

-- Citations -----------------------------------------------------------------------------------------

CREATE PROCEDURE CitationReportUpdate(IN fk_User INT, IN pk_Report CHAR(36), IN ActivityTime DATETIME, IN fk_Status INT,
                                      IN fk_Location INT, IN StreetNumber VARCHAR(20), IN fk_Direction INT, IN street VARCHAR(50),
                                      IN fk_StreetType INT, IN Apartment VARCHAR(20), IN ReferenceNumber VARCHAR(20),
                                      IN fk_Statute INT, IN fk_disposition INT, IN DueDate DATETIME, IN IsWarning BOOLEAN,
                                      IN FineAmount DECIMAL(19,4), IN PermitNumber VARCHAR(50), IN RecordDate DATETIME,
                                      IN fk_TrafficStop CHAR(36))
BEGIN
    INSERT INTO CitationReport (fk_Report, ActivityTime, fk_Location, StreetNumber, fk_Direction, Street, fk_StreetType,
                                Apartment, fk_Statute, fk_Disposition, DueDate, IsWarning, FineAmount, PermitNumber, fk_TrafficStop)
    VALUES (pk_Report, ActivityTime, fk_Location, StreetNumber, fk_Direction, street, fk_StreetType,
            Apartment, fk_Statute, fk_disposition, DueDate, IFNULL(IsWarning, 0), FineAmount, PermitNumber, fk_TrafficStop)
    ON DUPLICATE KEY UPDATE ActivityTime = VALUES(ActivityTime), fk_Location = VALUES(fk_Location),
        StreetNumber = VALUES(StreetNumber), fk_Direction = VALUES(fk_Direction), Street = VALUES(Street),
        fk_StreetType = VALUES(fk_StreetType), Apartment = VALUES(Apartment), fk_Statute = VALUES(fk_Statute),
        fk_Disposition = VALUES(fk_Disposition), DueDate = VALUES(DueDate), IsWarning = VALUES(IsWarning),
        FineAmount = VALUES(FineAmount), PermitNumber = VALUES(PermitNumber), fk_TrafficStop = VALUES(fk_TrafficStop);
    UPDATE Report r
       SET r.fk_ReportStatus = IFNULL(fk_Status, r.fk_ReportStatus), r.RecordDate = IFNULL(RecordDate, r.RecordDate),
           r.ReferenceNumber = IFNULL(ReferenceNumber, r.ReferenceNumber)
     WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE CitationPaid(IN fk_User INT, IN pk_Report CHAR(36))
BEGIN
    INSERT INTO CitationPayment (fk_Report, IsPaid, fk_User) VALUES (pk_Report, 1, fk_User)
        ON DUPLICATE KEY UPDATE IsPaid = 1, fk_User = VALUES(fk_User), RecordDate = NOW(3);
END$$

CREATE PROCEDURE CitationUnPaid(IN fk_User INT, IN pk_Report CHAR(36))
BEGIN
    INSERT INTO CitationPayment (fk_Report, IsPaid, fk_User) VALUES (pk_Report, 0, fk_User)
        ON DUPLICATE KEY UPDATE IsPaid = 0, fk_User = VALUES(fk_User), RecordDate = NOW(3);
END$$

CREATE PROCEDURE CitationCancel(IN fk_User INT, IN pk_Report CHAR(36))
BEGIN
    INSERT INTO CitationPayment (fk_Report, IsCancelled, fk_User) VALUES (pk_Report, 1, fk_User)
        ON DUPLICATE KEY UPDATE IsCancelled = 1, fk_User = VALUES(fk_User), RecordDate = NOW(3);
END$$

CREATE PROCEDURE ReportViolationInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_Violation INT, IN FineAmount DECIMAL(19,4))
BEGIN
    INSERT INTO ReportViolation (fk_Report, fk_Violation, FineAmount) VALUES (fk_Report, fk_Violation, FineAmount);
END$$

-- Clery ---------------------------------------------------------------------------------------------

-- Five results: the report's Clery row (fk_CleryIncident, IsCleryReviewed) twice, as ReportMenuOffline
-- reads the first and the Clery popup the second; the incident; its offenders; its crimes.
CREATE PROCEDURE ReportCleryInfoGet(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    DECLARE incident INT DEFAULT (SELECT c.fk_CleryIncident FROM ReportClery c WHERE c.fk_Report = fk_Report);
    SELECT incident AS fk_CleryIncident, IFNULL((SELECT c.IsCleryReviewed FROM ReportClery c WHERE c.fk_Report = fk_Report), 0) AS IsCleryReviewed;
    SELECT incident AS fk_CleryIncident, IFNULL((SELECT c.IsCleryReviewed FROM ReportClery c WHERE c.fk_Report = fk_Report), 0) AS IsCleryReviewed;
    SELECT i.* FROM CleryIncident i WHERE i.pk_CleryIncident = incident;
    SELECT o.* FROM CleryIncidentOffender o WHERE o.fk_CleryIncident = incident ORDER BY o.pk_CleryIncidentOffender;
    SELECT k.pk_CleryIncidentCrime, k.CrimeCode, k.CrimeDesc, ct.CleryCrimeType AS CrimeCodeDesc
      FROM CleryIncidentCrime k LEFT JOIN CleryCrimeType ct ON ct.pk_CleryCrimeType = k.CrimeCode
     WHERE k.fk_CleryIncident = incident ORDER BY k.pk_CleryIncidentCrime;
END$$

-- Returns the new incident's id, which becomes the report's Clery incident.
CREATE PROCEDURE ReportCleryIncidentInsert(IN fk_User INT, IN fk_Report CHAR(36), IN IsRaceRelated BOOLEAN, IN IsSexualOrientRelated BOOLEAN,
                                           IN IsGenderRelated BOOLEAN, IN IsEthnicityRelated BOOLEAN, IN IsReligionRelated BOOLEAN,
                                           IN IsDisabilityRelated BOOLEAN, IN IsStudentHousing BOOLEAN, IN LocationCode INT, IN IsOther BOOLEAN)
BEGIN
    INSERT INTO CleryIncident (fk_Report, IsRaceRelated, IsSexualOrientRelated, IsGenderRelated, IsEthnicityRelated, IsReligionRelated,
                               IsDisabilityRelated, IsStudentHousing, LocationCode, IsOther)
    VALUES (fk_Report, IsRaceRelated, IsSexualOrientRelated, IsGenderRelated, IsEthnicityRelated, IsReligionRelated,
            IsDisabilityRelated, IsStudentHousing, LocationCode, IsOther);
    INSERT INTO ReportClery (fk_Report, fk_CleryIncident) VALUES (fk_Report, LAST_INSERT_ID())
        ON DUPLICATE KEY UPDATE fk_CleryIncident = VALUES(fk_CleryIncident);
    SELECT CAST(LAST_INSERT_ID() AS INT) AS pk_CleryIncident;
END$$

CREATE PROCEDURE ReportCleryIncidentUpdate(IN fk_User INT, IN fk_Report CHAR(36), IN pk_CleryIncident INT, IN IsRaceRelated BOOLEAN,
                                           IN IsSexualOrientRelated BOOLEAN, IN IsGenderRelated BOOLEAN, IN IsEthnicityRelated BOOLEAN,
                                           IN IsReligionRelated BOOLEAN, IN IsDisabilityRelated BOOLEAN, IN IsStudentHousing BOOLEAN,
                                           IN LocationCode INT, IN IsOther BOOLEAN)
BEGIN
    UPDATE CleryIncident i
       SET i.IsRaceRelated = IsRaceRelated, i.IsSexualOrientRelated = IsSexualOrientRelated, i.IsGenderRelated = IsGenderRelated,
           i.IsEthnicityRelated = IsEthnicityRelated, i.IsReligionRelated = IsReligionRelated,
           i.IsDisabilityRelated = IsDisabilityRelated, i.IsStudentHousing = IsStudentHousing, i.LocationCode = LocationCode,
           i.IsOther = IsOther
     WHERE i.pk_CleryIncident = pk_CleryIncident;
END$$

CREATE PROCEDURE ReportCleryUpdate(IN fk_User INT, IN fk_Report CHAR(36), IN fk_CleryIncident INT, IN IsCleryReviewed BOOLEAN)
BEGIN
    INSERT INTO ReportClery (fk_Report, fk_CleryIncident, IsCleryReviewed) VALUES (fk_Report, fk_CleryIncident, IFNULL(IsCleryReviewed, 0))
        ON DUPLICATE KEY UPDATE fk_CleryIncident = VALUES(fk_CleryIncident), IsCleryReviewed = VALUES(IsCleryReviewed);
END$$

CREATE PROCEDURE CleryIncidentOffenderInsert(IN fk_User INT, IN fk_CleryIncident INT, IN IsAlchArrest BOOLEAN, IN IsAlchRefer BOOLEAN,
                                             IN IsDrugArrest BOOLEAN, IN IsDrugRefer BOOLEAN, IN IsWeaponArrest BOOLEAN, IN IsWeaponRefer BOOLEAN)
BEGIN
    INSERT INTO CleryIncidentOffender (fk_CleryIncident, IsAlchArrest, IsAlchRefer, IsDrugArrest, IsDrugRefer, IsWeaponArrest, IsWeaponRefer)
    VALUES (fk_CleryIncident, IsAlchArrest, IsAlchRefer, IsDrugArrest, IsDrugRefer, IsWeaponArrest, IsWeaponRefer);
END$$

CREATE PROCEDURE CleryIncidentOffenderClear(IN fk_User INT, IN fk_CleryIncident INT)
BEGIN
    DELETE FROM CleryIncidentOffender WHERE CleryIncidentOffender.fk_CleryIncident = fk_CleryIncident;
END$$

CREATE PROCEDURE CleryIncidentCrimeInsert(IN fk_User INT, IN fk_CleryIncident INT, IN CrimeCode INT, IN CrimeDesc VARCHAR(100))
BEGIN
    INSERT INTO CleryIncidentCrime (fk_CleryIncident, CrimeCode, CrimeDesc) VALUES (fk_CleryIncident, CrimeCode, CrimeDesc);
END$$

CREATE PROCEDURE CleryIncidentCrimeClear(IN fk_User INT, IN fk_CleryIncident INT)
BEGIN
    DELETE FROM CleryIncidentCrime WHERE CleryIncidentCrime.fk_CleryIncident = fk_CleryIncident;
END$$

-- Vehicle and ReportAgency are db/002-dispatch.sql's.
CREATE PROCEDURE ReportVehicleCount(IN fk_Report CHAR(36))
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM Vehicle v WHERE v.fk_Report = fk_Report;
END$$

-- Read by position: id, plate, plate state, VIN, make, style, color, plate expiration, model, year.
CREATE PROCEDURE ReportVehicleList(IN fk_Report CHAR(36))
BEGIN
    SELECT v.pk_Vehicle, v.Plate, v.PlateState, v.VIN, v.fk_VehicleMake, v.fk_VehicleStyle, v.fk_VehicleColor,
           v.PlateExpiration, v.Model, v.VehicleYear
      FROM Vehicle v WHERE v.fk_Report = fk_Report ORDER BY v.pk_Vehicle;
END$$

CREATE PROCEDURE ReportAgencyCount(IN fk_Report CHAR(36))
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM ReportAgency a WHERE a.fk_Report = fk_Report;
END$$

-- Messages and digital media ------------------------------------------------------------------------

CREATE PROCEDURE UserMessageInsert(IN fk_UserSender INT, IN fk_Report CHAR(36), IN MessageReason INT,
                                   IN humanMessage VARCHAR(8000), IN fk_ToUser INT, IN isPriority BOOLEAN,
                                   IN MessageDateSent DATETIME)
BEGIN
    INSERT INTO UserMessage (fk_UserSender, fk_ToUser, fk_Report, MessageReason, HumanMessage, IsPriority, SentDate)
    VALUES (fk_UserSender, fk_ToUser, fk_Report, MessageReason, humanMessage, IFNULL(isPriority, 0), IFNULL(MessageDateSent, NOW(3)));
END$$

-- ReportSync.UpdatedigitalMedia: a synced file's new title and description.
CREATE PROCEDURE DigitalMediaUpdate(IN fk_User INT, IN pk_DigitalMedia CHAR(36), IN Detail VARCHAR(200), IN title VARCHAR(50))
BEGIN
    UPDATE DigitalMedia d SET d.Detail = Detail, d.Title = title WHERE d.pk_DigitalMedia = pk_DigitalMedia;
END$$

DELIMITER ;

-- ReportSync's sync of offline report items ----------------------------------------------------------
-- Tables of the items an offline report brings: animals (and their cautions), property items, a
-- contact's arrest, injury, trespass and restraining-order details and the force officers used on
-- it (trespass details and the people list are db/003-entities.sql's). Vehicle is db/002-dispatch.sql's table; the offline vehicle screen's tow, damage and
-- insurance fields are added to it here.

ALTER TABLE Vehicle
  ADD COLUMN IF NOT EXISTS IsVehicleTowed BOOLEAN NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS TowAddress VARCHAR(200) NULL,
  ADD COLUMN IF NOT EXISTS TowTruckCompany VARCHAR(100) NULL,
  ADD COLUMN IF NOT EXISTS TowTruckPlate VARCHAR(20) NULL,
  ADD COLUMN IF NOT EXISTS TowTruckDriver VARCHAR(100) NULL,
  ADD COLUMN IF NOT EXISTS TowNote VARCHAR(2000) NULL,
  ADD COLUMN IF NOT EXISTS IsDamaged BOOLEAN NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS Damage VARCHAR(2000) NULL,
  ADD COLUMN IF NOT EXISTS InsuranceCompany VARCHAR(100) NULL,
  ADD COLUMN IF NOT EXISTS InsurancePolicyNumber VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS InsuranceExpirationDate DATETIME NULL,
  ADD COLUMN IF NOT EXISTS IsDeleted BOOLEAN NOT NULL DEFAULT 0;

CREATE TABLE Animal (
  pk_Animal INT AUTO_INCREMENT PRIMARY KEY,
  fk_Report CHAR(36) NOT NULL,
  fk_User INT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0,
  fk_AnimalType INT NULL,
  fk_AnimalBreed INT NULL,
  fk_Sex INT NULL,
  Altered INT NULL,
  Name VARCHAR(50) NULL,
  Tag VARCHAR(50) NULL,
  Tattoo VARCHAR(50) NULL,
  HasChipProvider INT NULL,
  ChipProviderName VARCHAR(50) NULL,
  ChipNumber VARCHAR(50) NULL,
  fk_HairLength INT NULL,
  fk_AnimalHairColor INT NULL,
  Offence INT NULL,
  TicketNumber VARCHAR(50) NULL,
  TicketOffense VARCHAR(200) NULL,
  TicketDateTime DATETIME NULL,
  fk_Owner INT NULL,
  KEY ix_Animal_Report (fk_Report)
);

CREATE TABLE AnimalUseCaution (
  pk_AnimalUseCaution INT AUTO_INCREMENT PRIMARY KEY,
  fk_Animal INT NOT NULL,
  fk_User INT NULL,
  Note VARCHAR(500) NULL
);

CREATE TABLE Property (
  pk_Property INT AUTO_INCREMENT PRIMARY KEY,
  fk_Report CHAR(36) NOT NULL,
  fk_User INT NULL,
  fk_PropertyCategory INT NULL,
  Description VARCHAR(500) NULL,
  Brand VARCHAR(50) NULL,
  Model VARCHAR(50) NULL,
  UPC VARCHAR(50) NULL,
  SerialNumber VARCHAR(50) NULL,
  Size VARCHAR(50) NULL,
  Value DECIMAL(12,2) NULL,
  Quantity INT NULL,
  Note VARCHAR(2000) NULL,
  fk_Disposition INT NULL,
  fk_PropertyType INT NULL,
  fk_Entity INT NULL,
  IsPropertyOnHand BOOLEAN NOT NULL DEFAULT 0,
  fk_PropertyLocation INT NULL,
  fk_UCRPropertyCode INT NULL,
  IsDamaged BOOLEAN NOT NULL DEFAULT 0,
  Damage VARCHAR(2000) NULL,
  RecoveredBy INT NULL,
  RecoveredValue DECIMAL(12,2) NULL,
  RecoveredDate DATETIME NULL,
  ReferenceNo VARCHAR(50) NULL,
  RecordDate DATETIME NULL,
  IsDeleted BOOLEAN NOT NULL DEFAULT 0,
  KEY ix_Property_Report (fk_Report)
);

CREATE TABLE EntityArrest (
  fk_Entity INT PRIMARY KEY,
  ArrestReason VARCHAR(500) NULL,
  ArrestResisted BOOLEAN NULL,
  ArrestHandcuffsUsed BOOLEAN NULL,
  ArrestTime DATETIME NULL
);

CREATE TABLE EntityInjury (
  fk_Entity INT PRIMARY KEY,
  IsWearingGlasses BOOLEAN NULL, IsCarryingPackages BOOLEAN NULL, NumberOfPackages INT NULL,
  ShoeType VARCHAR(50) NULL, HeelType VARCHAR(50) NULL, fk_InjuryType INT NULL, WasFamilyFriendNotified BOOLEAN NULL,
  HasSlurredSpeech BOOLEAN NULL, HasStaggeredGait BOOLEAN NULL, HasOdorOfAlcohol BOOLEAN NULL, HasBloodshotEyes BOOLEAN NULL,
  fk_PhysicalDevice INT NULL, WasMedicalOffered BOOLEAN NULL, WasPhysicianReferred BOOLEAN NULL,
  NoReferralReason VARCHAR(500) NULL, IsWearingContacts BOOLEAN NULL, HeelHeight VARCHAR(50) NULL,
  WasTakenToHospital BOOLEAN NULL, fk_Hospital INT NULL, TransportTime DATETIME NULL, fk_TransportingAgency INT NULL,
  TransportingUnitNumber VARCHAR(50) NULL, SpouseOrCompanionName VARCHAR(100) NULL, InjuryDescription VARCHAR(2000) NULL,
  WasMedicalRefused BOOLEAN NULL, fk_InjuryStatus INT NULL
);

CREATE TABLE EntityRestrain (
  fk_Entity INT PRIMARY KEY,
  HasRestrainingOrder BOOLEAN NULL,
  IssuingCourt VARCHAR(100) NULL,
  OrderNumber VARCHAR(50) NULL,
  ExpirationDate DATETIME NULL,
  Conditions VARCHAR(2000) NULL,
  fk_Victim INT NULL
);

CREATE TABLE EntityOffenderForceUsedByOfficer (
  pk_EntityOffenderForceUsedByOfficer INT AUTO_INCREMENT PRIMARY KEY,
  fk_Entity INT NOT NULL,
  fk_Force INT NULL,
  fk_User INT NULL
);

-- The people section (1000) in the case and activity reports' menus.
INSERT IGNORE INTO SubReportType (pk_SubReportType, SubReportType) VALUES (1000, 'People'), (1001, 'Property');
INSERT IGNORE INTO ReportTypeSection (fk_ReportType, fk_SubReportType, SortOrder) VALUES
  (103, 1000, 6), (103, 1001, 7), (104, 1000, 6), (104, 1001, 7);
-- The main section of a WPV report (159) and of an emergency response (160), which UberReport prints
-- through WPVReport_Activity and EmergencyResponse_Activity.
INSERT IGNORE INTO SubReportType (pk_SubReportType, SubReportType) VALUES (1059, 'Workplace Violence'), (1060, 'Emergency Response');
INSERT IGNORE INTO ReportTypeSection (fk_ReportType, fk_SubReportType, SortOrder) VALUES (159, 1059, 1), (160, 1060, 1);

DELIMITER $$

-- Vehicles: the new id comes back in @pk_Vehicle; PlateExpiration is the plate's expiration year.
CREATE PROCEDURE VehicleInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_PlateType INT, IN Plate VARCHAR(20),
    IN PlateState VARCHAR(20), IN PlateExpiration INT, IN VIN VARCHAR(30), IN VehicleYear INT, IN fk_VehicleStyle INT,
    IN fk_VehicleMake INT, IN fk_VehicleColor INT, IN Model VARCHAR(50), IN IsVehicleTowed BOOLEAN, IN Note VARCHAR(8000),
    IN Address VARCHAR(200), IN towTruckCompany VARCHAR(100), IN TowTruckPlate VARCHAR(20), IN TowTruckDriver VARCHAR(100),
    IN towNote VARCHAR(2000), OUT pk_Vehicle INT, IN fk_Entity INT, IN RecordDate DATETIME, IN Ins_Comp VARCHAR(100),
    IN Ins_Pol_Num VARCHAR(50), IN ExpirationDate DATETIME)
BEGIN
    INSERT INTO Vehicle (fk_Report, fk_Entity, Plate, PlateState, PlateExpiration, fk_PlateType, VIN, VehicleYear,
                         fk_VehicleMake, Model, fk_VehicleStyle, fk_VehicleColor, Note, RecordDate, IsVehicleTowed, TowAddress,
                         TowTruckCompany, TowTruckPlate, TowTruckDriver, TowNote, InsuranceCompany, InsurancePolicyNumber,
                         InsuranceExpirationDate)
    VALUES (fk_Report, fk_Entity, Plate, PlateState, IF(PlateExpiration IS NULL, NULL, MAKEDATE(PlateExpiration, 1)),
            fk_PlateType, VIN, VehicleYear, fk_VehicleMake, Model, fk_VehicleStyle, fk_VehicleColor, Note,
            IFNULL(RecordDate, NOW()), IFNULL(IsVehicleTowed, 0), Address, towTruckCompany, TowTruckPlate, TowTruckDriver,
            towNote, Ins_Comp, Ins_Pol_Num, ExpirationDate);
    SET pk_Vehicle = LAST_INSERT_ID();
END$$

CREATE PROCEDURE VehicleUpdate(IN pk_Vehicle INT, IN fk_PlateType INT, IN Plate VARCHAR(20), IN PlateState VARCHAR(20),
    IN VIN VARCHAR(30), IN PlateExpiration INT, IN VehicleYear INT, IN fk_VehicleStyle INT, IN fk_VehicleMake INT,
    IN fk_VehicleColor INT, IN Model VARCHAR(50), IN IsVehicleTowed BOOLEAN, IN Note VARCHAR(8000), IN Address VARCHAR(200),
    IN towTruckCompany VARCHAR(100), IN TowTruckPlate VARCHAR(20), IN TowTruckDriver VARCHAR(100), IN towNote VARCHAR(2000),
    IN fk_User INT, IN fk_Entity INT, IN IsDamaged BOOLEAN, IN Damage VARCHAR(2000), IN Ins_Comp VARCHAR(100),
    IN Ins_Pol_Num VARCHAR(50), IN ExpirationDate DATETIME)
BEGIN
    UPDATE Vehicle v SET v.fk_PlateType = fk_PlateType, v.Plate = Plate, v.PlateState = PlateState, v.VIN = VIN,
           v.PlateExpiration = IF(PlateExpiration IS NULL, NULL, MAKEDATE(PlateExpiration, 1)), v.VehicleYear = VehicleYear,
           v.fk_VehicleStyle = fk_VehicleStyle, v.fk_VehicleMake = fk_VehicleMake, v.fk_VehicleColor = fk_VehicleColor,
           v.Model = Model, v.IsVehicleTowed = IFNULL(IsVehicleTowed, 0), v.Note = Note, v.TowAddress = Address,
           v.TowTruckCompany = towTruckCompany, v.TowTruckPlate = TowTruckPlate, v.TowTruckDriver = TowTruckDriver,
           v.TowNote = towNote, v.fk_Entity = fk_Entity, v.IsDamaged = IFNULL(IsDamaged, 0), v.Damage = Damage,
           v.InsuranceCompany = Ins_Comp, v.InsurancePolicyNumber = Ins_Pol_Num, v.InsuranceExpirationDate = ExpirationDate
     WHERE v.pk_Vehicle = pk_Vehicle;
END$$

CREATE PROCEDURE VehicleDelete(IN fk_User INT, IN pk_Vehicle INT)
BEGIN
    DELETE FROM Vehicle WHERE Vehicle.pk_Vehicle = pk_Vehicle;
END$$

-- Animals: AnimalInsert returns the new id.
CREATE PROCEDURE AnimalInsert(IN Recorder INT, IN IsInactive BOOLEAN, IN ReportId CHAR(36), IN AnimalType INT,
    IN AnimalBreed INT, IN Sex INT, IN Altered INT, IN Name VARCHAR(50), IN Tag VARCHAR(50), IN Tattoo VARCHAR(50),
    IN HasChipProvidor INT, IN ChipProvidorName VARCHAR(50), IN ChipNumber VARCHAR(50), IN HairLength INT,
    IN AnimalHairColor INT, IN Offence INT, IN TicketNumber VARCHAR(50), IN TicketOffense VARCHAR(200),
    IN TicketDateTime DATETIME, IN Owner INT)
BEGIN
    INSERT INTO Animal (fk_Report, fk_User, IsInactive, fk_AnimalType, fk_AnimalBreed, fk_Sex, Altered, Name, Tag, Tattoo,
                        HasChipProvider, ChipProviderName, ChipNumber, fk_HairLength, fk_AnimalHairColor, Offence,
                        TicketNumber, TicketOffense, TicketDateTime, fk_Owner)
    VALUES (ReportId, Recorder, IFNULL(IsInactive, 0), AnimalType, AnimalBreed, Sex, Altered, Name, Tag, Tattoo,
            HasChipProvidor, ChipProvidorName, ChipNumber, HairLength, AnimalHairColor, Offence, TicketNumber,
            TicketOffense, TicketDateTime, Owner);
    SELECT LAST_INSERT_ID() AS pk_Animal;
END$$

CREATE PROCEDURE AnimalUpdate(IN Recorder INT, IN IsInactive BOOLEAN, IN ReportId CHAR(36), IN AnimalType INT,
    IN AnimalBreed INT, IN Sex INT, IN Altered INT, IN Name VARCHAR(50), IN Tag VARCHAR(50), IN Tattoo VARCHAR(50),
    IN HasChipProvidor INT, IN ChipProvidorName VARCHAR(50), IN ChipNumber VARCHAR(50), IN HairLength INT,
    IN AnimalHairColor INT, IN Offence INT, IN TicketNumber VARCHAR(50), IN TicketOffense VARCHAR(200),
    IN TicketDateTime DATETIME, IN Owner INT, IN AnimalId INT)
BEGIN
    UPDATE Animal a SET a.fk_User = Recorder, a.IsInactive = IFNULL(IsInactive, 0), a.fk_AnimalType = AnimalType,
           a.fk_AnimalBreed = AnimalBreed, a.fk_Sex = Sex, a.Altered = Altered, a.Name = Name, a.Tag = Tag, a.Tattoo = Tattoo,
           a.HasChipProvider = HasChipProvidor, a.ChipProviderName = ChipProvidorName, a.ChipNumber = ChipNumber,
           a.fk_HairLength = HairLength, a.fk_AnimalHairColor = AnimalHairColor, a.Offence = Offence,
           a.TicketNumber = TicketNumber, a.TicketOffense = TicketOffense, a.TicketDateTime = TicketDateTime, a.fk_Owner = Owner
     WHERE a.pk_Animal = AnimalId;
END$$

CREATE PROCEDURE AnimalDelete(IN fk_User INT, IN pk_Animal INT)
BEGIN
    DELETE FROM AnimalUseCaution WHERE fk_Animal = pk_Animal;
    DELETE FROM Animal WHERE Animal.pk_Animal = pk_Animal;
END$$

CREATE PROCEDURE AnimalCautionInsert(IN Recorder INT, IN AnimalId INT, IN Note VARCHAR(500))
BEGIN
    INSERT INTO AnimalUseCaution (fk_Animal, fk_User, Note) VALUES (AnimalId, Recorder, Note);
    SELECT LAST_INSERT_ID() AS pk_AnimalUseCaution;
END$$

CREATE PROCEDURE AnimalCautionDelete(IN AnimalUseCautionId INT)
BEGIN
    DELETE FROM AnimalUseCaution WHERE pk_AnimalUseCaution = AnimalUseCautionId;
END$$

-- Property items: PropertyInsert returns the new id.
CREATE PROCEDURE PropertyInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_PropertyCategory INT, IN Description VARCHAR(500),
    IN Brand VARCHAR(50), IN Model VARCHAR(50), IN UPC VARCHAR(50), IN SerialNumber VARCHAR(50), IN Size VARCHAR(50),
    IN Value DECIMAL(12,2), IN Quantity INT, IN Note VARCHAR(2000), IN fk_Disposition INT, IN fk_PropertyType INT,
    IN fk_entity INT, IN IsPropertyOnHand BOOLEAN, IN fk_PropertyLocation INT, IN fk_UCRPropertyCode INT,
    IN RecordDate DATETIME, IN RecoveredBy INT, IN RecoveredValue DECIMAL(12,2), IN RecoveredDate DATETIME,
    IN ReferenceNo VARCHAR(50))
BEGIN
    INSERT INTO Property (fk_Report, fk_User, fk_PropertyCategory, Description, Brand, Model, UPC, SerialNumber, Size, Value,
                          Quantity, Note, fk_Disposition, fk_PropertyType, fk_Entity, IsPropertyOnHand, fk_PropertyLocation,
                          fk_UCRPropertyCode, RecordDate, RecoveredBy, RecoveredValue, RecoveredDate, ReferenceNo)
    VALUES (fk_Report, fk_User, fk_PropertyCategory, Description, Brand, Model, UPC, SerialNumber, Size, Value, Quantity, Note,
            fk_Disposition, fk_PropertyType, fk_entity, IFNULL(IsPropertyOnHand, 0), fk_PropertyLocation, fk_UCRPropertyCode,
            IFNULL(RecordDate, NOW()), RecoveredBy, RecoveredValue, RecoveredDate, ReferenceNo);
    SELECT LAST_INSERT_ID() AS pk_Property;
END$$

CREATE PROCEDURE PropertyUpdate(IN fk_User INT, IN pk_Property INT, IN fk_PropertyCategory INT, IN Description VARCHAR(500),
    IN Brand VARCHAR(50), IN Model VARCHAR(50), IN UPC VARCHAR(50), IN SerialNumber VARCHAR(50), IN Size VARCHAR(50),
    IN Value DECIMAL(12,2), IN Quantity INT, IN Note VARCHAR(2000), IN fk_Disposition INT, IN fk_PropertyType INT,
    IN fk_entity INT, IN IsPropertyOnHand BOOLEAN, IN fk_PropertyLocation INT, IN fk_UCRPropertyCode INT,
    IN IsDamaged BOOLEAN, IN Damage VARCHAR(2000), IN RecoveredBy INT, IN RecoveredValue DECIMAL(12,2),
    IN RecoveredDate DATETIME, IN ReferenceNo VARCHAR(50))
BEGIN
    UPDATE Property p SET p.fk_PropertyCategory = fk_PropertyCategory, p.Description = Description, p.Brand = Brand,
           p.Model = Model, p.UPC = UPC, p.SerialNumber = SerialNumber, p.Size = Size, p.Value = Value, p.Quantity = Quantity,
           p.Note = Note, p.fk_Disposition = fk_Disposition, p.fk_PropertyType = fk_PropertyType, p.fk_Entity = fk_entity,
           p.IsPropertyOnHand = IFNULL(IsPropertyOnHand, 0), p.fk_PropertyLocation = fk_PropertyLocation,
           p.fk_UCRPropertyCode = fk_UCRPropertyCode, p.IsDamaged = IFNULL(IsDamaged, 0), p.Damage = Damage,
           p.RecoveredBy = RecoveredBy, p.RecoveredValue = RecoveredValue, p.RecoveredDate = RecoveredDate,
           p.ReferenceNo = ReferenceNo
     WHERE p.pk_Property = pk_Property;
END$$

CREATE PROCEDURE PropertyDelete(IN fk_User INT, IN pk_Property INT)
BEGIN
    DELETE FROM Property WHERE Property.pk_Property = pk_Property;
END$$

-- External agencies on a report: reportagencyinsert returns the new id.
CREATE PROCEDURE reportagencyinsert(IN fk_user INT, IN fk_Report CHAR(36), IN fk_Agency INT, IN SpecificInfo VARCHAR(500),
    IN CaseNumber VARCHAR(50), IN Note VARCHAR(8000), IN ContactId VARCHAR(50), IN ContactName VARCHAR(100),
    IN ContactTime DATETIME, IN ArrivalTime DATETIME, IN ClearedTime DATETIME)
BEGIN
    INSERT INTO ReportAgency (fk_Report, fk_Agency, ContactName, ContactId, CaseNumber, ContactTime, ArrivalTime, ClearedTime,
                              SpecificInfo, Note)
    VALUES (fk_Report, fk_Agency, ContactName, ContactId, CaseNumber, ContactTime, ArrivalTime, ClearedTime, SpecificInfo, Note);
    SELECT LAST_INSERT_ID() AS pk_ReportAgency;
END$$

CREATE PROCEDURE ReportAgencyUpdate(IN pk_ReportAgency INT, IN fk_User INT, IN fk_Agency INT, IN SpecificInfo VARCHAR(500),
    IN CaseNumber VARCHAR(50), IN Note VARCHAR(8000), IN ContactId VARCHAR(50), IN ContactName VARCHAR(100),
    IN ContactTime DATETIME, IN ArrivalTime DATETIME, IN ClearedTime DATETIME)
BEGIN
    UPDATE ReportAgency a SET a.fk_Agency = fk_Agency, a.SpecificInfo = SpecificInfo, a.CaseNumber = CaseNumber, a.Note = Note,
           a.ContactId = ContactId, a.ContactName = ContactName, a.ContactTime = ContactTime, a.ArrivalTime = ArrivalTime,
           a.ClearedTime = ClearedTime
     WHERE a.pk_ReportAgency = pk_ReportAgency;
END$$

CREATE PROCEDURE ReportAgencyDelete(IN fk_user INT, IN fk_reportagency INT)
BEGIN
    DELETE FROM ReportAgency WHERE pk_ReportAgency = fk_reportagency;
END$$

-- A contact's arrest, injury and restraining-order details (one row per contact; trespass is db/003-entities.sql's).
CREATE PROCEDURE EntityAdditionalInfoUpdate(IN fk_User INT, IN pk_Entity INT, IN IsInjured BOOLEAN)
BEGIN
    UPDATE Entity e SET e.IsInjured = IFNULL(IsInjured, 0) WHERE e.pk_Entity = pk_Entity;
END$$

CREATE PROCEDURE EntityArrestUpdate(IN fk_User INT, IN fk_Entity INT, IN ArrestReason VARCHAR(500), IN ArrestResisted BOOLEAN,
    IN ArrestHandcuffsUsed BOOLEAN, IN ArrestTime DATETIME, IN Arrested BOOLEAN)
BEGIN
    UPDATE Entity e SET e.IsArrested = IFNULL(Arrested, 0) WHERE e.pk_Entity = fk_Entity;
    REPLACE INTO EntityArrest (fk_Entity, ArrestReason, ArrestResisted, ArrestHandcuffsUsed, ArrestTime)
    VALUES (fk_Entity, ArrestReason, ArrestResisted, ArrestHandcuffsUsed, ArrestTime);
END$$

CREATE PROCEDURE EntityInjuryUpdate(IN fk_User INT, IN fk_Entity INT, IN IsWearingGlasses BOOLEAN, IN IsCarryingPackages BOOLEAN,
    IN NumberOfPackages INT, IN ShoeType VARCHAR(50), IN HeelType VARCHAR(50), IN fk_InjuryType INT,
    IN WasFamilyFriendNotified BOOLEAN, IN HasSlurredSpeech BOOLEAN, IN HasStaggeredGait BOOLEAN, IN HasOdorOfAlcohol BOOLEAN,
    IN HasBloodshotEyes BOOLEAN, IN fk_PhysicalDevice INT, IN WasMedicalOffered BOOLEAN, IN WasPhysicianReferred BOOLEAN,
    IN NoReferralReason VARCHAR(500), IN IsWearingContacts BOOLEAN, IN HeelHeight VARCHAR(50), IN WasTakenToHospital BOOLEAN,
    IN fk_Hospital INT, IN TransportTime DATETIME, IN fk_TransportingAgency INT, IN TransportingUnitNumber VARCHAR(50),
    IN SpouseOrCompanionName VARCHAR(100), IN InjuryDescription VARCHAR(2000), IN WasMedicalRefused BOOLEAN,
    IN fk_InjuryStatus INT)
BEGIN
    REPLACE INTO EntityInjury (fk_Entity, IsWearingGlasses, IsCarryingPackages, NumberOfPackages, ShoeType, HeelType,
        fk_InjuryType, WasFamilyFriendNotified, HasSlurredSpeech, HasStaggeredGait, HasOdorOfAlcohol, HasBloodshotEyes,
        fk_PhysicalDevice, WasMedicalOffered, WasPhysicianReferred, NoReferralReason, IsWearingContacts, HeelHeight,
        WasTakenToHospital, fk_Hospital, TransportTime, fk_TransportingAgency, TransportingUnitNumber, SpouseOrCompanionName,
        InjuryDescription, WasMedicalRefused, fk_InjuryStatus)
    VALUES (fk_Entity, IsWearingGlasses, IsCarryingPackages, NumberOfPackages, ShoeType, HeelType, fk_InjuryType,
        WasFamilyFriendNotified, HasSlurredSpeech, HasStaggeredGait, HasOdorOfAlcohol, HasBloodshotEyes, fk_PhysicalDevice,
        WasMedicalOffered, WasPhysicianReferred, NoReferralReason, IsWearingContacts, HeelHeight, WasTakenToHospital,
        fk_Hospital, TransportTime, fk_TransportingAgency, TransportingUnitNumber, SpouseOrCompanionName, InjuryDescription,
        WasMedicalRefused, fk_InjuryStatus);
END$$

CREATE PROCEDURE EntityRestrainUpdate(IN fk_User INT, IN fk_Entity INT, IN HasRestrainingOrder BOOLEAN,
    IN IssuingCourt VARCHAR(100), IN OrderNumber VARCHAR(50), IN ExpirationDate DATETIME, IN Conditions VARCHAR(2000),
    IN fk_Victim INT)
BEGIN
    REPLACE INTO EntityRestrain (fk_Entity, HasRestrainingOrder, IssuingCourt, OrderNumber, ExpirationDate, Conditions, fk_Victim)
    VALUES (fk_Entity, HasRestrainingOrder, IssuingCourt, OrderNumber, ExpirationDate, Conditions, fk_Victim);
END$$

CREATE PROCEDURE EntityOfficerForceInsert(IN fk_User INT, IN fk_Entity INT, IN fk_Force INT)
BEGIN
    INSERT INTO EntityOffenderForceUsedByOfficer (fk_Entity, fk_Force, fk_User) VALUES (fk_Entity, fk_Force, fk_User);
    SELECT LAST_INSERT_ID() AS pk_EntityOffenderForceUsedByOfficer;
END$$

CREATE PROCEDURE EntityOfficerForceDelete(IN fk_User INT, IN pk_EntityOffenderForceUsedByOfficer INT)
BEGIN
    DELETE FROM EntityOffenderForceUsedByOfficer
     WHERE EntityOffenderForceUsedByOfficer.pk_EntityOffenderForceUsedByOfficer = pk_EntityOffenderForceUsedByOfficer;
END$$

-- The report menu's people, animals and property (ReportMenuOffline): counts, and lists read by
-- position (animals: id, name, tag; property: id, description).
CREATE PROCEDURE ReportEntityCount(IN fk_Report CHAR(36))
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM Entity e WHERE e.fk_Report = fk_Report AND e.IsDeleted = 0;
END$$

CREATE PROCEDURE ReportAnimalCount(IN fk_Report CHAR(36))
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM Animal a WHERE a.fk_Report = fk_Report;
END$$

CREATE PROCEDURE ReportAnimalList(IN fk_Report CHAR(36))
BEGIN
    SELECT a.pk_Animal, a.Name, a.Tag FROM Animal a WHERE a.fk_Report = fk_Report ORDER BY a.pk_Animal;
END$$

CREATE PROCEDURE ReportPropertyCount(IN fk_Report CHAR(36))
BEGIN
    SELECT CAST(COUNT(*) AS INT) FROM Property p WHERE p.fk_Report = fk_Report AND p.IsDeleted = 0;
END$$

CREATE PROCEDURE ReportPropertyList(IN fk_Report CHAR(36))
BEGIN
    SELECT p.pk_Property, p.Description FROM Property p WHERE p.fk_Report = fk_Report AND p.IsDeleted = 0 ORDER BY p.pk_Property;
END$$

DELIMITER ;

-- The offline case report and property screens --------------------------------------------------------

-- Whether a user has reviewed a case report of an investigation (CaseReportMainOffline's review
-- button); the investigation is named by the id the page carries.
CREATE TABLE InvestigationReportReview (
  fk_User INT NOT NULL,
  fk_Investigation CHAR(36) NOT NULL,
  fk_Report CHAR(36) NOT NULL,
  HasReviewed BOOLEAN NOT NULL DEFAULT 0,
  PRIMARY KEY (fk_User, fk_Investigation, fk_Report)
);

DELIMITER $$

CREATE PROCEDURE InvestigationReviewUpdate(IN fk_User INT, IN fk_Investigation CHAR(36), IN fk_Report CHAR(36), IN HasReviewed BOOLEAN)
BEGIN
    REPLACE INTO InvestigationReportReview (fk_User, fk_Investigation, fk_Report, HasReviewed)
    VALUES (fk_User, fk_Investigation, fk_Report, IFNULL(HasReviewed, 0));
END$$

CREATE PROCEDURE InvestigationUserHasReviewed(IN fk_User INT, IN fk_Investigation CHAR(36), IN fk_Report CHAR(36))
BEGIN
    SELECT CAST(r.HasReviewed AS INT) AS HasReviewed FROM InvestigationReportReview r
     WHERE r.fk_User = fk_User AND r.fk_Investigation = fk_Investigation AND r.fk_Report = fk_Report;
END$$

-- The report's contacts for the case report's person drop-downs (value, text); an empty contact
-- type lists them all.
CREATE PROCEDURE ReportContact(IN fk_Report CHAR(36), IN fk_ContactType VARCHAR(10))
BEGIN
    SELECT e.pk_Entity AS Value, IFNULL(e.BusinessName, CONCAT_WS(', ', e.LastName, e.FirstName)) AS Text
      FROM Entity e
     WHERE e.fk_Report = fk_Report AND e.IsDeleted = 0
       AND (IFNULL(fk_ContactType, '') = '' OR e.fk_ContactType = fk_ContactType)
     ORDER BY Text;
END$$

-- The report's people not yet marked injured (the injury section's "who was injured").
CREATE PROCEDURE ReportUnInjuredPersonsList(IN fk_User INT, IN fk_Report CHAR(36))
BEGIN
    SELECT e.pk_Entity AS Value, CONCAT_WS(', ', e.LastName, e.FirstName) AS Text
      FROM Entity e
     WHERE e.fk_Report = fk_Report AND e.IsDeleted = 0 AND IFNULL(e.fk_EntityType, 100) = 100 AND e.IsInjured = 0
     ORDER BY Text;
END$$

-- The property screen's owner and recovered-by drop-downs: the report's contacts.
CREATE PROCEDURE reportentitydropdownlist(IN fk_Report CHAR(36))
BEGIN
    SELECT e.pk_Entity AS Value, IFNULL(e.BusinessName, CONCAT_WS(', ', e.LastName, e.FirstName)) AS Text
      FROM Entity e WHERE e.fk_Report = fk_Report AND e.IsDeleted = 0 ORDER BY Text;
END$$

-- The property storage locations of the report's group (GroupPropertyLocation, db/001-admin.sql).
CREATE PROCEDURE PropertyLocationByReportList(IN fk_Report CHAR(36))
BEGIN
    SELECT l.pk_PropertyLocation AS Value, IFNULL(l.FullString, l.PropertyLocation) AS Text
      FROM Report r
      JOIN GroupPropertyLocation g ON g.fk_Group = r.fk_Group
      JOIN h_PropertyLocation l ON l.pk_PropertyLocation = g.fk_PropertyLocation
     WHERE r.pk_Report = fk_Report AND l.IsInactive = 0
     ORDER BY Text;
END$$

-- PropertySingleOffline's owner name.
CREATE PROCEDURE EnityInfo(IN pk_Entity INT)
BEGIN
    SELECT IFNULL(e.BusinessName, CONCAT_WS(', ', e.LastName, e.FirstName)) AS OwnerName,
           IFNULL(e.BusinessName, CONCAT_WS(' ', e.FirstName, e.MiddleName, e.LastName)) AS FullName
      FROM Entity e WHERE e.pk_Entity = pk_Entity;
END$$

-- Copies a person (a master name or another report's contact) into the report as its contact;
-- returns the new id.
CREATE PROCEDURE EntityClone(IN pk_Entity INT, IN fk_Report CHAR(36), IN Recorder INT)
BEGIN
    INSERT INTO Entity (fk_Report, fk_EntityType, fk_ContactType, FirstName, MiddleName, LastName, BusinessName, DateOfBirth,
                        StreetNumber, fk_Direction, Street, fk_StreetType, Apartment, City, State, Zip, RecordDate)
    SELECT fk_Report, e.fk_EntityType, e.fk_ContactType, e.FirstName, e.MiddleName, e.LastName, e.BusinessName, e.DateOfBirth,
           e.StreetNumber, e.fk_Direction, e.Street, e.fk_StreetType, e.Apartment, e.City, e.State, e.Zip, NOW()
      FROM Entity e WHERE e.pk_Entity = pk_Entity;
    SELECT LAST_INSERT_ID() AS pk_Entity;
END$$

DELIMITER ;

-- A report's custom fields as the offline report carries them (ReportSync.SyncCustomFieldXml): the
-- CustomFields element, kept whole per report.
CREATE TABLE ReportCustomField (
  fk_Report CHAR(36) PRIMARY KEY,
  fk_Group INT NULL,
  fk_User INT NULL,
  FieldsXml LONGTEXT NULL
);

DELIMITER $$

CREATE PROCEDURE CustomFieldSave(IN GroupId INT, IN UserId INT, IN ReportId CHAR(36), IN strXML LONGTEXT)
BEGIN
    REPLACE INTO ReportCustomField (fk_Report, fk_Group, fk_User, FieldsXml) VALUES (ReportId, GroupId, UserId, strXML);
END$$

DELIMITER ;

-- The lists of CleryEntryOffline (ddLocationType: the incident's Clery location code, 1 on campus,
-- 3 off campus, 4 adjacent to campus, as the Clery statistics count them; ddCleryCrimeType) and of
-- AnimalOffline (ddlAnimalType, ddlBreed, ddlHairColor, ddlHairLength), read through DropDownListGet.
CREATE TABLE LocationType (
  pk_LocationType INT AUTO_INCREMENT PRIMARY KEY,
  LocationType VARCHAR(50) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO LocationType (pk_LocationType, LocationType) VALUES (1, 'On Campus'), (3, 'Off Campus'), (4, 'Adjacent to Campus');

CREATE TABLE CleryCrimeType (
  pk_CleryCrimeType INT AUTO_INCREMENT PRIMARY KEY,
  CleryCrimeType VARCHAR(100) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO CleryCrimeType (CleryCrimeType) VALUES ('Murder/Non-Negligent Manslaughter'), ('Negligent Manslaughter'), ('Rape'),
  ('Fondling'), ('Robbery'), ('Aggravated Assault'), ('Burglary'), ('Motor Vehicle Theft'), ('Arson'), ('Stalking');

CREATE TABLE AnimalType (
  pk_AnimalType INT AUTO_INCREMENT PRIMARY KEY,
  AnimalType VARCHAR(50) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO AnimalType (AnimalType) VALUES ('Dog'), ('Cat'), ('Horse'), ('Bird'), ('Other');

CREATE TABLE AnimalBreed (
  pk_AnimalBreed INT AUTO_INCREMENT PRIMARY KEY,
  AnimalBreed VARCHAR(50) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO AnimalBreed (AnimalBreed) VALUES ('Labrador Retriever'), ('German Shepherd'), ('Beagle'), ('Mixed Breed'), ('Siamese'), ('Domestic Shorthair');

CREATE TABLE AnimalHairColor (
  pk_AnimalHairColor INT AUTO_INCREMENT PRIMARY KEY,
  AnimalHairColor VARCHAR(50) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO AnimalHairColor (AnimalHairColor) VALUES ('Black'), ('Brown'), ('White'), ('Tan'), ('Gray'), ('Spotted');

CREATE TABLE HairLength (
  pk_HairLength INT AUTO_INCREMENT PRIMARY KEY,
  HairLength VARCHAR(50) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO HairLength (HairLength) VALUES ('Short'), ('Medium'), ('Long'), ('Hairless');

-- PropertySingleOffline's ddPropertyCategory and ddPropertyType (Property.fk_PropertyCategory, fk_PropertyType).
CREATE TABLE PropertyCategory (
  pk_PropertyCategory INT AUTO_INCREMENT PRIMARY KEY,
  PropertyCategory VARCHAR(50) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO PropertyCategory (PropertyCategory) VALUES ('Bicycle'), ('Clothing'), ('Currency'), ('Documents'), ('Electronics'), ('Jewelry'), ('Keys'), ('Other');

CREATE TABLE PropertyType (
  pk_PropertyType INT AUTO_INCREMENT PRIMARY KEY,
  PropertyType VARCHAR(50) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO PropertyType (PropertyType) VALUES ('Found'), ('Lost'), ('Stolen'), ('Recovered'), ('Evidence'), ('Safekeeping');

-- PropertySingleOffline's ddUCRCode (the UCR element ReportSync stores as Property.fk_UCRPropertyCode).
CREATE TABLE UCRPropertyCode (
  pk_UCRPropertyCode INT AUTO_INCREMENT PRIMARY KEY,
  UCRPropertyCode VARCHAR(50) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT INTO UCRPropertyCode (UCRPropertyCode) VALUES ('Currency'), ('Jewelry'), ('Clothing'), ('Vehicles'), ('Office Equipment'), ('Televisions, Radios'), ('Firearms'), ('Household Goods'), ('Livestock'), ('Miscellaneous');
