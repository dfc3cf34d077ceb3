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
