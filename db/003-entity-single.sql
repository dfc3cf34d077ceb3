-- 003_JalveZo: what EntitySingle (a report's contact) saves beyond db/003-entities.sql: the fields of its medical
-- officer, charges, intake, force and location sections (one row per section and field, named by the control), the
-- calls made for an arrested contact, and the list of force officers used on it (EntityOffenderForceUsedByOfficer,
-- db/003-offline.sql). Re-runnable: tables IF NOT EXISTS, procedures dropped first.

CREATE TABLE IF NOT EXISTS EntitySectionField (
  fk_Entity INT NOT NULL, Section VARCHAR(50) NOT NULL, FieldName VARCHAR(100) NOT NULL, FieldValue TEXT NULL,
  fk_User INT NULL, PRIMARY KEY (fk_Entity, Section, FieldName));
CREATE TABLE IF NOT EXISTS EntityPhoneCall (
  pk_EntityPhoneCall INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, CallTo VARCHAR(100) NULL,
  PhoneNumber VARCHAR(50) NULL, CallDate VARCHAR(50) NULL, CallTime VARCHAR(50) NULL, fk_User INT NULL,
  KEY ix_EntityPhoneCall_Entity (fk_Entity));

DELIMITER //

DROP PROCEDURE IF EXISTS EntitySectionSave //
CREATE PROCEDURE EntitySectionSave(IN fk_User INT, IN fk_Entity INT, IN Section VARCHAR(50), IN FieldName VARCHAR(100), IN FieldValue TEXT)
BEGIN
  INSERT INTO EntitySectionField (fk_Entity, Section, FieldName, FieldValue, fk_User) VALUES (fk_Entity, Section, FieldName, FieldValue, fk_User)
    ON DUPLICATE KEY UPDATE FieldValue = VALUES(FieldValue), fk_User = VALUES(fk_User);
END //

DROP PROCEDURE IF EXISTS EntityPhoneCallInsert //
CREATE PROCEDURE EntityPhoneCallInsert(IN fk_User INT, IN fk_Entity INT, IN CallTo VARCHAR(100), IN PhoneNumber VARCHAR(50),
    IN CallDate VARCHAR(50), IN CallTime VARCHAR(50))
BEGIN
  INSERT INTO EntityPhoneCall (fk_Entity, CallTo, PhoneNumber, CallDate, CallTime, fk_User) VALUES (fk_Entity, CallTo, PhoneNumber, CallDate, CallTime, fk_User);
  SELECT LAST_INSERT_ID() AS pk_EntityPhoneCall;
END //

-- The force officers used on a contact; Fullstring names the force item.
DROP PROCEDURE IF EXISTS EntityOfficerForceList //
CREATE PROCEDURE EntityOfficerForceList(IN fk_User INT, IN fk_Entity INT)
BEGIN
  SELECT f.pk_EntityOffenderForceUsedByOfficer, f.fk_Force, CAST(f.fk_Force AS CHAR) AS Fullstring
    FROM EntityOffenderForceUsedByOfficer f WHERE f.fk_Entity = fk_Entity ORDER BY f.pk_EntityOffenderForceUsedByOfficer;
END //

DELIMITER ;
