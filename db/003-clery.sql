-- 003_JalveZo: the Clery statistics (CleryStats.aspx), investigations (Investigation.aspx, its reports
-- and the module menu's counts), emergency responses and the Workplace Violence report's print.
-- Tables here are this file's own; Report, CaseReport and the Clery tables are db/003-offline.sql's,
-- [User], `Group`, GroupMember and h_Location db/00-core.sql's. Re-runnable: tables IF NOT EXISTS,
-- procedures dropped first.
--
-- Clery statistics: the three yearly counts and their validation lists, counted from the Clery tables
-- (CleryIncident, CleryIncidentCrime, CleryIncidentOffender) of the case reports of the user's groups,
-- for the end year and the two years before it (the incident's year: DateReported, else the report's
-- date). The four location groups (1 on campus, 2 residence halls, 3 off campus, 4 adjacent to campus)
-- are the trees of the four chosen locations; a group left unchosen takes the incident's Clery location
-- type (1 on campus, student housing for residence halls, 3 off campus, 4 adjacent).

-- An investigation (Investigation.aspx?InvestigationID=): InvestigationStatus 1 in progress, 2 completed,
-- 3 for review (InvestigationCount's @Number); its investigators (one lead), cases and events.
CREATE TABLE IF NOT EXISTS Investigation (
  pk_Investigation INT AUTO_INCREMENT PRIMARY KEY,
  fk_User INT NOT NULL,
  fk_Group INT NULL,
  InvestigationStatus INT NOT NULL DEFAULT 1,
  CreateDate DATETIME(3) NOT NULL DEFAULT CURRENT_TIMESTAMP(3)
);

CREATE TABLE IF NOT EXISTS InvestigationInvestigator (
  fk_Investigation INT NOT NULL,
  fk_User INT NOT NULL,
  IsLead BOOLEAN NOT NULL DEFAULT 0,
  PRIMARY KEY (fk_Investigation, fk_User)
);

CREATE TABLE IF NOT EXISTS InvestigationReport (
  fk_Investigation INT NOT NULL,
  fk_Report CHAR(36) NOT NULL,
  PRIMARY KEY (fk_Investigation, fk_Report)
);

-- The kinds of investigation event (Investigation.aspx's ddEvent, TableName "Event").
CREATE TABLE IF NOT EXISTS `Event` (
  pk_Event INT AUTO_INCREMENT PRIMARY KEY,
  `Event` VARCHAR(100) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT IGNORE INTO `Event` (pk_Event, `Event`) VALUES (1, 'Interview'), (2, 'Surveillance'), (3, 'Evidence Collection'), (4, 'Report Writing');

CREATE TABLE IF NOT EXISTS InvestigationEvent (
  pk_InvestigationEvent INT AUTO_INCREMENT PRIMARY KEY,
  fk_Investigation INT NOT NULL,
  fk_User INT NOT NULL,
  fk_Event INT NULL,
  EventStart DATETIME(3) NULL,
  EventEnd DATETIME(3) NULL,
  Notes TEXT NULL,
  KEY ix_InvestigationEvent_Investigation (fk_Investigation)
);


-- An emergency response (Reporting/EmergencyResponseMain.aspx): a report of type 160 whose reference
-- number is its tracking number, with its synopsis, notes and response level, and the agencies
-- notified of it (EmergencyNotificationType_Activity's fields).
CREATE TABLE IF NOT EXISTS ResponseLevel (
  pk_ResponseLevel INT AUTO_INCREMENT PRIMARY KEY,
  ResponseLevel VARCHAR(100) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT IGNORE INTO ResponseLevel (pk_ResponseLevel, ResponseLevel) VALUES (1, 'Level 1 - Minor'), (2, 'Level 2 - Serious'), (3, 'Level 3 - Major');

CREATE TABLE IF NOT EXISTS EmergencyNotificationType (
  pk_EmergencyNotificationType INT AUTO_INCREMENT PRIMARY KEY,
  EmergencyNotificationType VARCHAR(100) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT IGNORE INTO EmergencyNotificationType (pk_EmergencyNotificationType, EmergencyNotificationType)
  VALUES (1, 'Phone'), (2, 'E-mail'), (3, 'Radio'), (4, 'In Person');

CREATE TABLE IF NOT EXISTS EmergencyResponse (
  fk_Report CHAR(36) PRIMARY KEY,
  EmergencySynopsis TEXT NULL,
  Notes TEXT NULL,
  fk_ResponseLevel INT NULL
);

CREATE TABLE IF NOT EXISTS EmergencyNotification (
  pk_EmergencyNotification INT AUTO_INCREMENT PRIMARY KEY,
  fk_Report CHAR(36) NOT NULL,
  DepartmentName VARCHAR(100) NULL,
  Phone VARCHAR(50) NULL,
  ContactInfo VARCHAR(200) NULL,
  Email VARCHAR(200) NULL,
  ContactName VARCHAR(100) NULL,
  IsAgencyCanTransport BOOLEAN NOT NULL DEFAULT 0,
  fk_EmergencyNotificationType INT NULL,
  fk_LocationSentTo INT NULL,
  NotifiedDate DATETIME(3) NULL,
  RespondedDate DATETIME(3) NULL,
  ArrivedDate DATETIME(3) NULL,
  DepartedDate DATETIME(3) NULL,
  KEY ix_EmergencyNotification_Report (fk_Report)
);

-- A workplace violence report (type 159) as WPV_Report prints it (Search_Data_WPV's fields).
CREATE TABLE IF NOT EXISTS WPVReport (
  fk_Report CHAR(36) PRIMARY KEY,
  DateOccured DATETIME(3) NULL,
  EventType VARCHAR(100) NULL,
  Disposition VARCHAR(100) NULL,
  fk_Location INT NULL,
  Synopsis TEXT NULL
);

DELIMITER //

-- Fills tmpCleryIncident: one row per incident and location group it falls in (no result set).
DROP PROCEDURE IF EXISTS CleryIncidentsForYears //
CREATE PROCEDURE CleryIncidentsForYears(IN fk_User INT, IN OnCampus_fk_Location INT, IN ResidenceHalls_fk_Location INT,
    IN OffCampus_fk_Location INT, IN AdjacentToCampus_fk_Location INT, IN endYear INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpCleryLocation;
  CREATE TEMPORARY TABLE tmpCleryLocation (pk_Location INT NOT NULL, Grp INT NOT NULL);
  INSERT INTO tmpCleryLocation (pk_Location, Grp)
    WITH RECURSIVE t (pk_Location, Grp) AS (
      SELECT l.pk_Location, g.Grp FROM h_Location l
        JOIN (SELECT OnCampus_fk_Location AS Root, 1 AS Grp UNION ALL SELECT ResidenceHalls_fk_Location, 2
              UNION ALL SELECT OffCampus_fk_Location, 3 UNION ALL SELECT AdjacentToCampus_fk_Location, 4) g ON g.Root = l.pk_Location
      UNION ALL
      SELECT l.pk_Location, t.Grp FROM h_Location l JOIN t ON l.ParentID = t.pk_Location)
    SELECT DISTINCT pk_Location, Grp FROM t;
  DROP TEMPORARY TABLE IF EXISTS tmpCleryIncident;
  CREATE TEMPORARY TABLE tmpCleryIncident (pk_CleryIncident INT NOT NULL, pk_Report CHAR(36) NOT NULL, Yr INT NOT NULL,
    Grp INT NOT NULL, IncidentDate DATETIME(3) NULL, fk_Location INT NULL);
  INSERT INTO tmpCleryIncident (pk_CleryIncident, pk_Report, Yr, Grp, IncidentDate, fk_Location)
    SELECT i.pk_CleryIncident, r.pk_Report, YEAR(COALESCE(c.DateReported, r.RecordDate, r.CreateDate)), g.Grp,
           COALESCE(c.DateReported, r.RecordDate, r.CreateDate), c.fk_Location
      FROM CleryIncident i JOIN Report r ON r.pk_Report = i.fk_Report
      JOIN ReportClery rc ON rc.fk_Report = r.pk_Report AND rc.fk_CleryIncident = i.pk_CleryIncident
      LEFT JOIN CaseReport c ON c.fk_Report = r.pk_Report
      JOIN (SELECT 1 AS Grp UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4) g
      LEFT JOIN tmpCleryLocation x ON x.pk_Location = c.fk_Location AND x.Grp = g.Grp
     WHERE r.fk_ReportStatus <> 111 AND r.IsIssuedInError = 0
       AND YEAR(COALESCE(c.DateReported, r.RecordDate, r.CreateDate)) BETWEEN endYear - 2 AND endYear
       AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)
       AND CASE g.Grp
             WHEN 1 THEN IF(OnCampus_fk_Location IS NULL, i.LocationCode = 1, x.pk_Location IS NOT NULL)
             WHEN 2 THEN IF(ResidenceHalls_fk_Location IS NULL, i.LocationCode = 1 AND i.IsStudentHousing = 1, x.pk_Location IS NOT NULL)
             WHEN 3 THEN IF(OffCampus_fk_Location IS NULL, i.LocationCode = 3, x.pk_Location IS NOT NULL)
             ELSE IF(AdjacentToCampus_fk_Location IS NULL, i.LocationCode = 4, x.pk_Location IS NOT NULL)
           END;
  DROP TEMPORARY TABLE tmpCleryLocation;
END //

-- The offenses: name, then the counts of on campus, residence halls, off campus and adjacent, each
-- for the three years (oldest first).
DROP PROCEDURE IF EXISTS r_Clery_year //
CREATE PROCEDURE r_Clery_year(IN fk_User INT, IN OnCampus_fk_Location INT, IN ResidenceHalls_fk_Location INT,
    IN OffCampus_fk_Location INT, IN AdjacentToCampus_fk_Location INT, IN endYear INT)
BEGIN
  CALL CleryIncidentsForYears(fk_User, OnCampus_fk_Location, ResidenceHalls_fk_Location, OffCampus_fk_Location, AdjacentToCampus_fk_Location, endYear);
  SELECT ct.CleryCrimeType AS Offense,
         SUM(t.Grp = 1 AND t.Yr = endYear - 2) AS OnCampus1, SUM(t.Grp = 1 AND t.Yr = endYear - 1) AS OnCampus2, SUM(t.Grp = 1 AND t.Yr = endYear) AS OnCampus3,
         SUM(t.Grp = 2 AND t.Yr = endYear - 2) AS Residence1, SUM(t.Grp = 2 AND t.Yr = endYear - 1) AS Residence2, SUM(t.Grp = 2 AND t.Yr = endYear) AS Residence3,
         SUM(t.Grp = 3 AND t.Yr = endYear - 2) AS OffCampus1, SUM(t.Grp = 3 AND t.Yr = endYear - 1) AS OffCampus2, SUM(t.Grp = 3 AND t.Yr = endYear) AS OffCampus3,
         SUM(t.Grp = 4 AND t.Yr = endYear - 2) AS Adjacent1, SUM(t.Grp = 4 AND t.Yr = endYear - 1) AS Adjacent2, SUM(t.Grp = 4 AND t.Yr = endYear) AS Adjacent3
    FROM tmpCleryIncident t JOIN CleryIncidentCrime k ON k.fk_CleryIncident = t.pk_CleryIncident
    JOIN CleryCrimeType ct ON ct.pk_CleryCrimeType = k.CrimeCode
   GROUP BY ct.CleryCrimeType
   ORDER BY 1;
  DROP TEMPORARY TABLE tmpCleryIncident;
END //

-- The arrests and referrals for liquor law, drug and weapon violations, counted per offender, in the
-- columns of r_Clery_year.
DROP PROCEDURE IF EXISTS r_CleryArrestStats_Year //
CREATE PROCEDURE r_CleryArrestStats_Year(IN fk_User INT, IN OnCampus_fk_Location INT, IN ResidenceHalls_fk_Location INT,
    IN OffCampus_fk_Location INT, IN AdjacentToCampus_fk_Location INT, IN endYear INT)
BEGIN
  CALL CleryIncidentsForYears(fk_User, OnCampus_fk_Location, ResidenceHalls_fk_Location, OffCampus_fk_Location, AdjacentToCampus_fk_Location, endYear);
  SELECT a.Offense,
         SUM(a.Grp = 1 AND a.Yr = endYear - 2) AS OnCampus1, SUM(a.Grp = 1 AND a.Yr = endYear - 1) AS OnCampus2, SUM(a.Grp = 1 AND a.Yr = endYear) AS OnCampus3,
         SUM(a.Grp = 2 AND a.Yr = endYear - 2) AS Residence1, SUM(a.Grp = 2 AND a.Yr = endYear - 1) AS Residence2, SUM(a.Grp = 2 AND a.Yr = endYear) AS Residence3,
         SUM(a.Grp = 3 AND a.Yr = endYear - 2) AS OffCampus1, SUM(a.Grp = 3 AND a.Yr = endYear - 1) AS OffCampus2, SUM(a.Grp = 3 AND a.Yr = endYear) AS OffCampus3,
         SUM(a.Grp = 4 AND a.Yr = endYear - 2) AS Adjacent1, SUM(a.Grp = 4 AND a.Yr = endYear - 1) AS Adjacent2, SUM(a.Grp = 4 AND a.Yr = endYear) AS Adjacent3
    FROM (SELECT n.Sort, n.Offense, t.Grp, t.Yr
            FROM tmpCleryIncident t JOIN CleryIncidentOffender o ON o.fk_CleryIncident = t.pk_CleryIncident
            JOIN (SELECT 1 AS Sort, 'Arrests: Liquor Law Violations' AS Offense UNION ALL SELECT 2, 'Arrests: Drug Abuse Violations'
                  UNION ALL SELECT 3, 'Arrests: Illegal Weapons Possession' UNION ALL SELECT 4, 'Referrals: Liquor Law Violations'
                  UNION ALL SELECT 5, 'Referrals: Drug Abuse Violations' UNION ALL SELECT 6, 'Referrals: Illegal Weapons Possession') n
              ON CASE n.Sort WHEN 1 THEN o.IsAlchArrest WHEN 2 THEN o.IsDrugArrest WHEN 3 THEN o.IsWeaponArrest
                             WHEN 4 THEN o.IsAlchRefer WHEN 5 THEN o.IsDrugRefer ELSE o.IsWeaponRefer END = 1) a
   GROUP BY a.Sort, a.Offense
   ORDER BY a.Sort;
  DROP TEMPORARY TABLE tmpCleryIncident;
END //

-- The hate crimes: bias category (sorted, as CleryStats starts a table per category), offense, then
-- the columns of r_Clery_year.
DROP PROCEDURE IF EXISTS r_CleryHateCrimeStats_year //
CREATE PROCEDURE r_CleryHateCrimeStats_year(IN fk_User INT, IN OnCampus_fk_Location INT, IN ResidenceHalls_fk_Location INT,
    IN OffCampus_fk_Location INT, IN AdjacentToCampus_fk_Location INT, IN endYear INT)
BEGIN
  CALL CleryIncidentsForYears(fk_User, OnCampus_fk_Location, ResidenceHalls_fk_Location, OffCampus_fk_Location, AdjacentToCampus_fk_Location, endYear);
  SELECT h.Bias, h.Offense,
         SUM(h.Grp = 1 AND h.Yr = endYear - 2) AS OnCampus1, SUM(h.Grp = 1 AND h.Yr = endYear - 1) AS OnCampus2, SUM(h.Grp = 1 AND h.Yr = endYear) AS OnCampus3,
         SUM(h.Grp = 2 AND h.Yr = endYear - 2) AS Residence1, SUM(h.Grp = 2 AND h.Yr = endYear - 1) AS Residence2, SUM(h.Grp = 2 AND h.Yr = endYear) AS Residence3,
         SUM(h.Grp = 3 AND h.Yr = endYear - 2) AS OffCampus1, SUM(h.Grp = 3 AND h.Yr = endYear - 1) AS OffCampus2, SUM(h.Grp = 3 AND h.Yr = endYear) AS OffCampus3,
         SUM(h.Grp = 4 AND h.Yr = endYear - 2) AS Adjacent1, SUM(h.Grp = 4 AND h.Yr = endYear - 1) AS Adjacent2, SUM(h.Grp = 4 AND h.Yr = endYear) AS Adjacent3
    FROM (SELECT b.Bias, ct.CleryCrimeType AS Offense, t.Grp, t.Yr
            FROM tmpCleryIncident t JOIN CleryIncident i ON i.pk_CleryIncident = t.pk_CleryIncident
            JOIN CleryIncidentCrime k ON k.fk_CleryIncident = t.pk_CleryIncident
            JOIN CleryCrimeType ct ON ct.pk_CleryCrimeType = k.CrimeCode
            JOIN (SELECT 'Disability' AS Bias UNION ALL SELECT 'Ethnicity' UNION ALL SELECT 'Gender' UNION ALL SELECT 'Race'
                  UNION ALL SELECT 'Religion' UNION ALL SELECT 'Sexual Orientation') b
              ON CASE b.Bias WHEN 'Disability' THEN i.IsDisabilityRelated WHEN 'Ethnicity' THEN i.IsEthnicityRelated
                             WHEN 'Gender' THEN i.IsGenderRelated WHEN 'Race' THEN i.IsRaceRelated
                             WHEN 'Religion' THEN i.IsReligionRelated ELSE i.IsSexualOrientRelated END = 1) h
   GROUP BY h.Bias, h.Offense
   ORDER BY h.Bias, h.Offense;
  DROP TEMPORARY TABLE tmpCleryIncident;
END //

-- Validation: the incidents behind r_Clery_year, one row per offense and location group:
-- pk_Report, location group, year, offense, location, residence hall, reference number, date, officer.
DROP PROCEDURE IF EXISTS r_CleryValidation_year //
CREATE PROCEDURE r_CleryValidation_year(IN fk_User INT, IN OnCampus_fk_Location INT, IN ResidenceHalls_fk_Location INT,
    IN OffCampus_fk_Location INT, IN AdjacentToCampus_fk_Location INT, IN endYear INT)
BEGIN
  CALL CleryIncidentsForYears(fk_User, OnCampus_fk_Location, ResidenceHalls_fk_Location, OffCampus_fk_Location, AdjacentToCampus_fk_Location, endYear);
  SELECT t.pk_Report, ELT(t.Grp, 'On Campus', 'Residence Halls', 'Off Campus', 'Adjacent To Campus') AS LocationGroup, t.Yr AS `Year`,
         ct.CleryCrimeType AS Offense, IFNULL(l.FullString, '') AS Location,
         IF(i.IsStudentHousing = 1, 'Student Housing', '') AS StudentHousing, IFNULL(r.ReferenceNumber, '') AS ReferenceNumber,
         DATE_FORMAT(t.IncidentDate, '%c/%e/%Y') AS IncidentDate, u.`User` AS Officer
    FROM tmpCleryIncident t JOIN CleryIncidentCrime k ON k.fk_CleryIncident = t.pk_CleryIncident
    JOIN CleryCrimeType ct ON ct.pk_CleryCrimeType = k.CrimeCode
    JOIN CleryIncident i ON i.pk_CleryIncident = t.pk_CleryIncident
    JOIN Report r ON r.pk_Report = t.pk_Report JOIN `User` u ON u.pk_User = r.fk_User
    LEFT JOIN h_Location l ON l.pk_Location = t.fk_Location
   ORDER BY t.Yr, t.Grp, 4, r.ReferenceNumber;
  DROP TEMPORARY TABLE tmpCleryIncident;
END //

-- Validation of r_CleryArrestStats_Year: pk_Report, location group, year, violation,
-- location, residence hall, reference number, date, officer, arrest or referral.
DROP PROCEDURE IF EXISTS r_CleryArrestStatsValidation_Year //
CREATE PROCEDURE r_CleryArrestStatsValidation_Year(IN fk_User INT, IN OnCampus_fk_Location INT, IN ResidenceHalls_fk_Location INT,
    IN OffCampus_fk_Location INT, IN AdjacentToCampus_fk_Location INT, IN endYear INT)
BEGIN
  CALL CleryIncidentsForYears(fk_User, OnCampus_fk_Location, ResidenceHalls_fk_Location, OffCampus_fk_Location, AdjacentToCampus_fk_Location, endYear);
  SELECT t.pk_Report, ELT(t.Grp, 'On Campus', 'Residence Halls', 'Off Campus', 'Adjacent To Campus') AS LocationGroup,
         t.Yr AS `Year`, n.Violation, IFNULL(l.FullString, '') AS Location,
         IF(i.IsStudentHousing = 1, 'Student Housing', '') AS StudentHousing,
         IFNULL(r.ReferenceNumber, '') AS ReferenceNumber, DATE_FORMAT(t.IncidentDate, '%c/%e/%Y') AS IncidentDate,
         u.`User` AS Officer, n.Action
    FROM tmpCleryIncident t JOIN CleryIncidentOffender o ON o.fk_CleryIncident = t.pk_CleryIncident
    JOIN CleryIncident i ON i.pk_CleryIncident = t.pk_CleryIncident
    JOIN (SELECT 1 AS Sort, 'Liquor Law Violations' AS Violation, 'Arrest' AS Action UNION ALL SELECT 2, 'Drug Abuse Violations', 'Arrest'
          UNION ALL SELECT 3, 'Illegal Weapons Possession', 'Arrest' UNION ALL SELECT 4, 'Liquor Law Violations', 'Referral'
          UNION ALL SELECT 5, 'Drug Abuse Violations', 'Referral' UNION ALL SELECT 6, 'Illegal Weapons Possession', 'Referral') n
      ON CASE n.Sort WHEN 1 THEN o.IsAlchArrest WHEN 2 THEN o.IsDrugArrest WHEN 3 THEN o.IsWeaponArrest
                     WHEN 4 THEN o.IsAlchRefer WHEN 5 THEN o.IsDrugRefer ELSE o.IsWeaponRefer END = 1
    JOIN Report r ON r.pk_Report = t.pk_Report JOIN `User` u ON u.pk_User = r.fk_User
    LEFT JOIN h_Location l ON l.pk_Location = t.fk_Location
   ORDER BY t.Yr, t.Grp, n.Sort, r.ReferenceNumber;
  DROP TEMPORARY TABLE tmpCleryIncident;
END //

-- Validation of r_CleryHateCrimeStats_year: pk_Report, location group, year, offense, location,
-- residence hall, reference number, bias, date, officer.
DROP PROCEDURE IF EXISTS r_CleryHateCrimeStatsValidation_Year //
CREATE PROCEDURE r_CleryHateCrimeStatsValidation_Year(IN fk_User INT, IN OnCampus_fk_Location INT, IN ResidenceHalls_fk_Location INT,
    IN OffCampus_fk_Location INT, IN AdjacentToCampus_fk_Location INT, IN endYear INT)
BEGIN
  CALL CleryIncidentsForYears(fk_User, OnCampus_fk_Location, ResidenceHalls_fk_Location, OffCampus_fk_Location, AdjacentToCampus_fk_Location, endYear);
  SELECT t.pk_Report, ELT(t.Grp, 'On Campus', 'Residence Halls', 'Off Campus', 'Adjacent To Campus') AS LocationGroup,
         t.Yr AS `Year`, ct.CleryCrimeType AS Offense,
         IFNULL(l.FullString, '') AS Location, IF(i.IsStudentHousing = 1, 'Student Housing', '') AS StudentHousing,
         IFNULL(r.ReferenceNumber, '') AS ReferenceNumber, b.Bias, DATE_FORMAT(t.IncidentDate, '%c/%e/%Y') AS IncidentDate, u.`User` AS Officer
    FROM tmpCleryIncident t JOIN CleryIncident i ON i.pk_CleryIncident = t.pk_CleryIncident
    JOIN CleryIncidentCrime k ON k.fk_CleryIncident = t.pk_CleryIncident
    JOIN CleryCrimeType ct ON ct.pk_CleryCrimeType = k.CrimeCode
    JOIN (SELECT 'Disability' AS Bias UNION ALL SELECT 'Ethnicity' UNION ALL SELECT 'Gender' UNION ALL SELECT 'Race'
          UNION ALL SELECT 'Religion' UNION ALL SELECT 'Sexual Orientation') b
      ON CASE b.Bias WHEN 'Disability' THEN i.IsDisabilityRelated WHEN 'Ethnicity' THEN i.IsEthnicityRelated
                     WHEN 'Gender' THEN i.IsGenderRelated WHEN 'Race' THEN i.IsRaceRelated
                     WHEN 'Religion' THEN i.IsReligionRelated ELSE i.IsSexualOrientRelated END = 1
    JOIN Report r ON r.pk_Report = t.pk_Report JOIN `User` u ON u.pk_User = r.fk_User
    LEFT JOIN h_Location l ON l.pk_Location = t.fk_Location
   ORDER BY t.Yr, t.Grp, b.Bias, r.ReferenceNumber;
  DROP TEMPORARY TABLE tmpCleryIncident;
END //

-- CleryReviewSearch's print (Clery_Review.rpt): the cases of the search, with its parameters.
DROP PROCEDURE IF EXISTS Clery_Review //
CREATE PROCEDURE Clery_Review(IN fk_User INT, IN IsNonCleryReportableCases BOOLEAN, IN IsCleryReportableCases BOOLEAN,
    IN StartDate DATETIME, IN EndDate DATETIME, IN fk_Group INT)
BEGIN
  CALL CleryReviewSearch(fk_User, IsNonCleryReportableCases, IsCleryReportableCases, StartDate, EndDate, fk_Group);
END //

-- Investigations --------------------------------------------------------------------------------------

-- The module menu: the user's investigations (made by or assigned to the user) in status @Number.
DROP PROCEDURE IF EXISTS InvestigationCount //
CREATE PROCEDURE InvestigationCount(IN fk_User INT, IN `Number` INT)
BEGIN
  SELECT CAST(COUNT(*) AS INT) FROM Investigation i
   WHERE i.InvestigationStatus = `Number`
     AND (i.fk_User = fk_User OR EXISTS (SELECT 1 FROM InvestigationInvestigator v WHERE v.fk_Investigation = i.pk_Investigation AND v.fk_User = fk_User));
END //

-- The module menu's permit list: the parking permits (report type 156) of the user's groups.
DROP PROCEDURE IF EXISTS ParkingPermitCount //
CREATE PROCEDURE ParkingPermitCount(IN fk_User INT)
BEGIN
  SELECT CAST(COUNT(*) AS INT) FROM Report r
   WHERE r.fk_ReportType = 156 AND r.fk_ReportStatus <> 111
     AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0);
END //

-- A new investigation of the user, who is its lead investigator; returns its id.
DROP PROCEDURE IF EXISTS InvestigationInsert //
CREATE PROCEDURE InvestigationInsert(IN fk_User INT, IN fk_Group INT)
BEGIN
  INSERT INTO Investigation (fk_User, fk_Group) VALUES (fk_User, NULLIF(fk_Group, 0));
  INSERT INTO InvestigationInvestigator (fk_Investigation, fk_User, IsLead) VALUES (LAST_INSERT_ID(), fk_User, 1);
  SELECT CAST(LAST_INSERT_ID() AS INT) AS pk_Investigation;
END //

DROP PROCEDURE IF EXISTS InvestigationInvestigatorList //
CREATE PROCEDURE InvestigationInvestigatorList(IN pk_Investigation INT)
BEGIN
  SELECT v.fk_User, u.`User` AS UserName, v.IsLead
    FROM InvestigationInvestigator v JOIN `User` u ON u.pk_User = v.fk_User
   WHERE v.fk_Investigation = pk_Investigation ORDER BY u.`User`;
END //

DROP PROCEDURE IF EXISTS InvestigationInvestigatorInsert //
CREATE PROCEDURE InvestigationInvestigatorInsert(IN pk_Investigation INT, IN fk_User INT)
BEGIN
  INSERT IGNORE INTO InvestigationInvestigator (fk_Investigation, fk_User) VALUES (pk_Investigation, fk_User);
END //

DROP PROCEDURE IF EXISTS InvestigationInvestigatorDelete //
CREATE PROCEDURE InvestigationInvestigatorDelete(IN pk_Investigation INT, IN fk_User INT)
BEGIN
  DELETE FROM InvestigationInvestigator WHERE fk_Investigation = pk_Investigation AND InvestigationInvestigator.fk_User = fk_User;
END //

-- Makes one investigator the lead.
DROP PROCEDURE IF EXISTS InvestigationLeadSet //
CREATE PROCEDURE InvestigationLeadSet(IN pk_Investigation INT, IN fk_User INT)
BEGIN
  UPDATE InvestigationInvestigator v SET v.IsLead = (v.fk_User = fk_User) WHERE v.fk_Investigation = pk_Investigation;
END //

-- The investigation's cases.
DROP PROCEDURE IF EXISTS InvestigationReportList //
CREATE PROCEDURE InvestigationReportList(IN pk_Investigation INT)
BEGIN
  SELECT r.pk_Report, r.ReferenceNumber, t.ReportType, COALESCE(r.RecordDate, r.CreateDate) AS RecordDate
    FROM InvestigationReport ir JOIN Report r ON r.pk_Report = ir.fk_Report
    LEFT JOIN ReportType t ON t.pk_ReportType = r.fk_ReportType
   WHERE ir.fk_Investigation = pk_Investigation ORDER BY r.ReferenceNumber;
END //

DROP PROCEDURE IF EXISTS InvestigationReportInsert //
CREATE PROCEDURE InvestigationReportInsert(IN pk_Investigation INT, IN fk_Report CHAR(36))
BEGIN
  INSERT IGNORE INTO InvestigationReport (fk_Investigation, fk_Report) VALUES (pk_Investigation, fk_Report);
END //

DROP PROCEDURE IF EXISTS InvestigationReportDelete //
CREATE PROCEDURE InvestigationReportDelete(IN pk_Investigation INT, IN fk_Report CHAR(36))
BEGIN
  DELETE FROM InvestigationReport WHERE fk_Investigation = pk_Investigation AND InvestigationReport.fk_Report = fk_Report;
END //

-- btnSearch: the reports of the user's groups whose reference number holds the text; then the
-- investigations that already hold one of them.
DROP PROCEDURE IF EXISTS InvestigationCaseSearch //
CREATE PROCEDURE InvestigationCaseSearch(IN fk_User INT, IN SearchString VARCHAR(50))
BEGIN
  SELECT r.pk_Report, r.ReferenceNumber, t.ReportType, COALESCE(r.RecordDate, r.CreateDate) AS RecordDate
    FROM Report r LEFT JOIN ReportType t ON t.pk_ReportType = r.fk_ReportType
   WHERE r.fk_ReportStatus <> 111 AND r.ReferenceNumber LIKE CONCAT('%', IFNULL(SearchString, ''), '%')
     AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)
   ORDER BY r.ReferenceNumber LIMIT 100;
  SELECT DISTINCT ir.fk_Investigation AS pk_Investigation, r.ReferenceNumber
    FROM InvestigationReport ir JOIN Report r ON r.pk_Report = ir.fk_Report
   WHERE r.ReferenceNumber LIKE CONCAT('%', IFNULL(SearchString, ''), '%')
   ORDER BY ir.fk_Investigation;
END //

-- The investigation's events with the minutes each took.
DROP PROCEDURE IF EXISTS InvestigationEventList //
CREATE PROCEDURE InvestigationEventList(IN fk_Investigation INT)
BEGIN
  SELECT e.pk_InvestigationEvent, k.`Event`, e.EventStart, e.EventEnd,
         CAST(IFNULL(TIMESTAMPDIFF(MINUTE, e.EventStart, e.EventEnd), 0) AS INT) AS Minutes, u.`User` AS UserName, e.Notes
    FROM InvestigationEvent e LEFT JOIN `Event` k ON k.pk_Event = e.fk_Event JOIN `User` u ON u.pk_User = e.fk_User
   WHERE e.fk_Investigation = fk_Investigation ORDER BY e.EventStart;
END //

DROP PROCEDURE IF EXISTS InvestigationEventInsert //
CREATE PROCEDURE InvestigationEventInsert(IN fk_User INT, IN fk_Investigation INT, IN fk_Event INT, IN EventStart DATETIME,
    IN EventEnd DATETIME, IN Notes TEXT)
BEGIN
  INSERT INTO InvestigationEvent (fk_Investigation, fk_User, fk_Event, EventStart, EventEnd, Notes)
  VALUES (fk_Investigation, fk_User, NULLIF(fk_Event, -1), EventStart, EventEnd, Notes);
END //

DROP PROCEDURE IF EXISTS InvestigationEventDelete //
CREATE PROCEDURE InvestigationEventDelete(IN pk_InvestigationEvent INT)
BEGIN
  DELETE FROM InvestigationEvent WHERE InvestigationEvent.pk_InvestigationEvent = pk_InvestigationEvent;
END //

-- BtnSearchUser: the active users whose name holds the text.
DROP PROCEDURE IF EXISTS InvestigationUserSearch //
CREATE PROCEDURE InvestigationUserSearch(IN SearchString VARCHAR(50))
BEGIN
  SELECT u.pk_User, u.`User` AS UserName FROM `User` u
   WHERE u.IsInactive = 0 AND u.`User` LIKE CONCAT('%', IFNULL(SearchString, ''), '%') ORDER BY u.`User`;
END //

-- ViewReport.aspx's investigation reports (Investigation_ByOfficer, Investigation_ByType): the
-- investigations of an officer (-1: all) and group (empty: all), in progress and/or completed.
DROP PROCEDURE IF EXISTS Investigation_ByOfficer //
CREATE PROCEDURE Investigation_ByOfficer(IN officerid INT, IN groupid INT, IN includeCompleted BOOLEAN, IN includeInProgress BOOLEAN)
BEGIN
  SELECT u.`User` AS Officer, i.pk_Investigation, IF(v.IsLead, 'Lead', '') AS Role,
         ELT(i.InvestigationStatus, 'In Progress', 'Completed', 'For Review') AS Status, i.CreateDate,
         (SELECT COUNT(*) FROM InvestigationReport ir WHERE ir.fk_Investigation = i.pk_Investigation) AS Cases,
         (SELECT CAST(IFNULL(SUM(TIMESTAMPDIFF(MINUTE, e.EventStart, e.EventEnd)), 0) AS INT) FROM InvestigationEvent e
           WHERE e.fk_Investigation = i.pk_Investigation AND e.fk_User = v.fk_User) AS Minutes
    FROM Investigation i JOIN InvestigationInvestigator v ON v.fk_Investigation = i.pk_Investigation
    JOIN `User` u ON u.pk_User = v.fk_User
   WHERE (IFNULL(officerid, -1) = -1 OR v.fk_User = officerid) AND (IFNULL(groupid, 0) = 0 OR i.fk_Group = groupid)
     AND ((includeCompleted = 1 AND i.InvestigationStatus = 2) OR (includeInProgress = 1 AND i.InvestigationStatus <> 2))
   ORDER BY u.`User`, i.pk_Investigation;
END //

-- The events of those investigations by event type: how many and how long.
DROP PROCEDURE IF EXISTS Investigation_ByType //
CREATE PROCEDURE Investigation_ByType(IN officerid INT, IN groupid INT, IN includeCompleted BOOLEAN, IN includeInProgress BOOLEAN)
BEGIN
  SELECT IFNULL(k.`Event`, '') AS EventType, COUNT(DISTINCT i.pk_Investigation) AS Investigations, COUNT(e.pk_InvestigationEvent) AS Events,
         CAST(IFNULL(SUM(TIMESTAMPDIFF(MINUTE, e.EventStart, e.EventEnd)), 0) AS INT) AS Minutes
    FROM Investigation i JOIN InvestigationEvent e ON e.fk_Investigation = i.pk_Investigation
    LEFT JOIN `Event` k ON k.pk_Event = e.fk_Event
   WHERE (IFNULL(officerid, -1) = -1 OR e.fk_User = officerid) AND (IFNULL(groupid, 0) = 0 OR i.fk_Group = groupid)
     AND ((includeCompleted = 1 AND i.InvestigationStatus = 2) OR (includeInProgress = 1 AND i.InvestigationStatus <> 2))
   GROUP BY k.`Event` ORDER BY 1;
END //

-- Emergency responses --------------------------------------------------------------------------------

-- A new emergency response of the group: its report row (with a new reference number) and its row here.
DROP PROCEDURE IF EXISTS EmergencyResponseInsert //
CREATE PROCEDURE EmergencyResponseInsert(IN fk_User INT, IN fk_Group INT)
BEGIN
  DECLARE id CHAR(36) DEFAULT UUID();
  DECLARE y INT DEFAULT YEAR(NOW());
  INSERT INTO ReportReferenceCounter (fk_Group, ReferenceYear, LastNumber) VALUES (fk_Group, y, 1)
      ON DUPLICATE KEY UPDATE LastNumber = LastNumber + 1;
  INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate)
  SELECT id, fk_User, 160, fk_Group, CONCAT('ER', y, '-', LPAD(c.LastNumber, 5, '0')), NOW()
    FROM ReportReferenceCounter c WHERE c.fk_Group = fk_Group AND c.ReferenceYear = y;
  INSERT INTO EmergencyResponse (fk_Report) VALUES (id);
  SELECT id AS pk_Report;
END //

DROP PROCEDURE IF EXISTS EmergencyResponseGet //
CREATE PROCEDURE EmergencyResponseGet(IN fk_Report CHAR(36))
BEGIN
  SELECT r.ReferenceNumber, e.EmergencySynopsis, e.Notes, e.fk_ResponseLevel
    FROM Report r JOIN EmergencyResponse e ON e.fk_Report = r.pk_Report WHERE r.pk_Report = fk_Report;
END //

DROP PROCEDURE IF EXISTS EmergencyResponseUpdate //
CREATE PROCEDURE EmergencyResponseUpdate(IN fk_Report CHAR(36), IN EmergencySynopsis TEXT, IN Notes TEXT, IN fk_ResponseLevel INT)
BEGIN
  UPDATE EmergencyResponse e SET e.EmergencySynopsis = EmergencySynopsis, e.Notes = Notes, e.fk_ResponseLevel = NULLIF(fk_ResponseLevel, -1)
   WHERE e.fk_Report = fk_Report;
END //

DROP PROCEDURE IF EXISTS EmergencyNotificationList //
CREATE PROCEDURE EmergencyNotificationList(IN fk_Report CHAR(36))
BEGIN
  SELECT n.pk_EmergencyNotification, CONCAT_WS(' - ', n.DepartmentName, NULLIF(n.ContactName, '')) AS Notification
    FROM EmergencyNotification n WHERE n.fk_Report = fk_Report ORDER BY n.pk_EmergencyNotification;
END //

DROP PROCEDURE IF EXISTS EmergencyNotificationInsert //
CREATE PROCEDURE EmergencyNotificationInsert(IN fk_Report CHAR(36), IN DepartmentName VARCHAR(100), IN Phone VARCHAR(50),
    IN ContactInfo VARCHAR(200), IN Email VARCHAR(200), IN ContactName VARCHAR(100), IN IsAgencyCanTransport BOOLEAN,
    IN fk_EmergencyNotificationType INT, IN fk_LocationSentTo INT, IN NotifiedDate DATETIME, IN RespondedDate DATETIME,
    IN ArrivedDate DATETIME, IN DepartedDate DATETIME)
BEGIN
  INSERT INTO EmergencyNotification (fk_Report, DepartmentName, Phone, ContactInfo, Email, ContactName, IsAgencyCanTransport,
      fk_EmergencyNotificationType, fk_LocationSentTo, NotifiedDate, RespondedDate, ArrivedDate, DepartedDate)
  VALUES (fk_Report, DepartmentName, Phone, ContactInfo, Email, ContactName, IFNULL(IsAgencyCanTransport, 0),
      NULLIF(fk_EmergencyNotificationType, -1), NULLIF(fk_LocationSentTo, -1), NotifiedDate, RespondedDate, ArrivedDate, DepartedDate);
END //

DROP PROCEDURE IF EXISTS EmergencyNotificationDelete //
CREATE PROCEDURE EmergencyNotificationDelete(IN pk_EmergencyNotification INT)
BEGIN
  DELETE FROM EmergencyNotification WHERE EmergencyNotification.pk_EmergencyNotification = pk_EmergencyNotification;
END //

-- EmergencyResponseSearch: the emergency responses of the user's groups whose tracking number,
-- response level, synopsis, notes or notified agencies hold the text, received in the last @DaysBack
-- days (NULL: any), newest first, at most the number in @Records (" TOP n"; blank: all).
DROP PROCEDURE IF EXISTS EmergencyResponseSearch //
CREATE PROCEDURE EmergencyResponseSearch(IN fk_User INT, IN SearchString VARCHAR(500), IN DaysBack INT, IN Records VARCHAR(50))
BEGIN
  DECLARE n INT DEFAULT IF(TRIM(IFNULL(Records, '')) LIKE 'TOP %', CAST(TRIM(SUBSTRING(TRIM(Records), 4)) AS INT), 2147483647);
  SELECT r.pk_Report AS ReportId, r.ReferenceNumber AS TrackingNumber, l.ResponseLevel AS EmergencyType,
         COALESCE(r.RecordDate, r.CreateDate) AS RecievedAt,
         (SELECT GROUP_CONCAT(DISTINCT h.FullString SEPARATOR ', ') FROM EmergencyNotification x
            JOIN h_Location h ON h.pk_Location = x.fk_LocationSentTo WHERE x.fk_Report = r.pk_Report) AS Location,
         u.`User` AS ReportedBy, COALESCE(NULLIF(CONCAT_WS(', ', p.LastName, p.FirstName), ''), u.`User`) AS PrimaryOfficer,
         e.EmergencySynopsis, g.`Group` AS NotificationGroup
    FROM Report r JOIN EmergencyResponse e ON e.fk_Report = r.pk_Report
    LEFT JOIN ResponseLevel l ON l.pk_ResponseLevel = e.fk_ResponseLevel
    JOIN `User` u ON u.pk_User = r.fk_User LEFT JOIN Person p ON p.pk_Person = u.fk_Person
    JOIN `Group` g ON g.pk_Group = r.fk_Group
   WHERE r.fk_ReportType = 160 AND r.fk_ReportStatus <> 111
     AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)
     AND (DaysBack IS NULL OR COALESCE(r.RecordDate, r.CreateDate) >= DATE_SUB(NOW(), INTERVAL DaysBack DAY))
     AND (IFNULL(SearchString, '') = ''
          OR CONCAT_WS(' ', r.ReferenceNumber, l.ResponseLevel, e.EmergencySynopsis, e.Notes) LIKE CONCAT('%', SearchString, '%')
          OR EXISTS (SELECT 1 FROM EmergencyNotification x WHERE x.fk_Report = r.pk_Report
                      AND CONCAT_WS(' ', x.DepartmentName, x.ContactName) LIKE CONCAT('%', SearchString, '%')))
   ORDER BY COALESCE(r.RecordDate, r.CreateDate) DESC
   LIMIT n;
END //

-- PrintCrystalReport's EmergencyResponse.rpt: the response and one row per notification. The page
-- sends the report id in quotes.
DROP PROCEDURE IF EXISTS EmergencyResponse //
CREATE PROCEDURE EmergencyResponse(IN fk_ReportId VARCHAR(50))
BEGIN
  SELECT r.ReferenceNumber AS TrackingNumber, l.ResponseLevel, e.EmergencySynopsis, e.Notes, n.DepartmentName,
         h.FullString AS LocationSentTo, n.ContactName, n.Phone, n.Email, t.EmergencyNotificationType,
         n.NotifiedDate, n.RespondedDate, n.ArrivedDate, n.DepartedDate
    FROM Report r JOIN EmergencyResponse e ON e.fk_Report = r.pk_Report
    LEFT JOIN ResponseLevel l ON l.pk_ResponseLevel = e.fk_ResponseLevel
    LEFT JOIN EmergencyNotification n ON n.fk_Report = r.pk_Report
    LEFT JOIN h_Location h ON h.pk_Location = n.fk_LocationSentTo
    LEFT JOIN EmergencyNotificationType t ON t.pk_EmergencyNotificationType = n.fk_EmergencyNotificationType
   WHERE r.pk_Report = TRIM(BOTH '\'' FROM fk_ReportId)
   ORDER BY n.pk_EmergencyNotification;
END //

-- PrintCrystalReport's WPV_Report.rpt: the workplace violence report (its id in quotes).
DROP PROCEDURE IF EXISTS WPV_Report //
CREATE PROCEDURE WPV_Report(IN pk_WPVReportId VARCHAR(50))
BEGIN
  SELECT r.ReferenceNumber AS TrackingNumber, h.FullString AS Location, w.DateOccured, w.EventType, w.Disposition,
         w.Synopsis, u.`User` AS ReportedBy
    FROM Report r JOIN WPVReport w ON w.fk_Report = r.pk_Report
    LEFT JOIN h_Location h ON h.pk_Location = w.fk_Location JOIN `User` u ON u.pk_User = r.fk_User
   WHERE r.pk_Report = TRIM(BOTH '\'' FROM pk_WPVReportId);
END //

DELIMITER ;
