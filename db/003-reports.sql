-- 003_JalveZo: the statistics and print reports (the ActiveReports classes' r_* procedures and the
-- procedures the Crystal stand-in runs for the Crystal reports). They read what the pages write:
-- daily events (UserDailyEvent), field incidents (the activity reports: ActivityReport), incidents
-- (the case reports' ReportIncident with CaseReport's time and location), the reports themselves
-- (ORIO counts), group shifts and property. Re-runnable: procedures dropped first.
-- Common filters: the officer (fk_UserToGet, -1 or none for all), the dates (whole days from StartDate
-- to EndDate), the group (fk_Group, else the user's groups) and the chosen types and locations (comma
-- lists of their keys; empty for all).

DELIMITER //

-- Counts go out as INT (SQL Server's COUNT type), which the report classes DirectCast to Integer.
DROP FUNCTION IF EXISTS r_Int //
CREATE FUNCTION r_Int(v BIGINT) RETURNS INT DETERMINISTIC
RETURN IFNULL(v, 0) //

-- Fills the temporary table r_Rows with the rows of one kind (D daily events, F field incidents,
-- I incidents) that pass the filters: the type, group, officer, location, start, end and case number.
DROP PROCEDURE IF EXISTS r_RowsFill //
CREATE PROCEDURE r_RowsFill(IN Kind CHAR(1), IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT,
    IN fk_Group INT, IN Types VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  DROP TEMPORARY TABLE IF EXISTS r_Rows;
  CREATE TEMPORARY TABLE r_Rows (pk VARCHAR(36), fk_Type INT, TypeName VARCHAR(200), fk_Group INT, fk_Officer INT, fk_Location INT,
    EventStart DATETIME, EventEnd DATETIME, CaseNumber VARCHAR(50), GroupName VARCHAR(50), OfficerName VARCHAR(200), Location VARCHAR(200));
  IF Kind = 'D' THEN
    INSERT INTO r_Rows (pk, fk_Type, TypeName, fk_Group, fk_Officer, fk_Location, EventStart, EventEnd, CaseNumber)
    SELECT d.pk_UserDailyEvent, d.fk_ActivityType, a.ActivityType, d.fk_Group, IFNULL(d.fk_Officer, d.fk_User), d.fk_Location,
           d.EventStart, d.EventEnd, r.ReferenceNumber
      FROM UserDailyEvent d LEFT JOIN ActivityType a ON a.pk_ActivityType = d.fk_ActivityType
      LEFT JOIN Report r ON r.pk_Report = d.fk_Report
     WHERE d.IsDeleted = 0;
  ELSEIF Kind = 'F' THEN
    INSERT INTO r_Rows (pk, fk_Type, TypeName, fk_Group, fk_Officer, fk_Location, EventStart, EventEnd, CaseNumber)
    SELECT r.pk_Report, a.fk_ActivityType, t.ActivityType, r.fk_Group, r.fk_User, a.fk_Location,
           COALESCE(a.ActivityTime, r.RecordDate, r.CreateDate), NULL, COALESCE(NULLIF(a.ReferenceNumber, ''), r.ReferenceNumber)
      FROM ActivityReport a JOIN Report r ON r.pk_Report = a.fk_Report
      LEFT JOIN ActivityType t ON t.pk_ActivityType = a.fk_ActivityType
     WHERE r.IsIssuedInError = 0;
  ELSE
    INSERT INTO r_Rows (pk, fk_Type, TypeName, fk_Group, fk_Officer, fk_Location, EventStart, EventEnd, CaseNumber)
    SELECT r.pk_Report, i.fk_IncidentType, t.IncidentType, r.fk_Group, r.fk_User, c.fk_Location,
           COALESCE(c.OccurredAfter, c.DateReported, r.RecordDate, r.CreateDate), c.OccurredBefore, r.ReferenceNumber
      FROM ReportIncident i JOIN Report r ON r.pk_Report = i.fk_Report
      LEFT JOIN CaseReport c ON c.fk_Report = r.pk_Report
      LEFT JOIN h_IncidentType t ON t.pk_IncidentType = i.fk_IncidentType
     WHERE r.IsIssuedInError = 0;
  END IF;
  DELETE FROM r_Rows
   WHERE r_Rows.EventStart IS NULL OR r_Rows.EventStart < DATE(StartDate) OR r_Rows.EventStart >= DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
      OR (IFNULL(fk_UserToGet, -1) > 0 AND IFNULL(r_Rows.fk_Officer, -1) <> fk_UserToGet)
      OR (IFNULL(fk_Group, -1) > 0 AND IFNULL(r_Rows.fk_Group, -1) <> fk_Group)
      OR (IFNULL(fk_Group, -1) <= 0 AND IFNULL(r_Rows.fk_Group, -1) NOT IN
          (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0))
      OR (IFNULL(Types, '') <> '' AND FIND_IN_SET(r_Rows.fk_Type, REPLACE(Types, ' ', '')) = 0)
      OR (IFNULL(Locations, '') <> '' AND FIND_IN_SET(r_Rows.fk_Location, REPLACE(Locations, ' ', '')) = 0);
  UPDATE r_Rows t
    LEFT JOIN `Group` g ON g.pk_Group = t.fk_Group
    LEFT JOIN `User` u ON u.pk_User = t.fk_Officer LEFT JOIN Person p ON p.pk_Person = u.fk_Person
    LEFT JOIN h_Location l ON l.pk_Location = t.fk_Location
     SET t.GroupName = g.`Group`, t.OfficerName = COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`),
         t.Location = l.Location;
END //

DROP PROCEDURE IF EXISTS r_DailyEventCounts //
CREATE PROCEDURE r_DailyEventCounts(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Activities VARCHAR(8000), IN Locations VARCHAR(255), IN GroupBy VARCHAR(255))
BEGIN
  CALL r_RowsFill('D', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  IF GroupBy = 'Locations' THEN
    SELECT MAX(t.TypeName) AS ActivityType, r_Int(COUNT(*)) AS ActivityCount, t.Location FROM r_Rows t GROUP BY t.Location ORDER BY t.Location;
  ELSE
    SELECT t.TypeName AS ActivityType, r_Int(COUNT(*)) AS ActivityCount, MAX(t.Location) AS Location FROM r_Rows t GROUP BY t.TypeName ORDER BY t.TypeName;
  END IF;
  SELECT t.TypeName, t.GroupName, t.OfficerName, t.Location, t.EventStart, t.EventEnd, t.pk, t.CaseNumber
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_DailyEventCountsByDayofWeek //
CREATE PROCEDURE r_DailyEventCountsByDayofWeek(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Activities VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('D', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT r_Int(SUM(DAYOFWEEK(t.EventStart) = 1)) AS SundayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 2)) AS MondayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 3)) AS TuesdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 4)) AS WednesdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 5)) AS ThursdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 6)) AS FridayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 7)) AS SaturdayTotal
    FROM r_Rows t;
  SELECT t.TypeName, t.GroupName, t.OfficerName, t.Location, t.EventStart, t.EventEnd, t.EventStart AS IncidentDate,
         t.EventStart AS IncidentTime, t.CaseNumber, DAYOFWEEK(t.EventStart) AS DayNumber
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_DailyEventCountsbytimeofdaycombined //
CREATE PROCEDURE r_DailyEventCountsbytimeofdaycombined(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Activities VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('D', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT r_Int(SUM(HOUR(t.EventStart) = 0)) AS `0000`,
         r_Int(SUM(HOUR(t.EventStart) = 1)) AS `0100`,
         r_Int(SUM(HOUR(t.EventStart) = 2)) AS `0200`,
         r_Int(SUM(HOUR(t.EventStart) = 3)) AS `0300`,
         r_Int(SUM(HOUR(t.EventStart) = 4)) AS `0400`,
         r_Int(SUM(HOUR(t.EventStart) = 5)) AS `0500`,
         r_Int(SUM(HOUR(t.EventStart) = 6)) AS `0600`,
         r_Int(SUM(HOUR(t.EventStart) = 7)) AS `0700`,
         r_Int(SUM(HOUR(t.EventStart) = 8)) AS `0800`,
         r_Int(SUM(HOUR(t.EventStart) = 9)) AS `0900`,
         r_Int(SUM(HOUR(t.EventStart) = 10)) AS `1000`,
         r_Int(SUM(HOUR(t.EventStart) = 11)) AS `1100`,
         r_Int(SUM(HOUR(t.EventStart) = 12)) AS `1200`,
         r_Int(SUM(HOUR(t.EventStart) = 13)) AS `1300`,
         r_Int(SUM(HOUR(t.EventStart) = 14)) AS `1400`,
         r_Int(SUM(HOUR(t.EventStart) = 15)) AS `1500`,
         r_Int(SUM(HOUR(t.EventStart) = 16)) AS `1600`,
         r_Int(SUM(HOUR(t.EventStart) = 17)) AS `1700`,
         r_Int(SUM(HOUR(t.EventStart) = 18)) AS `1800`,
         r_Int(SUM(HOUR(t.EventStart) = 19)) AS `1900`,
         r_Int(SUM(HOUR(t.EventStart) = 20)) AS `2000`,
         r_Int(SUM(HOUR(t.EventStart) = 21)) AS `2100`,
         r_Int(SUM(HOUR(t.EventStart) = 22)) AS `2200`,
         r_Int(SUM(HOUR(t.EventStart) = 23)) AS `2300`
    FROM r_Rows t;
  SELECT t.TypeName, t.GroupName, t.OfficerName, t.Location, t.EventStart, t.EventEnd, t.EventStart AS IncidentDate,
         t.EventStart AS IncidentTime, t.CaseNumber, DAYOFWEEK(t.EventStart) AS DayNumber
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_FieldIncidentCounts //
CREATE PROCEDURE r_FieldIncidentCounts(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Activities VARCHAR(8000), IN Locations VARCHAR(255), IN GroupBy VARCHAR(255))
BEGIN
  CALL r_RowsFill('F', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  IF GroupBy = 'Locations' THEN
    SELECT MAX(t.TypeName) AS ActivityType, r_Int(COUNT(*)) AS ActivityCount, t.Location FROM r_Rows t GROUP BY t.Location ORDER BY t.Location;
  ELSE
    SELECT t.TypeName AS ActivityType, r_Int(COUNT(*)) AS ActivityCount, MAX(t.Location) AS Location FROM r_Rows t GROUP BY t.TypeName ORDER BY t.TypeName;
  END IF;
  SELECT t.TypeName, t.GroupName, t.OfficerName, t.Location, t.EventStart, t.EventEnd, t.CaseNumber
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_FieldIncidentCountsByDayofWeek //
CREATE PROCEDURE r_FieldIncidentCountsByDayofWeek(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Activities VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('F', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT r_Int(SUM(DAYOFWEEK(t.EventStart) = 1)) AS SundayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 2)) AS MondayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 3)) AS TuesdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 4)) AS WednesdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 5)) AS ThursdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 6)) AS FridayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 7)) AS SaturdayTotal
    FROM r_Rows t;
  SELECT t.TypeName, t.GroupName, t.OfficerName, t.Location, t.EventStart, t.EventEnd, t.EventStart AS IncidentDate,
         t.EventStart AS IncidentTime, t.CaseNumber, DAYOFWEEK(t.EventStart) AS DayNumber
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_FieldIncidentCountsbytimeofdaycombined //
CREATE PROCEDURE r_FieldIncidentCountsbytimeofdaycombined(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Activities VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('F', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT r_Int(SUM(HOUR(t.EventStart) = 0)) AS `0000`,
         r_Int(SUM(HOUR(t.EventStart) = 1)) AS `0100`,
         r_Int(SUM(HOUR(t.EventStart) = 2)) AS `0200`,
         r_Int(SUM(HOUR(t.EventStart) = 3)) AS `0300`,
         r_Int(SUM(HOUR(t.EventStart) = 4)) AS `0400`,
         r_Int(SUM(HOUR(t.EventStart) = 5)) AS `0500`,
         r_Int(SUM(HOUR(t.EventStart) = 6)) AS `0600`,
         r_Int(SUM(HOUR(t.EventStart) = 7)) AS `0700`,
         r_Int(SUM(HOUR(t.EventStart) = 8)) AS `0800`,
         r_Int(SUM(HOUR(t.EventStart) = 9)) AS `0900`,
         r_Int(SUM(HOUR(t.EventStart) = 10)) AS `1000`,
         r_Int(SUM(HOUR(t.EventStart) = 11)) AS `1100`,
         r_Int(SUM(HOUR(t.EventStart) = 12)) AS `1200`,
         r_Int(SUM(HOUR(t.EventStart) = 13)) AS `1300`,
         r_Int(SUM(HOUR(t.EventStart) = 14)) AS `1400`,
         r_Int(SUM(HOUR(t.EventStart) = 15)) AS `1500`,
         r_Int(SUM(HOUR(t.EventStart) = 16)) AS `1600`,
         r_Int(SUM(HOUR(t.EventStart) = 17)) AS `1700`,
         r_Int(SUM(HOUR(t.EventStart) = 18)) AS `1800`,
         r_Int(SUM(HOUR(t.EventStart) = 19)) AS `1900`,
         r_Int(SUM(HOUR(t.EventStart) = 20)) AS `2000`,
         r_Int(SUM(HOUR(t.EventStart) = 21)) AS `2100`,
         r_Int(SUM(HOUR(t.EventStart) = 22)) AS `2200`,
         r_Int(SUM(HOUR(t.EventStart) = 23)) AS `2300`
    FROM r_Rows t;
  SELECT t.TypeName, t.GroupName, t.OfficerName, t.Location, t.EventStart, t.EventEnd, t.EventStart AS IncidentDate,
         t.EventStart AS IncidentTime, t.CaseNumber, DAYOFWEEK(t.EventStart) AS DayNumber
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_IncidentCountsByDayofWeek //
CREATE PROCEDURE r_IncidentCountsByDayofWeek(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Incidents VARCHAR(255), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT r_Int(SUM(DAYOFWEEK(t.EventStart) = 1)) AS SundayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 2)) AS MondayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 3)) AS TuesdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 4)) AS WednesdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 5)) AS ThursdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 6)) AS FridayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 7)) AS SaturdayTotal
    FROM r_Rows t;
  SELECT t.TypeName AS IncidentType, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart AS IncidentDate,
         t.EventStart AS IncidentTime, DAYOFWEEK(t.EventStart) AS DayNumber
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_IncidentCountsByTimeofDayCombined //
CREATE PROCEDURE r_IncidentCountsByTimeofDayCombined(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Incidents VARCHAR(255), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT r_Int(SUM(HOUR(t.EventStart) = 0)) AS `0000`,
         r_Int(SUM(HOUR(t.EventStart) = 1)) AS `0100`,
         r_Int(SUM(HOUR(t.EventStart) = 2)) AS `0200`,
         r_Int(SUM(HOUR(t.EventStart) = 3)) AS `0300`,
         r_Int(SUM(HOUR(t.EventStart) = 4)) AS `0400`,
         r_Int(SUM(HOUR(t.EventStart) = 5)) AS `0500`,
         r_Int(SUM(HOUR(t.EventStart) = 6)) AS `0600`,
         r_Int(SUM(HOUR(t.EventStart) = 7)) AS `0700`,
         r_Int(SUM(HOUR(t.EventStart) = 8)) AS `0800`,
         r_Int(SUM(HOUR(t.EventStart) = 9)) AS `0900`,
         r_Int(SUM(HOUR(t.EventStart) = 10)) AS `1000`,
         r_Int(SUM(HOUR(t.EventStart) = 11)) AS `1100`,
         r_Int(SUM(HOUR(t.EventStart) = 12)) AS `1200`,
         r_Int(SUM(HOUR(t.EventStart) = 13)) AS `1300`,
         r_Int(SUM(HOUR(t.EventStart) = 14)) AS `1400`,
         r_Int(SUM(HOUR(t.EventStart) = 15)) AS `1500`,
         r_Int(SUM(HOUR(t.EventStart) = 16)) AS `1600`,
         r_Int(SUM(HOUR(t.EventStart) = 17)) AS `1700`,
         r_Int(SUM(HOUR(t.EventStart) = 18)) AS `1800`,
         r_Int(SUM(HOUR(t.EventStart) = 19)) AS `1900`,
         r_Int(SUM(HOUR(t.EventStart) = 20)) AS `2000`,
         r_Int(SUM(HOUR(t.EventStart) = 21)) AS `2100`,
         r_Int(SUM(HOUR(t.EventStart) = 22)) AS `2200`,
         r_Int(SUM(HOUR(t.EventStart) = 23)) AS `2300`
    FROM r_Rows t;
  SELECT t.TypeName AS IncidentType, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart AS IncidentDate,
         t.EventStart AS IncidentTime, DAYOFWEEK(t.EventStart) AS DayNumber
    FROM r_Rows t ORDER BY t.EventStart;
END //

-- ORIO counts: one row per report (its type, group and officer) made in the dates; the report counts them.
DROP PROCEDURE IF EXISTS r_ORIOCounts //
CREATE PROCEDURE r_ORIOCounts(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36),
    IN fk_Group INT)
BEGIN
  SELECT rt.ReportType, g.`Group` AS GroupName, COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS OfficerName
    FROM Report r JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType
    LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
    LEFT JOIN `User` u ON u.pk_User = r.fk_User LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE r.IsIssuedInError = 0
     AND COALESCE(r.RecordDate, r.CreateDate) >= DATE(StartDate) AND COALESCE(r.RecordDate, r.CreateDate) < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(fk_UserToGet, -1) <= 0 OR r.fk_User = fk_UserToGet)
     AND ((IFNULL(fk_Group, -1) > 0 AND r.fk_Group = fk_Group)
       OR (IFNULL(fk_Group, -1) <= 0 AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)))
   ORDER BY g.`Group`, OfficerName, rt.ReportType;
END //

-- Group activity: the group names, the activity totals and each group's activities, from the daily
-- events of the group (or, with IsAllGroups, of all the user's groups). PerDay divides by the days.
DROP PROCEDURE IF EXISTS r_groupactivityFill //
CREATE PROCEDURE r_groupactivityFill(IN fk_Group INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN IsAllGroups BOOLEAN,
    IN PerDay BOOLEAN)
BEGIN
  DECLARE days INT DEFAULT IF(PerDay, GREATEST(DATEDIFF(EndDate, StartDate) + 1, 1), 1);
  CALL r_RowsFill('D', -1, StartDate, EndDate, fk_User, IF(IFNULL(IsAllGroups, 0), -1, fk_Group), '', '');
  SELECT DISTINCT t.GroupName AS groupName FROM r_Rows t ORDER BY t.GroupName;
  SELECT t.TypeName AS activityType, r_Int(ROUND(COUNT(*) / days)) AS activityCount FROM r_Rows t GROUP BY t.TypeName ORDER BY t.TypeName;
  SELECT t.fk_Group AS groupid, t.GroupName AS groupname, t.TypeName AS activityType, r_Int(ROUND(COUNT(*) / days)) AS activityCount
    FROM r_Rows t GROUP BY t.fk_Group, t.GroupName, t.TypeName ORDER BY t.GroupName, t.TypeName;
END //

DROP PROCEDURE IF EXISTS r_groupactivitysummary //
CREATE PROCEDURE r_groupactivitysummary(IN fk_Group INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36),
    IN IsAllGroups BOOLEAN)
BEGIN
  CALL r_groupactivityFill(fk_Group, StartDate, EndDate, fk_User, IsAllGroups, 0);
END //

DROP PROCEDURE IF EXISTS r_groupactivityaveragebyday //
CREATE PROCEDURE r_groupactivityaveragebyday(IN fk_Group INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36),
    IN IsAllGroups BOOLEAN)
BEGIN
  CALL r_groupactivityFill(fk_Group, StartDate, EndDate, fk_User, IsAllGroups, 1);
END //

-- The group's daily summary: its group shifts (IsShiftInfo, with the narrative) and daily events, by time.
DROP PROCEDURE IF EXISTS r_groupactivityget //
CREATE PROCEDURE r_groupactivityget(IN fk_Group INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36))
BEGIN
  CALL r_RowsFill('D', -1, StartDate, EndDate, fk_User, fk_Group, '', '');
  SELECT 1 AS IsShiftInfo, s.ShiftStart AS EventStart, s.ShiftEnd AS EventEnd, s.Narrative, NULL AS Location, NULL AS Address,
         NULL AS ActivityType, NULL AS Note
    FROM GroupShiftInformation s
   WHERE s.fk_Group = fk_Group AND s.ShiftStart >= DATE(StartDate) AND s.ShiftStart < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
  UNION ALL
  SELECT 0, t.EventStart, t.EventEnd, NULL, t.Location, CONCAT_WS(' ', d.StreetNumber, d.Street, d.Apartment), t.TypeName, d.Note
    FROM r_Rows t JOIN UserDailyEvent d ON d.pk_UserDailyEvent = t.pk
  ORDER BY 2;
END //

-- The property release letter (PropertyReleaseLetter, PropertyOnHandRelease): the property item, how it
-- is released (its disposition) and its note.
DROP PROCEDURE IF EXISTS r_PropertyOnHandReleaseForm //
CREATE PROCEDURE r_PropertyOnHandReleaseForm(IN fk_PropertyOnHand INT, IN fk_User INT, IN SessionID VARCHAR(36))
BEGIN
  SELECT p.pk_Property AS pk_PropertyOnHand, p.Description, d.Disposition AS PropertyReleaseMethod, p.Note
    FROM Property p LEFT JOIN Disposition d ON d.pk_Disposition = p.fk_Disposition
   WHERE p.pk_Property = fk_PropertyOnHand;
END //

DELIMITER ;

-- Training records (the Training module's own pages are not in the first commit): a person's training of a type,
-- when it was taken and when it expires. TrainingReportPrint prints a person's (PersonTrainingReport),
-- TrainingReporting the expired ones (Training_Expired_Report.rpt).
CREATE TABLE IF NOT EXISTS TrainingType (
  pk_TrainingType INT AUTO_INCREMENT PRIMARY KEY,
  TrainingType VARCHAR(100) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS PersonTraining (
  pk_PersonTraining INT AUTO_INCREMENT PRIMARY KEY,
  fk_Person INT NOT NULL,
  fk_TrainingType INT NOT NULL,
  fk_Group INT NULL,
  TrainingDate DATETIME NULL,
  ExpirationDate DATETIME NULL,
  Note VARCHAR(500) NULL,
  KEY ix_PersonTraining_Person (fk_Person)
);

DELIMITER //

DROP PROCEDURE IF EXISTS r_PersonTraining //
CREATE PROCEDURE r_PersonTraining(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36),
    IN TrainingType INT)
BEGIN
  SELECT CONCAT_WS(', ', p.LastName, p.FirstName) AS PersonName, tt.TrainingType, t.TrainingDate, t.ExpirationDate, t.Note
    FROM PersonTraining t JOIN Person p ON p.pk_Person = t.fk_Person
    LEFT JOIN TrainingType tt ON tt.pk_TrainingType = t.fk_TrainingType
   WHERE t.fk_Person = fk_UserToGet
     AND t.TrainingDate >= DATE(StartDate) AND t.TrainingDate < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(TrainingType, -1) <= 0 OR t.fk_TrainingType = TrainingType)
   ORDER BY t.TrainingDate;
END //

DROP PROCEDURE IF EXISTS Training_Expired_Report //
-- TrainingReporting passes the range of expiration dates, the group (-1: the user's groups) and the description.
CREATE PROCEDURE Training_Expired_Report(IN StartDate DATETIME, IN EndDate DATETIME, IN fk_Group INT, IN fk_User INT,
    IN Description VARCHAR(200))
BEGIN
  SELECT CONCAT_WS(', ', p.LastName, p.FirstName) AS PersonName, tt.TrainingType, g.`Group` AS GroupName, t.TrainingDate, t.ExpirationDate,
         Description AS ReportDescription
    FROM PersonTraining t JOIN Person p ON p.pk_Person = t.fk_Person
    LEFT JOIN TrainingType tt ON tt.pk_TrainingType = t.fk_TrainingType
    LEFT JOIN `Group` g ON g.pk_Group = t.fk_Group
   WHERE t.ExpirationDate < NOW()
     AND t.ExpirationDate >= DATE(StartDate) AND t.ExpirationDate < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(fk_Group, -1) > 0 AND t.fk_Group = fk_Group
          OR IFNULL(fk_Group, -1) <= 0 AND t.fk_Group IN (SELECT m.fk_Group FROM GroupMember m WHERE m.fk_Member = fk_User AND m.IsGroup = 0))
   ORDER BY p.LastName, p.FirstName, t.ExpirationDate;
END //

DELIMITER ;

-- Online reporting: a complaint filed online (its module type, the group it went to, who filed it and what
-- happened). The online reporting site that files them is not in the first commit; PrintOLRComplaints
-- prints one (Online_Reporting_Main.rpt).
CREATE TABLE IF NOT EXISTS OLRComplaint (
  pk_OLRComplaint INT AUTO_INCREMENT PRIMARY KEY,
  ComplaintNumber VARCHAR(50) NOT NULL,
  ModuleType INT NOT NULL,
  fk_Group INT NULL,
  ComplainantName VARCHAR(100) NULL,
  ComplainantPhone VARCHAR(30) NULL,
  IncidentDate DATETIME NULL,
  Location VARCHAR(200) NULL,
  Complaint TEXT NULL,
  RecordDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3),
  KEY ix_OLRComplaint_Number (ComplaintNumber)
);

DELIMITER //

DROP PROCEDURE IF EXISTS Online_Reporting_Main //
CREATE PROCEDURE Online_Reporting_Main(IN ComplaintNumber VARCHAR(50), IN ModuleType INT, IN MainID INT, IN GroupId INT)
BEGIN
  SELECT c.ComplaintNumber, c.ModuleType, g.`Group` AS GroupName, c.ComplainantName, c.ComplainantPhone, c.IncidentDate, c.Location,
         c.Complaint, c.RecordDate
    FROM OLRComplaint c LEFT JOIN `Group` g ON g.pk_Group = c.fk_Group
   WHERE c.ComplaintNumber = ComplaintNumber AND c.ModuleType = ModuleType
     AND (IFNULL(MainID, -1) <= 0 OR c.pk_OLRComplaint = MainID)
     AND (IFNULL(GroupId, -1) <= 0 OR c.fk_Group = GroupId);
END //

-- PrintIntermediatePage's PropertyTrackingReport.rpt: a property item of a report and its check-outs and check-ins.
DROP PROCEDURE IF EXISTS PropertyTrackingReport //
CREATE PROCEDURE PropertyTrackingReport(IN pk_PropertyId INT, IN fk_Report VARCHAR(50))
BEGIN
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, p.Brand, p.Model, p.SerialNumber, c.CheckOutDate, c.ExpReturnDate,
         c.WhereBeingBrought, c.CheckoutNotes, c.CheckinDate, c.CheckInNotes,
         COALESCE(NULLIF(CONCAT_WS(', ', po.LastName, po.FirstName), ''), uo.`User`) AS CheckOutOfficerName,
         COALESCE(NULLIF(CONCAT_WS(', ', pi.LastName, pi.FirstName), ''), ui.`User`) AS CheckInOfficerName
    FROM Property p LEFT JOIN Report r ON r.pk_Report = p.fk_Report
    LEFT JOIN PropertyCheckInOut c ON c.fk_PropertyId = p.pk_Property
    LEFT JOIN `User` uo ON uo.pk_User = c.CheckOutOfficer LEFT JOIN Person po ON po.pk_Person = uo.fk_Person
    LEFT JOIN `User` ui ON ui.pk_User = c.OfficerCheckingIn LEFT JOIN Person pi ON pi.pk_Person = ui.fk_Person
   WHERE p.pk_Property = pk_PropertyId AND (IFNULL(fk_Report, '') = '' OR p.fk_Report = fk_Report)
   ORDER BY c.CheckOutDate;
END //

DELIMITER ;

-- Year to date (from the first of January), by time of day per type and group (with the details of one), and the
-- field incidents' average by weekday (per week of the dates).
DELIMITER //

DROP PROCEDURE IF EXISTS r_DailyEventYTDCounts //
CREATE PROCEDURE r_DailyEventYTDCounts(IN fk_UserToGet INT, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN Activities VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('D', fk_UserToGet, MAKEDATE(YEAR(NOW()), 1), NOW(), fk_User, fk_Group, Activities, Locations);
  SELECT t.TypeName AS ActivityType, r_Int(COUNT(*)) AS ActivityCount FROM r_Rows t GROUP BY t.TypeName ORDER BY t.TypeName;
  SELECT t.TypeName AS ReportType, t.GroupName, t.OfficerName, t.EventStart AS `date` FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_FieldIncidentYTDCounts //
CREATE PROCEDURE r_FieldIncidentYTDCounts(IN fk_UserToGet INT, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN Activities VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('F', fk_UserToGet, MAKEDATE(YEAR(NOW()), 1), NOW(), fk_User, fk_Group, Activities, Locations);
  SELECT t.TypeName AS ActivityType, r_Int(COUNT(*)) AS ActivityCount FROM r_Rows t GROUP BY t.TypeName ORDER BY t.TypeName;
  SELECT t.TypeName AS ReportType, t.GroupName, t.OfficerName, t.EventStart AS `date` FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_IncidentYTDCounts //
CREATE PROCEDURE r_IncidentYTDCounts(IN fk_UserToGet INT, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN Incidents VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, MAKEDATE(YEAR(NOW()), 1), NOW(), fk_User, fk_Group, Incidents, Locations);
  SELECT t.TypeName AS IncidentType, r_Int(COUNT(*)) AS IncidentCount FROM r_Rows t GROUP BY t.TypeName ORDER BY t.TypeName;
  SELECT t.TypeName AS ReportType, t.GroupName, t.OfficerName, t.EventStart AS `date` FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_FieldIncidentCountsByTimeofDay //
CREATE PROCEDURE r_FieldIncidentCountsByTimeofDay(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Activities VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('F', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT r_Int(SUM(HOUR(t.EventStart) = 0)) AS `0000`,
         r_Int(SUM(HOUR(t.EventStart) = 1)) AS `0100`,
         r_Int(SUM(HOUR(t.EventStart) = 2)) AS `0200`,
         r_Int(SUM(HOUR(t.EventStart) = 3)) AS `0300`,
         r_Int(SUM(HOUR(t.EventStart) = 4)) AS `0400`,
         r_Int(SUM(HOUR(t.EventStart) = 5)) AS `0500`,
         r_Int(SUM(HOUR(t.EventStart) = 6)) AS `0600`,
         r_Int(SUM(HOUR(t.EventStart) = 7)) AS `0700`,
         r_Int(SUM(HOUR(t.EventStart) = 8)) AS `0800`,
         r_Int(SUM(HOUR(t.EventStart) = 9)) AS `0900`,
         r_Int(SUM(HOUR(t.EventStart) = 10)) AS `1000`,
         r_Int(SUM(HOUR(t.EventStart) = 11)) AS `1100`,
         r_Int(SUM(HOUR(t.EventStart) = 12)) AS `1200`,
         r_Int(SUM(HOUR(t.EventStart) = 13)) AS `1300`,
         r_Int(SUM(HOUR(t.EventStart) = 14)) AS `1400`,
         r_Int(SUM(HOUR(t.EventStart) = 15)) AS `1500`,
         r_Int(SUM(HOUR(t.EventStart) = 16)) AS `1600`,
         r_Int(SUM(HOUR(t.EventStart) = 17)) AS `1700`,
         r_Int(SUM(HOUR(t.EventStart) = 18)) AS `1800`,
         r_Int(SUM(HOUR(t.EventStart) = 19)) AS `1900`,
         r_Int(SUM(HOUR(t.EventStart) = 20)) AS `2000`,
         r_Int(SUM(HOUR(t.EventStart) = 21)) AS `2100`,
         r_Int(SUM(HOUR(t.EventStart) = 22)) AS `2200`,
         r_Int(SUM(HOUR(t.EventStart) = 23)) AS `2300`,
         t.TypeName AS ActivityType, t.fk_Type AS pk_ActivityType, t.GroupName, t.fk_Group AS pk_group
    FROM r_Rows t GROUP BY t.fk_Type, t.TypeName, t.fk_Group, t.GroupName ORDER BY t.GroupName, t.TypeName;
END //

DROP PROCEDURE IF EXISTS r_FieldIncidentCountsByTimeofDayDetails //
CREATE PROCEDURE r_FieldIncidentCountsByTimeofDayDetails(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Activities VARCHAR(8000), IN Locations VARCHAR(255), IN pk_ActivityType VARCHAR(255), IN pk_group VARCHAR(255))
BEGIN
  CALL r_RowsFill('F', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT t.TypeName, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart, t.EventStart, DAYOFWEEK(t.EventStart)
    FROM r_Rows t WHERE t.fk_Type = pk_ActivityType AND t.fk_Group = pk_group ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_IncidentCountsByTimeofDay //
CREATE PROCEDURE r_IncidentCountsByTimeofDay(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Incidents VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT r_Int(SUM(HOUR(t.EventStart) = 0)) AS `0000`,
         r_Int(SUM(HOUR(t.EventStart) = 1)) AS `0100`,
         r_Int(SUM(HOUR(t.EventStart) = 2)) AS `0200`,
         r_Int(SUM(HOUR(t.EventStart) = 3)) AS `0300`,
         r_Int(SUM(HOUR(t.EventStart) = 4)) AS `0400`,
         r_Int(SUM(HOUR(t.EventStart) = 5)) AS `0500`,
         r_Int(SUM(HOUR(t.EventStart) = 6)) AS `0600`,
         r_Int(SUM(HOUR(t.EventStart) = 7)) AS `0700`,
         r_Int(SUM(HOUR(t.EventStart) = 8)) AS `0800`,
         r_Int(SUM(HOUR(t.EventStart) = 9)) AS `0900`,
         r_Int(SUM(HOUR(t.EventStart) = 10)) AS `1000`,
         r_Int(SUM(HOUR(t.EventStart) = 11)) AS `1100`,
         r_Int(SUM(HOUR(t.EventStart) = 12)) AS `1200`,
         r_Int(SUM(HOUR(t.EventStart) = 13)) AS `1300`,
         r_Int(SUM(HOUR(t.EventStart) = 14)) AS `1400`,
         r_Int(SUM(HOUR(t.EventStart) = 15)) AS `1500`,
         r_Int(SUM(HOUR(t.EventStart) = 16)) AS `1600`,
         r_Int(SUM(HOUR(t.EventStart) = 17)) AS `1700`,
         r_Int(SUM(HOUR(t.EventStart) = 18)) AS `1800`,
         r_Int(SUM(HOUR(t.EventStart) = 19)) AS `1900`,
         r_Int(SUM(HOUR(t.EventStart) = 20)) AS `2000`,
         r_Int(SUM(HOUR(t.EventStart) = 21)) AS `2100`,
         r_Int(SUM(HOUR(t.EventStart) = 22)) AS `2200`,
         r_Int(SUM(HOUR(t.EventStart) = 23)) AS `2300`,
         t.TypeName AS IncidentType, t.fk_Type AS pk_IncidentType, t.GroupName, t.fk_Group AS pk_group
    FROM r_Rows t GROUP BY t.fk_Type, t.TypeName, t.fk_Group, t.GroupName ORDER BY t.GroupName, t.TypeName;
END //

DROP PROCEDURE IF EXISTS r_IncidentCountsByTimeofDayDetails //
CREATE PROCEDURE r_IncidentCountsByTimeofDayDetails(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN showDetails BOOLEAN, IN Incidents VARCHAR(8000), IN Locations VARCHAR(255), IN pk_IncidentType VARCHAR(255), IN pk_group VARCHAR(255))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT t.TypeName, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart, t.EventStart, DAYOFWEEK(t.EventStart)
    FROM r_Rows t WHERE t.fk_Type = pk_IncidentType AND t.fk_Group = pk_group ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS r_FieldIncidentAverageByDay //
CREATE PROCEDURE r_FieldIncidentAverageByDay(IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT, IN Activities VARCHAR(8000), IN Locations VARCHAR(255))
BEGIN
  DECLARE weeks INT DEFAULT GREATEST(CEIL((DATEDIFF(EndDate, StartDate) + 1) / 7), 1);
  CALL r_RowsFill('F', -1, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT r_Int(SUM(DAYOFWEEK(t.EventStart) = 1)) AS SundayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 2)) AS MondayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 3)) AS TuesdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 4)) AS WednesdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 5)) AS ThursdayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 6)) AS FridayTotal,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 7)) AS SaturdayTotal
    FROM r_Rows t;
  SELECT t.GroupName, t.TypeName AS ActivityType,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 1)) AS Sunday, SUM(DAYOFWEEK(t.EventStart) = 1) / weeks AS SundayAverage,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 2)) AS Monday, SUM(DAYOFWEEK(t.EventStart) = 2) / weeks AS MondayAverage,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 3)) AS Tuesday, SUM(DAYOFWEEK(t.EventStart) = 3) / weeks AS TuesdayAverage,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 4)) AS Wednesday, SUM(DAYOFWEEK(t.EventStart) = 4) / weeks AS WednesdayAverage,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 5)) AS Thursday, SUM(DAYOFWEEK(t.EventStart) = 5) / weeks AS ThursdayAverage,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 6)) AS Friday, SUM(DAYOFWEEK(t.EventStart) = 6) / weeks AS FridayAverage,
         r_Int(SUM(DAYOFWEEK(t.EventStart) = 7)) AS Saturday, SUM(DAYOFWEEK(t.EventStart) = 7) / weeks AS SaturdayAverage
    FROM r_Rows t GROUP BY t.fk_Group, t.GroupName, t.TypeName ORDER BY t.GroupName, t.TypeName;
END //

DROP PROCEDURE IF EXISTS r_ORIOYTDCounts //
CREATE PROCEDURE r_ORIOYTDCounts(IN fk_UserToGet INT, IN fk_User INT, IN SessionID VARCHAR(36), IN fk_Group INT)
BEGIN
  SELECT rt.ReportType, g.`Group` AS GroupName, COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS OfficerName,
         COALESCE(r.RecordDate, r.CreateDate) AS `date`
    FROM Report r JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType
    LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
    LEFT JOIN `User` u ON u.pk_User = r.fk_User LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE r.IsIssuedInError = 0 AND COALESCE(r.RecordDate, r.CreateDate) >= MAKEDATE(YEAR(NOW()), 1)
     AND (IFNULL(fk_UserToGet, -1) <= 0 OR r.fk_User = fk_UserToGet)
     AND ((IFNULL(fk_Group, -1) > 0 AND r.fk_Group = fk_Group)
       OR (IFNULL(fk_Group, -1) <= 0 AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)))
   ORDER BY g.`Group`, OfficerName, rt.ReportType;
END //

DELIMITER ;

-- ReportContactPrint: the report's titles (its type and reference number), and its print (UseOfForceReport.rpt) of
-- the chosen contacts (entityId: their keys as a quoted comma list) with the force used on them and by whom.
DELIMITER //

DROP PROCEDURE IF EXISTS r_superreporttitles //
CREATE PROCEDURE r_superreporttitles(IN pk_Report VARCHAR(36))
BEGIN
  SELECT rt.ReportType, r.ReferenceNumber, g.`Group` AS GroupName
    FROM Report r LEFT JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
   WHERE r.pk_Report = pk_Report;
END //

DROP PROCEDURE IF EXISTS UseOfForceReport //
CREATE PROCEDURE UseOfForceReport(IN entityId VARCHAR(8000), IN entityAddressId VARCHAR(8000), IN ReportId VARCHAR(50), IN pk_report VARCHAR(50),
    IN groupId INT)
BEGIN
  SELECT r.ReferenceNumber, e.pk_Entity, CONCAT_WS(' ', e.FirstName, e.LastName) AS ContactName, e.BusinessName, f.fk_Force AS ForceUsed,
         COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS OfficerName
    FROM Entity e JOIN Report r ON r.pk_Report = e.fk_Report
    LEFT JOIN EntityOffenderForceUsedByOfficer f ON f.fk_Entity = e.pk_Entity
    LEFT JOIN `User` u ON u.pk_User = f.fk_User LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE e.fk_Report = TRIM(BOTH CHAR(39) FROM IFNULL(pk_report, ReportId))
     AND FIND_IN_SET(e.pk_Entity, REPLACE(TRIM(BOTH CHAR(39) FROM entityId), ' ', '')) > 0
   ORDER BY e.LastName, e.FirstName;
END //

DELIMITER ;

-- PersonalProperty's print (Jail_Personal_Property.rpt, its values set by position): the personal property kept
-- for the contact, under the company's name.
DELIMITER //

DROP PROCEDURE IF EXISTS Jail_Personal_Property //
CREATE PROCEDURE Jail_Personal_Property(IN fk_MasterName INT, IN CompanyName VARCHAR(200))
BEGIN
  SELECT CompanyName AS CompanyName, CONCAT_WS(' ', e.FirstName, e.LastName) AS ContactName, a.PropertyItem, a.ItemColor, a.Description,
         a.Quantity, a.ItemValue, a.PropertyStored, a.RecordDate
    FROM ArrestPersonalProperty a LEFT JOIN Entity e ON e.pk_Entity = a.fk_MasterName
   WHERE a.fk_MasterName = fk_MasterName
   ORDER BY a.RecordDate;
END //

DELIMITER ;

-- PrintIntermediatePage's inventory prints of a group's property on hand (pk_Group): Property_Inventory_Scanned
-- lists the items that are in custody (not checked out), ordered by OrderBy (Location, Description or the
-- reference number; @Count, when given, keeps that many); Property_Inventory_Difference lists the items on hand
-- that are not in the property room (checked out and not checked back in).
DELIMITER //

DROP PROCEDURE IF EXISTS Property_Inventory_Scanned //
CREATE PROCEDURE Property_Inventory_Scanned(IN `Count` INT, IN OrderBy VARCHAR(50), IN pk_Group INT)
BEGIN
  DECLARE n INT DEFAULT IF(IFNULL(`Count`, 0) > 0, `Count`, 1000000);
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, p.Brand, p.Model, p.SerialNumber, l.PropertyLocation AS Location
    FROM Property p JOIN Report r ON r.pk_Report = p.fk_Report
    LEFT JOIN h_PropertyLocation l ON l.pk_PropertyLocation = p.fk_PropertyLocation
   WHERE p.IsPropertyOnHand = 1 AND p.IsDeleted = 0 AND r.fk_Group = pk_Group
     AND NOT EXISTS (SELECT 1 FROM PropertyCheckInOut c WHERE c.fk_PropertyId = p.pk_Property AND c.CheckOutDate IS NOT NULL AND c.CheckinDate IS NULL)
   ORDER BY CASE OrderBy WHEN 'Location' THEN l.PropertyLocation WHEN 'Description' THEN p.Description ELSE r.ReferenceNumber END, p.pk_Property
   LIMIT n;
END //

DROP PROCEDURE IF EXISTS Property_Inventory_Difference //
CREATE PROCEDURE Property_Inventory_Difference(IN pk_Group INT)
BEGIN
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, c.CheckOutDate, c.ExpReturnDate, c.WhereBeingBrought
    FROM Property p JOIN Report r ON r.pk_Report = p.fk_Report
    JOIN PropertyCheckInOut c ON c.fk_PropertyId = p.pk_Property AND c.CheckOutDate IS NOT NULL AND c.CheckinDate IS NULL
   WHERE p.IsPropertyOnHand = 1 AND p.IsDeleted = 0 AND r.fk_Group = pk_Group
   ORDER BY c.CheckOutDate;
END //

DELIMITER ;

-- The typed Crystal reports that no page of the first commit creates, each run by the Crystal stand-in as the
-- procedure of its name with the report's parameters: incident counts and lists (with their costs, damage and
-- injuries), the daily event logs, a report's contacts and property, a contact's force and the property inventory.
DELIMITER //

DROP PROCEDURE IF EXISTS Incident_Counts //
CREATE PROCEDURE Incident_Counts(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Incidents VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT t.TypeName AS IncidentType, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart AS IncidentDate,
         DAYNAME(t.EventStart) AS DayName
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS Incident_Counts_by_Day_of_Week //
CREATE PROCEDURE Incident_Counts_by_Day_of_Week(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Incidents VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT t.TypeName AS IncidentType, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart AS IncidentDate,
         DAYNAME(t.EventStart) AS DayName
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS Incident_Report_List //
CREATE PROCEDURE Incident_Report_List(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Incidents VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT t.TypeName AS IncidentType, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart AS IncidentDate,
         DAYNAME(t.EventStart) AS DayName
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS Incident_Counts_Cost_Report //
CREATE PROCEDURE Incident_Counts_Cost_Report(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Incidents VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT t.TypeName AS IncidentType, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart AS IncidentDate,
         DAYNAME(t.EventStart) AS DayName, (SELECT SUM(CAST(c.ItemCost AS DECIMAL(19,2))) FROM IncidentCost c WHERE c.fk_Report = t.pk) AS Cost
    FROM r_Rows t ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS Incident_Counts_Damage_Reported //
CREATE PROCEDURE Incident_Counts_Damage_Reported(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, '', Locations);
  SELECT t.TypeName AS IncidentType, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart AS IncidentDate,
         DAYNAME(t.EventStart) AS DayName, d.DamagedItems, d.EstDamageAmount
    FROM r_Rows t JOIN DamageInfoReport d ON d.fk_Report = t.pk ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS Incident_Counts_Injury_Cost_Report //
CREATE PROCEDURE Incident_Counts_Injury_Cost_Report(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Incidents VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('I', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Incidents, Locations);
  SELECT t.TypeName AS IncidentType, t.GroupName, t.OfficerName, t.CaseNumber, t.Location, t.EventStart AS IncidentDate,
         DAYNAME(t.EventStart) AS DayName, j.LocationOfInjury, j.FirstAidGiven
    FROM r_Rows t JOIN InjuryInfoReport j ON j.fk_Report = t.pk ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS DailyEventLog_CR //
CREATE PROCEDURE DailyEventLog_CR(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Activities VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('D', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT t.EventStart, t.EventEnd, t.OfficerName, t.GroupName, t.TypeName AS ActivityType, t.Location, t.CaseNumber, d.Note
    FROM r_Rows t JOIN UserDailyEvent d ON d.pk_UserDailyEvent = t.pk ORDER BY t.EventStart;
END //

DROP PROCEDURE IF EXISTS DailyEventLog_CR_ByOfficer //
CREATE PROCEDURE DailyEventLog_CR_ByOfficer(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Activities VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('D', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT t.EventStart, t.EventEnd, t.OfficerName, t.GroupName, t.TypeName AS ActivityType, t.Location, t.CaseNumber, d.Note
    FROM r_Rows t JOIN UserDailyEvent d ON d.pk_UserDailyEvent = t.pk ORDER BY t.OfficerName, t.EventStart;
END //

DROP PROCEDURE IF EXISTS DailyEventShifts_CR //
CREATE PROCEDURE DailyEventShifts_CR(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Activities VARCHAR(8000), IN Locations VARCHAR(8000))
BEGIN
  CALL r_RowsFill('D', fk_UserToGet, StartDate, EndDate, fk_User, fk_Group, Activities, Locations);
  SELECT 1 AS IsShiftInfo, s.ShiftStart AS EventStart, s.ShiftEnd AS EventEnd, NULL AS OfficerName, g.`Group` AS GroupName,
         NULL AS ActivityType, NULL AS Location, s.Narrative AS Note
    FROM GroupShiftInformation s LEFT JOIN `Group` g ON g.pk_Group = s.fk_Group
   WHERE s.ShiftStart >= DATE(StartDate) AND s.ShiftStart < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(fk_Group, -1) <= 0 OR s.fk_Group = fk_Group)
  UNION ALL
  SELECT 0, t.EventStart, t.EventEnd, t.OfficerName, t.GroupName, t.TypeName, t.Location, d.Note
    FROM r_Rows t JOIN UserDailyEvent d ON d.pk_UserDailyEvent = t.pk
  ORDER BY 2;
END //

DROP PROCEDURE IF EXISTS Reporting_Report_Contacts //
CREATE PROCEDURE Reporting_Report_Contacts(IN REPORTID VARCHAR(50))
BEGIN
  SELECT e.pk_Entity, e.FirstName, e.MiddleName, e.LastName, e.BusinessName, e.DateOfBirth,
         CONCAT_WS(' ', e.StreetNumber, e.Street, e.Apartment) AS Address, e.City, e.State, e.Zip
    FROM Entity e WHERE e.fk_Report = TRIM(BOTH CHAR(39) FROM REPORTID) ORDER BY e.LastName, e.FirstName;
END //

DROP PROCEDURE IF EXISTS Reporting_Report_Property //
CREATE PROCEDURE Reporting_Report_Property(IN REPORTID VARCHAR(50))
BEGIN
  SELECT p.pk_Property, p.Description, p.Brand, p.Model, p.SerialNumber, p.Quantity, p.Value, p.Note
    FROM Property p WHERE p.fk_Report = TRIM(BOTH CHAR(39) FROM REPORTID) AND p.IsDeleted = 0 ORDER BY p.pk_Property;
END //

DROP PROCEDURE IF EXISTS OfficerForce //
CREATE PROCEDURE OfficerForce(IN fk_Entity INT, IN fk_User INT)
BEGIN
  SELECT f.pk_EntityOffenderForceUsedByOfficer, f.fk_Force AS ForceUsed,
         COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS OfficerName
    FROM EntityOffenderForceUsedByOfficer f LEFT JOIN `User` u ON u.pk_User = f.fk_User LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE f.fk_Entity = fk_Entity;
END //

DROP PROCEDURE IF EXISTS Property_Full_Inventory_Report //
CREATE PROCEDURE Property_Full_Inventory_Report(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN OrderBy VARCHAR(50))
BEGIN
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, p.Brand, p.Model, p.SerialNumber, p.Quantity, p.Value,
         COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) AS RecordDate, g.`Group` AS GroupName
    FROM Property p JOIN Report r ON r.pk_Report = p.fk_Report LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
   WHERE p.IsDeleted = 0
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) >= DATE(StartDate)
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(fk_UserToGet, -1) <= 0 OR r.fk_User = fk_UserToGet)
     AND ((IFNULL(fk_Group, -1) > 0 AND r.fk_Group = fk_Group)
       OR (IFNULL(fk_Group, -1) <= 0 AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)))
   ORDER BY r.ReferenceNumber, p.pk_Property;
END //

DROP PROCEDURE IF EXISTS Property_Inventory_In_Custody_Report //
CREATE PROCEDURE Property_Inventory_In_Custody_Report(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN OrderBy VARCHAR(50))
BEGIN
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, p.Brand, p.Model, p.SerialNumber, p.Quantity, p.Value,
         COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) AS RecordDate, g.`Group` AS GroupName
    FROM Property p JOIN Report r ON r.pk_Report = p.fk_Report LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
   WHERE p.IsDeleted = 0 AND p.IsPropertyOnHand = 1
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) >= DATE(StartDate)
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(fk_UserToGet, -1) <= 0 OR r.fk_User = fk_UserToGet)
     AND ((IFNULL(fk_Group, -1) > 0 AND r.fk_Group = fk_Group)
       OR (IFNULL(fk_Group, -1) <= 0 AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)))
   ORDER BY r.ReferenceNumber, p.pk_Property;
END //

DELIMITER ;

-- More typed Crystal reports that nothing creates: the lost, found and returned property, the citations due
-- (unpaid; IsOverdueOnly keeps those past their due date) and the incident types by year.
DELIMITER //

DROP PROCEDURE IF EXISTS Property_Lost_Item_Report //
CREATE PROCEDURE Property_Lost_Item_Report(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN OrderBy VARCHAR(50))
BEGIN
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, p.Brand, p.Model, p.SerialNumber, p.Quantity, p.Value,
         COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) AS RecordDate, g.`Group` AS GroupName, d.Disposition
    FROM Property p JOIN Report r ON r.pk_Report = p.fk_Report LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
    LEFT JOIN Disposition d ON d.pk_Disposition = p.fk_Disposition
   WHERE p.IsDeleted = 0 AND r.fk_ReportType = 110
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) >= DATE(StartDate)
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(fk_UserToGet, -1) <= 0 OR r.fk_User = fk_UserToGet)
     AND ((IFNULL(fk_Group, -1) > 0 AND r.fk_Group = fk_Group)
       OR (IFNULL(fk_Group, -1) <= 0 AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)))
   ORDER BY r.ReferenceNumber, p.pk_Property;
END //

DROP PROCEDURE IF EXISTS Property_Found_Item_Report //
CREATE PROCEDURE Property_Found_Item_Report(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN OrderBy VARCHAR(50))
BEGIN
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, p.Brand, p.Model, p.SerialNumber, p.Quantity, p.Value,
         COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) AS RecordDate, g.`Group` AS GroupName, d.Disposition
    FROM Property p JOIN Report r ON r.pk_Report = p.fk_Report LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
    LEFT JOIN Disposition d ON d.pk_Disposition = p.fk_Disposition
   WHERE p.IsDeleted = 0 AND r.fk_ReportType = 140
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) >= DATE(StartDate)
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(fk_UserToGet, -1) <= 0 OR r.fk_User = fk_UserToGet)
     AND ((IFNULL(fk_Group, -1) > 0 AND r.fk_Group = fk_Group)
       OR (IFNULL(fk_Group, -1) <= 0 AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)))
   ORDER BY r.ReferenceNumber, p.pk_Property;
END //

DROP PROCEDURE IF EXISTS Property_Returned_To_Owner_Report //
CREATE PROCEDURE Property_Returned_To_Owner_Report(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN OrderBy VARCHAR(50))
BEGIN
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, p.Brand, p.Model, p.SerialNumber, p.Quantity, p.Value,
         COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) AS RecordDate, g.`Group` AS GroupName, d.Disposition
    FROM Property p JOIN Report r ON r.pk_Report = p.fk_Report LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
    LEFT JOIN Disposition d ON d.pk_Disposition = p.fk_Disposition
   WHERE p.IsDeleted = 0 AND d.Disposition = 'Returned to owner'
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) >= DATE(StartDate)
     AND COALESCE(p.RecordDate, r.RecordDate, r.CreateDate) < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(fk_UserToGet, -1) <= 0 OR r.fk_User = fk_UserToGet)
     AND ((IFNULL(fk_Group, -1) > 0 AND r.fk_Group = fk_Group)
       OR (IFNULL(fk_Group, -1) <= 0 AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)))
   ORDER BY r.ReferenceNumber, p.pk_Property;
END //

DROP PROCEDURE IF EXISTS Citations_OverDue_Letter //
CREATE PROCEDURE Citations_OverDue_Letter(IN fk_UserToGet INT, IN StartDate DATETIME, IN EndDate DATETIME, IN fk_User INT, IN fk_Group INT, IN Locations VARCHAR(8000), IN IsOverdueOnly BOOLEAN)
BEGIN
  SELECT r.ReferenceNumber, c.ActivityTime, c.DueDate, c.FineAmount, CONCAT_WS(' ', e.FirstName, e.LastName) AS ContactName,
         CONCAT_WS(' ', e.StreetNumber, e.Street, e.Apartment) AS Address, e.City, e.State, e.Zip, l.Location
    FROM CitationReport c JOIN Report r ON r.pk_Report = c.fk_Report
    LEFT JOIN CitationPayment pay ON pay.fk_Report = r.pk_Report
    LEFT JOIN Entity e ON e.fk_Report = r.pk_Report
    LEFT JOIN h_Location l ON l.pk_Location = c.fk_Location
   WHERE r.IsIssuedInError = 0 AND c.IsWarning = 0 AND IFNULL(pay.IsPaid, 0) = 0 AND IFNULL(pay.IsCancelled, 0) = 0
     AND COALESCE(c.ActivityTime, r.RecordDate) >= DATE(StartDate) AND COALESCE(c.ActivityTime, r.RecordDate) < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(IsOverdueOnly, 0) = 0 OR c.DueDate < NOW())
     AND (IFNULL(Locations, '') = '' OR FIND_IN_SET(c.fk_Location, REPLACE(Locations, ' ', '')) > 0)
     AND (IFNULL(fk_UserToGet, -1) <= 0 OR r.fk_User = fk_UserToGet)
     AND (IFNULL(fk_Group, -1) <= 0 OR r.fk_Group = fk_Group)
   ORDER BY c.DueDate;
END //

DROP PROCEDURE IF EXISTS IncidentTypeAnalysis_report //
CREATE PROCEDURE IncidentTypeAnalysis_report(IN startyear INT, IN endyear INT, IN ReportType INT)
BEGIN
  SELECT t.IncidentType, YEAR(COALESCE(c.OccurredAfter, c.DateReported, r.RecordDate, r.CreateDate)) AS IncidentYear,
         r_Int(COUNT(*)) AS IncidentCount
    FROM ReportIncident i JOIN Report r ON r.pk_Report = i.fk_Report
    LEFT JOIN CaseReport c ON c.fk_Report = r.pk_Report
    JOIN h_IncidentType t ON t.pk_IncidentType = i.fk_IncidentType
   WHERE r.IsIssuedInError = 0 AND (IFNULL(ReportType, -1) <= 0 OR r.fk_ReportType = ReportType)
     AND YEAR(COALESCE(c.OccurredAfter, c.DateReported, r.RecordDate, r.CreateDate)) BETWEEN startyear AND endyear
   GROUP BY t.IncidentType, IncidentYear ORDER BY t.IncidentType, IncidentYear;
END //

DELIMITER ;
