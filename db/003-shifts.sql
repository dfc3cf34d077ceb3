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
