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
  SELECT f.pk_EntityOffenderForceUsedByOfficer, f.fk_Force, CAST(f.fk_Force AS CHAR) AS Fullstring
    FROM EntityOffenderForceUsedByOfficer f WHERE f.fk_Entity = fk_Entity ORDER BY f.pk_EntityOffenderForceUsedByOfficer;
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
