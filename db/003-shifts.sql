-- 003_JalveZo: group shifts (ShiftInformationGroup), daily event prints (UserDailyEventPrint, ShowReportsOptions)
-- and the schedule (MonthlyView, WeekSchedule, OTDetails).
-- Tables here are this file's own; GroupShiftInformation and UserDailyEvent are db/003-offline.sql's.

DELIMITER //

-- ShiftInformationGroup in edit mode: column 4 is ShiftStart, column 5 the narrative, then Group and ShiftEnd.
DROP PROCEDURE IF EXISTS GroupShiftInformationGet //
CREATE PROCEDURE GroupShiftInformationGet(IN fk_User INT, IN fk_GroupShiftInformation INT)
BEGIN
  SELECT s.pk_GroupShiftInformation, s.fk_Group, s.fk_User, s.RecordDate, s.ShiftStart, s.Narrative, g.`Group`, s.ShiftEnd
    FROM GroupShiftInformation s LEFT JOIN `Group` g ON g.pk_Group = s.fk_Group
   WHERE s.pk_GroupShiftInformation = fk_GroupShiftInformation;
END //

DROP PROCEDURE IF EXISTS GroupShiftInformationDelete //
CREATE PROCEDURE GroupShiftInformationDelete(IN PK_GroupShiftInformation INT, IN fk_user INT)
BEGIN
  DELETE FROM GroupShiftInformation WHERE GroupShiftInformation.pk_GroupShiftInformation = PK_GroupShiftInformation;
END //

DELIMITER ;

DELIMITER //

-- UserDailyEventPrint's group list: the groups the user belongs to.
DROP PROCEDURE IF EXISTS UserDailyEventGroupsList //
CREATE PROCEDURE UserDailyEventGroupsList(IN fk_User INT)
BEGIN
  SELECT DISTINCT g.pk_Group, g.`Group`
    FROM GroupMember gm JOIN `Group` g ON g.pk_Group = gm.fk_Group AND g.IsInactive = 0
   WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0
   ORDER BY g.`Group`;
END //

-- DailyEventLog2: the daily events of the officers in UsersToGet (a comma-separated list of user ids; -1: every
-- officer) from StartDate's day to EndDate's day, in group fk_Group or (fk_Group -1) in the groups of fk_User.
DROP PROCEDURE IF EXISTS r_DailyEventLog //
CREATE PROCEDURE r_DailyEventLog(IN fk_User INT, IN UsersToGet VARCHAR(8000), IN StartDate DATETIME, IN EndDate DATETIME,
    IN fk_Group INT, IN SessionID VARCHAR(36))
BEGIN
  SELECT d.EventStart, COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS OfficerName,
         g.`Group` AS GroupName, a.ActivityType, d.Note
    FROM UserDailyEvent d
    LEFT JOIN ActivityType a ON a.pk_ActivityType = d.fk_ActivityType
    LEFT JOIN `User` u ON u.pk_User = IFNULL(d.fk_Officer, d.fk_User) LEFT JOIN Person p ON p.pk_Person = u.fk_Person
    LEFT JOIN `Group` g ON g.pk_Group = d.fk_Group
   WHERE d.IsDeleted = 0
     AND d.EventStart >= DATE(StartDate) AND d.EventStart < DATE_ADD(DATE(EndDate), INTERVAL 1 DAY)
     AND (IFNULL(UsersToGet, '-1') = '-1' OR FIND_IN_SET(IFNULL(d.fk_Officer, d.fk_User), REPLACE(UsersToGet, ' ', '')) > 0)
     AND ((IFNULL(fk_Group, -1) > 0 AND d.fk_Group = fk_Group)
       OR (IFNULL(fk_Group, -1) <= 0 AND d.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)))
   ORDER BY d.EventStart;
END //

DELIMITER ;

-- Schedule: the shifts of a group (start_tm/end_tm as the schedule reports read them); an officer's scheduled
-- day (Sch_OfficerDailyInfo, db/003-pages.sql) names its shift.
CREATE TABLE IF NOT EXISTS Sch_Shift (
  pk_shift_id INT AUTO_INCREMENT PRIMARY KEY,
  shift_name VARCHAR(50) NOT NULL,
  start_tm TIME NULL,
  end_tm TIME NULL,
  fk_groupid INT NULL
);
ALTER TABLE Sch_OfficerDailyInfo ADD COLUMN IF NOT EXISTS fk_shift_id INT NULL;

DELIMITER //

-- WeekSchedule: the scheduled days (Sunday to Saturday) of the week of @Date: the user's own, or with IsSupervisor
-- those of every officer of the group. ID and is_any_ot are the grid's keys; IsEditable: the row may be edited.
DROP PROCEDURE IF EXISTS Sch_Schedule_GetWeeklyShifts //
CREATE PROCEDURE Sch_Schedule_GetWeeklyShifts(IN officerId INT, IN `Date` DATETIME, IN groupid INT, IN IsSupervisor BOOLEAN)
BEGIN
  DECLARE weekStart DATE DEFAULT DATE_SUB(DATE(`Date`), INTERVAL DAYOFWEEK(`Date`) - 1 DAY);
  SELECT d.pk_id AS ID, d.is_any_ot, (IFNULL(IsSupervisor, 0) = 1 OR d.fk_officer_id = officerId) AS IsEditable,
         DAYNAME(d.`date`) AS `Day`, DATE_FORMAT(d.`date`, '%c/%e/%Y') AS `date`,
         CONCAT(s.shift_name, ' ', TIME_FORMAT(s.start_tm, '%H:%i'), '-', TIME_FORMAT(s.end_tm, '%H:%i')) AS Shift,
         COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS Officer, t.day_type, d.notes
    FROM Sch_OfficerDailyInfo d
    LEFT JOIN Sch_Shift s ON s.pk_shift_id = d.fk_shift_id
    LEFT JOIN Sch_DayType t ON t.pk_day_type = d.fk_day_type
    LEFT JOIN `User` u ON u.pk_User = d.fk_officer_id LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE d.`date` >= weekStart AND d.`date` < DATE_ADD(weekStart, INTERVAL 7 DAY)
     AND (groupid IS NULL OR d.fk_groupid = groupid)
     AND (IFNULL(IsSupervisor, 0) = 1 OR d.fk_officer_id = officerId)
   ORDER BY d.`date`, s.start_tm, Officer;
END //

DELIMITER ;

DELIMITER //

-- MonthlyView's overtime calendar: the scheduled days of an officer in the group between two dates, and the
-- department's days (fk_officer_id 0, their day type in notes). Shift: name and times; day_type.
DROP PROCEDURE IF EXISTS Sch_GetOfficerMonthSchedule //
CREATE PROCEDURE Sch_GetOfficerMonthSchedule(IN officerId INT, IN groupid INT, IN StartDate DATETIME, IN EndDate DATETIME)
BEGIN
  SELECT d.`date`, IFNULL(CONCAT(s.shift_name, ' ', TIME_FORMAT(s.start_tm, '%H:%i'), '-', TIME_FORMAT(s.end_tm, '%H:%i')), '') AS Shift,
         IFNULL(IF(d.fk_officer_id = 0, d.notes, t.day_type), '') AS day_type, d.is_any_ot
    FROM Sch_OfficerDailyInfo d
    LEFT JOIN Sch_Shift s ON s.pk_shift_id = d.fk_shift_id
    LEFT JOIN Sch_DayType t ON t.pk_day_type = d.fk_day_type
   WHERE d.`date` >= StartDate AND d.`date` < EndDate AND d.fk_groupid = groupid
     AND (d.fk_officer_id = officerId OR d.fk_officer_id = 0)
   ORDER BY d.`date`;
END //

DROP PROCEDURE IF EXISTS Sch_GetOTEventsByGroup //
CREATE PROCEDURE Sch_GetOTEventsByGroup(IN groupid INT, IN StartDate DATETIME, IN EndDate DATETIME)
BEGIN
  SELECT o.pk_OTEventID, o.OTEvent, o.StartTime, o.Endtime, o.NumberOfOfficers
    FROM Sch_OTEvent o
   WHERE o.fk_groupid = groupid AND o.StartTime >= StartDate AND o.StartTime < EndDate
   ORDER BY o.StartTime;
END //

DROP PROCEDURE IF EXISTS Sch_InsertOTEvent //
CREATE PROCEDURE Sch_InsertOTEvent(IN fk_groupid INT, IN OTEvent VARCHAR(100), IN StartTime DATETIME, IN fk_ScheduledBy INT)
BEGIN
  INSERT INTO Sch_OTEvent (fk_groupid, OTEvent, StartTime, fk_ScheduledBy) VALUES (fk_groupid, OTEvent, StartTime, fk_ScheduledBy);
END //

-- MonthlyView's department date type (BlackOut, No More Day Off, Holiday) on each day of a range.
DROP PROCEDURE IF EXISTS Sch_InsertDepartmentDayType //
CREATE PROCEDURE Sch_InsertDepartmentDayType(IN groupid INT, IN StartDate DATETIME, IN EndDate DATETIME, IN DayType VARCHAR(50))
BEGIN
  DECLARE d DATE DEFAULT DATE(StartDate);
  WHILE d <= DATE(EndDate) DO
    INSERT INTO Sch_OfficerDailyInfo (fk_officer_id, `date`, notes, fk_groupid) VALUES (0, d, DayType, groupid);
    SET d = DATE_ADD(d, INTERVAL 1 DAY);
  END WHILE;
END //

-- MonthlyView's Clear Officers: an officer's scheduled days in the group, all or from today on.
DROP PROCEDURE IF EXISTS Sch_DeleteOfficerShifts //
CREATE PROCEDURE Sch_DeleteOfficerShifts(IN officerId INT, IN groupid INT, IN OnlyFuture BOOLEAN)
BEGIN
  DELETE FROM Sch_OfficerDailyInfo
   WHERE Sch_OfficerDailyInfo.fk_officer_id = officerId AND Sch_OfficerDailyInfo.fk_groupid = groupid
     AND (IFNULL(OnlyFuture, 0) = 0 OR Sch_OfficerDailyInfo.`date` >= CURDATE());
END //

DELIMITER ;
