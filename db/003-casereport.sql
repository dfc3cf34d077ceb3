-- 003_JalveZo: the case report (CaseReportMain, CaseReport, DispatchCallReportMain, ReportContactPrint,
-- RunReport and its print UberReport, the review popups). The report rows and the case report tables
-- are db/003-offline.sql's; Vehicle and ReportAgency db/002-dispatch.sql's; DigitalMedia, Reviewer and
-- SubReportType db/001-admin.sql's.

DELIMITER $$

-- The print of a report (ZenmerelReportData, for UberReport): its result sets in this order: the
-- report row, its sections, the rows of its type's main section, vehicles, external agencies,
-- narratives (with those of the supplements listed in SupplementIDs, comma separated), digital
-- media and the reviewers of its group at its review level.
CREATE PROCEDURE UberReportGet(IN fk_User INT, IN pk_Report CHAR(36), IN SupplementIDs VARCHAR(4000))
BEGIN
    DECLARE t INT;
    SELECT r.fk_ReportType INTO t FROM Report r WHERE r.pk_Report = pk_Report;
    SELECT r.fk_ReportType, rt.ReportType, r.ReferenceNumber, g.`Group` AS GroupName, r.fk_ReportStatus AS ReportStatus,
           r.RecordDate, u.`User` AS Recorder
      FROM Report r
      LEFT JOIN ReportType rt ON rt.pk_ReportType = r.fk_ReportType
      LEFT JOIN `Group` g ON g.pk_Group = r.fk_Group
      LEFT JOIN `User` u ON u.pk_User = r.fk_User
     WHERE r.pk_Report = pk_Report;
    CALL SubReportTypeList(pk_Report, fk_User);
    IF t = 104 THEN
        SELECT a.ActivityTime, a.StreetNumber, a.Street, a.Apartment, a.ReferenceNumber, a.fk_ActivityType, a.fk_Disposition
          FROM ActivityReport a WHERE a.fk_Report = pk_Report;
    ELSE
        SELECT c.DateReported, c.OccurredAfter, c.OccurredBefore, c.StreetNumber, c.Street, c.Apartment,
               c.IsConfidential, c.IsJuvenileRelated, c.IsDomesticViolence, c.IsHateCrime, c.Synopsis
          FROM CaseReport c WHERE c.fk_Report = pk_Report;
    END IF;
    SELECT v.Plate, v.PlateState, v.VIN, v.VehicleYear, v.Model, v.Note FROM Vehicle v WHERE v.fk_Report = pk_Report ORDER BY v.pk_Vehicle;
    SELECT a.ContactName, a.CaseNumber, a.ContactTime, a.SpecificInfo, a.Note FROM ReportAgency a WHERE a.fk_Report = pk_Report ORDER BY a.pk_ReportAgency;
    SELECT n.Narrative, n.RecordDate FROM ReportNarrative n
     WHERE n.fk_Report = pk_Report OR FIND_IN_SET(n.fk_Report, IFNULL(SupplementIDs, '')) > 0
     ORDER BY n.RecordDate;
    SELECT d.Title, d.Extension, d.Detail FROM DigitalMedia d WHERE d.ParentID = pk_Report AND d.IsDeleted = 0 ORDER BY d.RecordDate;
    SELECT u.`User` AS ReviewerName, v.RecordDate AS ReviewDate
      FROM ReviewReport v
      JOIN Report r ON r.pk_Report = v.fk_Report
      JOIN Reviewer w ON w.fk_Group = r.fk_Group AND w.ReviewLevel = v.ReviewLevel
      JOIN `User` u ON u.pk_User = w.fk_User
     WHERE v.fk_Report = pk_Report;
END$$

DELIMITER ;
