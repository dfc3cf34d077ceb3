-- 003_JalveZo: the offline reports and their sync (ReportSync, SyncOfflineXml, the *Offline pages,
-- MasterPageReportOffline, ReportToolBarOffline, ReportMenuOffline): the report rows every report
-- page shares, their reference numbers, status changes and review messages.
-- Tables here are this file's own; [User], `Group` and SystemData are db/00-core.sql's, DigitalMedia
-- db/001-admin.sql's, ReportType db/005-controls.sql's.

-- One row per report of any type (fk_ReportType: JalteNor's ReportType); fk_ReportStatus holds
-- JalteNor's ReportStatus (102 work in progress, 110 completed, 111 deleted, 112 in review).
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
  HumanMessage VARCHAR(500) NULL,
  SentDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  IsRead BOOLEAN NOT NULL DEFAULT 0,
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
  IsDeleted BOOLEAN NOT NULL DEFAULT 0
);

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

CREATE PROCEDURE ReportNew(IN fk_User INT, IN pk_Report CHAR(36), IN fk_ReportType INT, IN fk_Group INT,
                           IN ReferenceNumber VARCHAR(50))
BEGIN
    INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate)
    VALUES (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, NOW(3));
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
    UPDATE Report r SET r.fk_ReportStatus = 112 WHERE r.pk_Report = pk_Report;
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
CREATE PROCEDURE GroupShiftInformationInsert(IN fk_user INT, IN fk_Group INT, IN ShiftStart DATETIME, IN Narrative LONGTEXT, IN RecordDate DATETIME)
BEGIN
    INSERT INTO GroupShiftInformation (fk_Group, fk_User, ShiftStart, Narrative, RecordDate)
    VALUES (fk_Group, fk_user, ShiftStart, Narrative, IFNULL(RecordDate, NOW(3)));
    SELECT CAST(LAST_INSERT_ID() AS INT) AS pk_GroupShiftInformation;
END$$

CREATE PROCEDURE GroupShiftInformationUpdate(IN fk_GroupShiftInformation INT, IN ShiftStart DATETIME, IN Narrative LONGTEXT, IN fk_User INT)
BEGIN
    UPDATE GroupShiftInformation g SET g.ShiftStart = ShiftStart, g.Narrative = Narrative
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
           c.fk_SupervisorOnDuty, c.IsSupervisorNotified, c.fk_Investigation, r.fk_Group, r.fk_ReportStatus
      FROM Report r
      LEFT JOIN CaseReport c ON c.fk_Report = r.pk_Report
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
           c.Prefix = IFNULL(Prefix, c.Prefix), c.Reference = IFNULL(Reference, c.Reference)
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

-- Messages and digital media ------------------------------------------------------------------------

CREATE PROCEDURE UserMessageInsert(IN fk_UserSender INT, IN fk_Report CHAR(36), IN MessageReason INT,
                                   IN humanMessage VARCHAR(500), IN fk_ToUser INT)
BEGIN
    INSERT INTO UserMessage (fk_UserSender, fk_ToUser, fk_Report, MessageReason, HumanMessage)
    VALUES (fk_UserSender, fk_ToUser, fk_Report, MessageReason, humanMessage);
END$$

-- ReportSync.UpdatedigitalMedia: a synced file's new title and description.
CREATE PROCEDURE DigitalMediaUpdate(IN fk_User INT, IN pk_DigitalMedia CHAR(36), IN Detail VARCHAR(200), IN title VARCHAR(50))
BEGIN
    UPDATE DigitalMedia d SET d.Detail = Detail, d.Title = title WHERE d.pk_DigitalMedia = pk_DigitalMedia;
END$$

DELIMITER ;
