-- 003_JalveZo: what EntitySingle (a report's contact) saves beyond db/003-entities.sql: the fields of its medical
-- officer, charges, intake, force and location sections (one row per section and field, named by the control), its
-- calls, medications and offender force, and the list of force officers used on it (EntityOffenderForceUsedByOfficer,
-- db/003-offline.sql), and PropertyPSearch's property search. Re-runnable: tables IF NOT EXISTS, procedures dropped first.

CREATE TABLE IF NOT EXISTS EntitySectionField (
  fk_Entity INT NOT NULL, Section VARCHAR(50) NOT NULL, FieldName VARCHAR(100) NOT NULL, FieldValue TEXT NULL,
  fk_User INT NULL, PRIMARY KEY (fk_Entity, Section, FieldName));
CREATE TABLE IF NOT EXISTS EntityListItem (
  pk_EntityListItem INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, ListName VARCHAR(50) NOT NULL,
  Item1 VARCHAR(500) NULL, Item2 VARCHAR(500) NULL, Item3 VARCHAR(500) NULL, Item4 VARCHAR(500) NULL, fk_User INT NULL,
  KEY ix_EntityListItem_Entity (fk_Entity, ListName));

DELIMITER //

DROP PROCEDURE IF EXISTS EntitySectionSave //
CREATE PROCEDURE EntitySectionSave(IN fk_User INT, IN fk_Entity INT, IN Section VARCHAR(50), IN FieldName VARCHAR(100), IN FieldValue TEXT)
BEGIN
  INSERT INTO EntitySectionField (fk_Entity, Section, FieldName, FieldValue, fk_User) VALUES (fk_Entity, Section, FieldName, FieldValue, fk_User)
    ON DUPLICATE KEY UPDATE FieldValue = VALUES(FieldValue), fk_User = VALUES(fk_User);
END //

-- The contact's short lists (ListName PhoneCall: to whom, number, date, time; Medication: medication, date, time
-- released; OffenderForce: force id, force).
DROP PROCEDURE IF EXISTS EntityListItemInsert //
CREATE PROCEDURE EntityListItemInsert(IN fk_User INT, IN fk_Entity INT, IN ListName VARCHAR(50), IN Item1 VARCHAR(500),
    IN Item2 VARCHAR(500), IN Item3 VARCHAR(500), IN Item4 VARCHAR(500))
BEGIN
  INSERT INTO EntityListItem (fk_Entity, ListName, Item1, Item2, Item3, Item4, fk_User) VALUES (fk_Entity, ListName, Item1, Item2, Item3, Item4, fk_User);
  SELECT LAST_INSERT_ID() AS pk_EntityListItem;
END //

DROP PROCEDURE IF EXISTS EntityListItemList //
CREATE PROCEDURE EntityListItemList(IN fk_Entity INT, IN ListName VARCHAR(50))
BEGIN
  SELECT i.pk_EntityListItem, i.Item1, i.Item2, i.Item3, i.Item4 FROM EntityListItem i
   WHERE i.fk_Entity = fk_Entity AND i.ListName = ListName ORDER BY i.pk_EntityListItem;
END //

DROP PROCEDURE IF EXISTS EntityListItemDelete //
CREATE PROCEDURE EntityListItemDelete(IN fk_User INT, IN pk_EntityListItem INT)
BEGIN
  DELETE FROM EntityListItem WHERE EntityListItem.pk_EntityListItem = pk_EntityListItem;
END //

-- The force officers used on a contact; Fullstring names the force item.
DROP PROCEDURE IF EXISTS EntityOfficerForceList //
CREATE PROCEDURE EntityOfficerForceList(IN fk_User INT, IN fk_Entity INT)
BEGIN
  SELECT f.pk_EntityOffenderForceUsedByOfficer, f.fk_Force, IFNULL(h.FullString, CAST(f.fk_Force AS CHAR)) AS Fullstring
    FROM EntityOffenderForceUsedByOfficer f LEFT JOIN h_Force h ON h.pk_Force = f.fk_Force
   WHERE f.fk_Entity = fk_Entity ORDER BY f.pk_EntityOffenderForceUsedByOfficer;
END //

DELIMITER ;

-- PropertyPSearch: the property of the reports of one type (the found item reports' matches among the lost ones and
-- the other way round) whose description holds the text; InCustody keeps only the property on hand.
DELIMITER //

DROP PROCEDURE IF EXISTS PropertyQuickSearchReportExec //
CREATE PROCEDURE PropertyQuickSearchReportExec(IN Description VARCHAR(200), IN ReportType INT, IN InCustody BOOLEAN)
BEGIN
  SELECT p.pk_Property, r.ReferenceNumber, p.Description, p.fk_PropertyCategory, p.fk_PropertyType, p.Brand, p.Model, p.UPC,
         p.SerialNumber
    FROM Property p JOIN Report r ON r.pk_Report = p.fk_Report
   WHERE r.fk_ReportType = ReportType AND p.IsDeleted = 0 AND p.Description LIKE CONCAT('%', Description, '%')
     AND (IFNULL(InCustody, 0) = 0 OR p.IsPropertyOnHand = 1)
   ORDER BY p.pk_Property DESC;
END //

DELIMITER ;

-- EntitySingle's yes/no drop-downs (arrested, resisted, handcuffs, the injury questions, restraining order): 1 yes, 0 no.
CREATE TABLE IF NOT EXISTS YesNo (pk_YesNo INT PRIMARY KEY, YesNo VARCHAR(10) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO YesNo (pk_YesNo, YesNo) VALUES (1, 'Yes'), (0, 'No');

-- EntitySingle's other drop-downs (DropDownListGet), named after their lists: the charges' arrested by and crime class,
-- the injury's type, status, physical device, hospital and transporting agency (EntityInjury's fk_ keys), the medical
-- officer's consciousness level and skin, the intake's handedness, the officers' force (attire, team, assignment,
-- spray, firearm and the distances), the location's outdoor, indoor and public property places and the restraining
-- order's new or returning victim. The court location reads CourtName, the weather and lighting Weather and Lighting
-- (db/003-casereport.sql), a business's type ContactType, the offender's force OffenderForceUsed, yes/no questions YesNo.
CREATE TABLE IF NOT EXISTS ArrestedBy (pk_ArrestedBy INT AUTO_INCREMENT PRIMARY KEY, ArrestedBy VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO ArrestedBy (pk_ArrestedBy, ArrestedBy) VALUES (1, 'Officer'), (2, 'Security'), (3, 'Other Agency'), (4, 'Citizen');
CREATE TABLE IF NOT EXISTS CrimeClass (pk_CrimeClass INT AUTO_INCREMENT PRIMARY KEY, CrimeClass VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO CrimeClass (pk_CrimeClass, CrimeClass) VALUES (1, 'Felony'), (2, 'Misdemeanor'), (3, 'Infraction');
CREATE TABLE IF NOT EXISTS InjuryType (pk_InjuryType INT AUTO_INCREMENT PRIMARY KEY, InjuryType VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO InjuryType (pk_InjuryType, InjuryType) VALUES (1, 'Cut'), (2, 'Bruise'), (3, 'Fracture'), (4, 'Burn'), (5, 'Sprain');
CREATE TABLE IF NOT EXISTS InjuryStatus (pk_InjuryStatus INT AUTO_INCREMENT PRIMARY KEY, InjuryStatus VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO InjuryStatus (pk_InjuryStatus, InjuryStatus) VALUES (1, 'Minor'), (2, 'Serious'), (3, 'Critical'), (4, 'Fatal');
CREATE TABLE IF NOT EXISTS PhysicalDevice (pk_PhysicalDevice INT AUTO_INCREMENT PRIMARY KEY, PhysicalDevice VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO PhysicalDevice (pk_PhysicalDevice, PhysicalDevice) VALUES (1, 'None'), (2, 'Cane'), (3, 'Crutches'), (4, 'Walker'), (5, 'Wheelchair');
CREATE TABLE IF NOT EXISTS InjuryHospital (pk_InjuryHospital INT AUTO_INCREMENT PRIMARY KEY, InjuryHospital VARCHAR(100) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO InjuryHospital (pk_InjuryHospital, InjuryHospital) VALUES (1, 'General Hospital'), (2, 'Memorial Hospital'), (3, 'Campus Health Center');
CREATE TABLE IF NOT EXISTS InjuryTransportingAgency (pk_InjuryTransportingAgency INT AUTO_INCREMENT PRIMARY KEY, InjuryTransportingAgency VARCHAR(100) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO InjuryTransportingAgency (pk_InjuryTransportingAgency, InjuryTransportingAgency) VALUES (1, 'City EMS'), (2, 'Fire Department'), (3, 'Private Ambulance'), (4, 'Police');
CREATE TABLE IF NOT EXISTS ConciousnessLevel (pk_ConciousnessLevel INT AUTO_INCREMENT PRIMARY KEY, ConciousnessLevel VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO ConciousnessLevel (pk_ConciousnessLevel, ConciousnessLevel) VALUES (1, 'Alert'), (2, 'Responds to Voice'), (3, 'Responds to Pain'), (4, 'Unresponsive');
CREATE TABLE IF NOT EXISTS Skin (pk_Skin INT AUTO_INCREMENT PRIMARY KEY, Skin VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Skin (pk_Skin, Skin) VALUES (1, 'Normal'), (2, 'Pale'), (3, 'Flushed'), (4, 'Clammy');
CREATE TABLE IF NOT EXISTS Handed (pk_Handed INT AUTO_INCREMENT PRIMARY KEY, Handed VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Handed (pk_Handed, Handed) VALUES (1, 'Right'), (2, 'Left'), (3, 'Both');
CREATE TABLE IF NOT EXISTS Attire (pk_Attire INT AUTO_INCREMENT PRIMARY KEY, Attire VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Attire (pk_Attire, Attire) VALUES (1, 'Uniform'), (2, 'Plain Clothes');
CREATE TABLE IF NOT EXISTS TypeOfTeam (pk_TypeOfTeam INT AUTO_INCREMENT PRIMARY KEY, TypeOfTeam VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO TypeOfTeam (pk_TypeOfTeam, TypeOfTeam) VALUES (1, 'Patrol'), (2, 'Tactical'), (3, 'K-9'), (4, 'Bicycle');
CREATE TABLE IF NOT EXISTS TypeOfAssignment (pk_TypeOfAssignment INT AUTO_INCREMENT PRIMARY KEY, TypeOfAssignment VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO TypeOfAssignment (pk_TypeOfAssignment, TypeOfAssignment) VALUES (1, 'Patrol'), (2, 'Special Event'), (3, 'Investigation'), (4, 'Off Duty');
CREATE TABLE IF NOT EXISTS SprayUsed (pk_SprayUsed INT AUTO_INCREMENT PRIMARY KEY, SprayUsed VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO SprayUsed (pk_SprayUsed, SprayUsed) VALUES (1, 'OC'), (2, 'CS'), (3, 'OC/CS');
CREATE TABLE IF NOT EXISTS TypeOfFirearmUsed (pk_TypeOfFirearmUsed INT AUTO_INCREMENT PRIMARY KEY, TypeOfFirearmUsed VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO TypeOfFirearmUsed (pk_TypeOfFirearmUsed, TypeOfFirearmUsed) VALUES (1, 'Handgun'), (2, 'Shotgun'), (3, 'Rifle');
CREATE TABLE IF NOT EXISTS Distance (pk_Distance INT AUTO_INCREMENT PRIMARY KEY, Distance VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Distance (pk_Distance, Distance) VALUES (1, '0-5 feet'), (2, '5-10 feet'), (3, '10-15 feet'), (4, 'Over 15 feet');
CREATE TABLE IF NOT EXISTS Outdoor (pk_Outdoor INT AUTO_INCREMENT PRIMARY KEY, Outdoor VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Outdoor (pk_Outdoor, Outdoor) VALUES (1, 'Parking Lot'), (2, 'Street'), (3, 'Sidewalk'), (4, 'Field');
CREATE TABLE IF NOT EXISTS Indoor (pk_Indoor INT AUTO_INCREMENT PRIMARY KEY, Indoor VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Indoor (pk_Indoor, Indoor) VALUES (1, 'Residence'), (2, 'Office'), (3, 'Classroom'), (4, 'Store');
CREATE TABLE IF NOT EXISTS PublicProperty (pk_PublicProperty INT AUTO_INCREMENT PRIMARY KEY, PublicProperty VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO PublicProperty (pk_PublicProperty, PublicProperty) VALUES (1, 'Park'), (2, 'Public Building'), (3, 'Public Transit');
CREATE TABLE IF NOT EXISTS ResVictim (pk_ResVictim INT AUTO_INCREMENT PRIMARY KEY, ResVictim VARCHAR(50) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO ResVictim (pk_ResVictim, ResVictim) VALUES (1, 'New'), (2, 'Returning');

-- EntitySingle's parent report search (reports of the user's groups whose number holds the text, recorded between the
-- dates when given), its zip lookup (city and state of the addresses stored with that zip), the person's unpaid
-- citations (those of a contact with the same name) and the arrest prints (ArrestCharges, MirandaWarning, IntakeForm,
-- JailLog: the contact and the fields of its section, each named after its .rpt).
DELIMITER //

DROP PROCEDURE IF EXISTS EntityParentReportSearch //
CREATE PROCEDURE EntityParentReportSearch(IN fk_User INT, IN SearchText VARCHAR(50), IN FromDate DATETIME, IN ToDate DATETIME)
BEGIN
  SELECT r.pk_Report, r.ReferenceNumber, COALESCE(r.RecordDate, r.CreateDate) AS RecordDate
    FROM Report r
   WHERE r.IsIssuedInError = 0 AND r.ReferenceNumber LIKE CONCAT('%', IFNULL(SearchText, ''), '%')
     AND (FromDate IS NULL OR COALESCE(r.RecordDate, r.CreateDate) >= DATE(FromDate))
     AND (ToDate IS NULL OR COALESCE(r.RecordDate, r.CreateDate) < DATE_ADD(DATE(ToDate), INTERVAL 1 DAY))
     AND r.fk_Group IN (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0)
   ORDER BY COALESCE(r.RecordDate, r.CreateDate) DESC;
END //

DROP PROCEDURE IF EXISTS EntityZipLookup //
CREATE PROCEDURE EntityZipLookup(IN Zip VARCHAR(20))
BEGIN
  SELECT a.City, a.State FROM EntityAddress a WHERE a.Zip = Zip AND IFNULL(a.City, '') <> ''
   ORDER BY a.pk_EntityAddress DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS EntityUnPaidCitations //
CREATE PROCEDURE EntityUnPaidCitations(IN fk_Entity INT)
BEGIN
  SELECT r.pk_Report, r.ReferenceNumber, c.ActivityTime, c.FineAmount
    FROM Entity me JOIN Entity e ON e.FirstName = me.FirstName AND e.LastName = me.LastName
    JOIN Report r ON r.pk_Report = e.fk_Report AND r.fk_ReportType = 111 AND r.IsIssuedInError = 0
    JOIN CitationReport c ON c.fk_Report = r.pk_Report
    LEFT JOIN CitationPayment pay ON pay.fk_Report = r.pk_Report
   WHERE me.pk_Entity = fk_Entity AND c.IsWarning = 0 AND IFNULL(pay.IsPaid, 0) = 0 AND IFNULL(pay.IsCancelled, 0) = 0
   ORDER BY c.ActivityTime DESC;
END //

DROP PROCEDURE IF EXISTS EntitySectionReport //
CREATE PROCEDURE EntitySectionReport(IN entityId INT, IN Section VARCHAR(50), IN FieldNames VARCHAR(2000))
BEGIN
  SELECT CONCAT_WS(' ', e.FirstName, e.LastName) AS ContactName, r.ReferenceNumber, f.FieldName, f.FieldValue
    FROM Entity e JOIN Report r ON r.pk_Report = e.fk_Report
    LEFT JOIN EntitySectionField f ON f.fk_Entity = e.pk_Entity AND f.Section = Section
         AND (FieldNames IS NULL OR FIND_IN_SET(f.FieldName, FieldNames) > 0)
   WHERE e.pk_Entity = entityId ORDER BY f.FieldName;
END //

DROP PROCEDURE IF EXISTS ArrestCharges //
CREATE PROCEDURE ArrestCharges(IN entityId INT)
BEGIN
  CALL EntitySectionReport(entityId, 'Charges', NULL);
END //

DROP PROCEDURE IF EXISTS MirandaWarning //
CREATE PROCEDURE MirandaWarning(IN entityId INT)
BEGIN
  CALL EntitySectionReport(entityId, 'Intake', 'dateMirandaReadDate,dateMirandaReadTime,txtMirandaReadBy');
END //

DROP PROCEDURE IF EXISTS IntakeForm //
CREATE PROCEDURE IntakeForm(IN entityId INT)
BEGIN
  CALL EntitySectionReport(entityId, 'Intake', NULL);
END //

DROP PROCEDURE IF EXISTS JailLog //
CREATE PROCEDURE JailLog(IN entityId INT)
BEGIN
  CALL EntitySectionReport(entityId, 'Intake', 'txtcellNumbers,ddActivityType,DateIncidentEnded,TimeIncidentEnded');
END //

DELIMITER ;

-- EntitySingle's force lists: the force tree (h_Force, item 1 its hidden top node; the Force picker, ForceGet gives an
-- item's name) and the drop-downs of the offender's force and of the reason for the officers' force.
CREATE TABLE IF NOT EXISTS h_Force (
  pk_Force INT AUTO_INCREMENT PRIMARY KEY, `Force` VARCHAR(200) NOT NULL, Abbreviation VARCHAR(10) NULL,
  FullString VARCHAR(1000) NULL, ParentID INT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0, KEY ix_h_Force_ParentID (ParentID));
INSERT IGNORE INTO HierarchicalTable (TableName) VALUES ('Force');
INSERT IGNORE INTO h_Force (pk_Force, `Force`, Abbreviation, FullString, ParentID) VALUES
  (1, 'Force', NULL, NULL, NULL), (2, 'Physical', 'PHY', 'Physical', 1), (3, 'Takedown', 'TKD', 'Physical/Takedown', 2),
  (4, 'OC Spray', 'OC', 'OC Spray', 1), (5, 'Taser', 'TSR', 'Taser', 1), (6, 'Baton', 'BAT', 'Baton', 1);
CREATE TABLE IF NOT EXISTS OffenderForceUsed (pk_OffenderForceUsed INT AUTO_INCREMENT PRIMARY KEY,
  OffenderForceUsed VARCHAR(100) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO OffenderForceUsed (pk_OffenderForceUsed, OffenderForceUsed) VALUES
  (1, 'None'), (2, 'Verbal resistance'), (3, 'Pulled away'), (4, 'Struck officer'), (5, 'Used a weapon');
CREATE TABLE IF NOT EXISTS ReasonOfForce (pk_ReasonOfForce INT AUTO_INCREMENT PRIMARY KEY,
  ReasonOfForce VARCHAR(100) NOT NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO ReasonOfForce (pk_ReasonOfForce, ReasonOfForce) VALUES
  (1, 'To effect an arrest'), (2, 'Self defense'), (3, 'Defense of another'), (4, 'To prevent an escape');

DELIMITER //

DROP PROCEDURE IF EXISTS ForceGet //
CREATE PROCEDURE ForceGet(IN fk_Force INT)
BEGIN
  SELECT f.FullString FROM h_Force f WHERE f.pk_Force = fk_Force;
END //

-- The Agency picker's name of an agency of the agency tree (h_Agency).
DROP PROCEDURE IF EXISTS AgencyGet //
CREATE PROCEDURE AgencyGet(IN fk_Agency INT)
BEGIN
  SELECT a.Agency FROM h_Agency a WHERE a.pk_Agency = fk_Agency;
END //

-- What EntitySingle shows again of a stored contact: the fields of its sections (EntitySectionSave), its arrest
-- (EntityArrestUpdate), its trespass details (EntityTrespassUpdate), its restraining order (EntityRestrainUpdate) and
-- its injury (EntityInjuryUpdate).
DROP PROCEDURE IF EXISTS EntitySectionList //
CREATE PROCEDURE EntitySectionList(IN fk_Entity INT)
BEGIN
  SELECT f.Section, f.FieldName, f.FieldValue FROM EntitySectionField f WHERE f.fk_Entity = fk_Entity;
END //

DROP PROCEDURE IF EXISTS EntityArrestTrespassGet //
CREATE PROCEDURE EntityArrestTrespassGet(IN fk_Entity INT)
BEGIN
  SELECT e.IsArrested, a.ArrestReason, a.ArrestResisted, a.ArrestHandcuffsUsed, a.ArrestTime
    FROM EntityArrest a JOIN Entity e ON e.pk_Entity = a.fk_Entity WHERE a.fk_Entity = fk_Entity;
  SELECT t.ExpirationDate, t.BarredFrom, t.PoliceRefNum, t.PoliceOfficer, t.Reason, t.Conditions
    FROM EntityTrespass t WHERE t.fk_Entity = fk_Entity;
  SELECT r.HasRestrainingOrder, r.IssuingCourt, r.OrderNumber, r.ExpirationDate, r.Conditions, r.fk_Victim
    FROM EntityRestrain r WHERE r.fk_Entity = fk_Entity;
  SELECT i.* FROM EntityInjury i WHERE i.fk_Entity = fk_Entity;
END //

DELIMITER ;
