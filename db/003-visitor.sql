-- 003_JalveZo: visitor check-in (Modules/VisitorTracking/AddVisitor.aspx). A visit is an OLRVisit row
-- (db/003-pages.sql's table, which FrequentVisitorDetails lists) of a Person (db/00-core.sql), here with
-- whom and where the visitor goes, the expected and actual arrival and departure, the photo stored by
-- the site's HTTP handler, and the vehicles (VehicleMake, VehicleColor: db/003-entities.sql).
-- Re-runnable: tables IF NOT EXISTS, procedures dropped first.

-- The departments a visitor may visit (AddVisitor's ddlVisitingWhoDepartment).
CREATE TABLE IF NOT EXISTS Department (
  pk_Department INT AUTO_INCREMENT PRIMARY KEY,
  Department VARCHAR(100) NOT NULL,
  IsInactive BOOLEAN NOT NULL DEFAULT 0
);
INSERT IGNORE INTO Department (pk_Department, Department) VALUES (1, 'Administration'), (2, 'Facilities'), (3, 'Human Resources'), (4, 'Security');

ALTER TABLE OLRVisit ADD COLUMN IF NOT EXISTS fk_Group INT NULL,
  ADD COLUMN IF NOT EXISTS fk_User INT NULL,
  ADD COLUMN IF NOT EXISTS fk_Department INT NULL,
  ADD COLUMN IF NOT EXISTS VisitingPhone VARCHAR(30) NULL,
  ADD COLUMN IF NOT EXISTS fk_CheckedInLocation INT NULL,
  ADD COLUMN IF NOT EXISTS ReasonToVisit VARCHAR(500) NULL,
  ADD COLUMN IF NOT EXISTS EstimatedArrival DATETIME(3) NULL,
  ADD COLUMN IF NOT EXISTS EstimatedDeparture DATETIME(3) NULL,
  ADD COLUMN IF NOT EXISTS IsParkingNeeded BOOLEAN NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS CapturedImage VARCHAR(100) NULL,
  ADD COLUMN IF NOT EXISTS ScannedImage VARCHAR(100) NULL,
  ADD COLUMN IF NOT EXISTS CheckOutTime DATETIME(3) NULL;

CREATE TABLE IF NOT EXISTS OLRVisitVehicle (
  pk_OLRVisitVehicle INT AUTO_INCREMENT PRIMARY KEY,
  fk_OLRVisit INT NOT NULL,
  Plate VARCHAR(20) NULL,
  State VARCHAR(20) NULL,
  VehicleYear VARCHAR(4) NULL,
  Model VARCHAR(50) NULL,
  fk_VehicleMake INT NULL,
  fk_VehicleColor INT NULL,
  KEY ix_OLRVisitVehicle_Visit (fk_OLRVisit)
);

DELIMITER //

DROP PROCEDURE IF EXISTS VisitorPersonGet //
CREATE PROCEDURE VisitorPersonGet(IN pk_Person INT)
BEGIN
  SELECT CONCAT_WS(' ', p.FirstName, p.MiddleName, p.LastName) AS PersonName FROM Person p WHERE p.pk_Person = pk_Person;
END //

-- Checks the visitor in now; returns the visit's id.
DROP PROCEDURE IF EXISTS OLRVisitCheckIn //
CREATE PROCEDURE OLRVisitCheckIn(IN fk_User INT, IN fk_Group INT, IN fk_Person INT, IN fk_Department INT, IN VisitingPhone VARCHAR(30),
    IN fk_CheckedInLocation INT, IN fk_Location INT, IN ReasonToVisit VARCHAR(500), IN EstimatedArrival DATETIME,
    IN EstimatedDeparture DATETIME, IN IsParkingNeeded BOOLEAN, IN CapturedImage VARCHAR(100), IN ScannedImage VARCHAR(100))
BEGIN
  INSERT INTO OLRVisit (fk_Person, fk_Group, fk_User, fk_Department, VisitingPhone, fk_CheckedInLocation, fk_Location, ReasonToVisit,
      EstimatedArrival, EstimatedDeparture, IsParkingNeeded, CapturedImage, ScannedImage, VisitDate)
  VALUES (fk_Person, NULLIF(fk_Group, 0), fk_User, NULLIF(fk_Department, -1), VisitingPhone, NULLIF(fk_CheckedInLocation, -1),
      NULLIF(fk_Location, -1), ReasonToVisit, EstimatedArrival, EstimatedDeparture, IFNULL(IsParkingNeeded, 0),
      NULLIF(CapturedImage, ''), NULLIF(ScannedImage, ''), NOW(3));
  SELECT CAST(LAST_INSERT_ID() AS INT) AS pk_OLRVisit;
END //

-- Saves the visit's details again (Save of the personal info).
DROP PROCEDURE IF EXISTS OLRVisitUpdate //
CREATE PROCEDURE OLRVisitUpdate(IN pk_OLRVisit INT, IN fk_Department INT, IN VisitingPhone VARCHAR(30), IN fk_CheckedInLocation INT,
    IN fk_Location INT, IN ReasonToVisit VARCHAR(500), IN EstimatedArrival DATETIME, IN EstimatedDeparture DATETIME,
    IN IsParkingNeeded BOOLEAN, IN CapturedImage VARCHAR(100), IN ScannedImage VARCHAR(100))
BEGIN
  UPDATE OLRVisit v SET v.fk_Department = NULLIF(fk_Department, -1), v.VisitingPhone = VisitingPhone,
         v.fk_CheckedInLocation = NULLIF(fk_CheckedInLocation, -1), v.fk_Location = NULLIF(fk_Location, -1), v.ReasonToVisit = ReasonToVisit,
         v.EstimatedArrival = EstimatedArrival, v.EstimatedDeparture = EstimatedDeparture, v.IsParkingNeeded = IFNULL(IsParkingNeeded, 0),
         v.CapturedImage = NULLIF(CapturedImage, ''), v.ScannedImage = NULLIF(ScannedImage, '')
   WHERE v.pk_OLRVisit = pk_OLRVisit;
END //

-- Undo check-in: the visit and its vehicles go.
DROP PROCEDURE IF EXISTS OLRVisitDelete //
CREATE PROCEDURE OLRVisitDelete(IN pk_OLRVisit INT)
BEGIN
  DELETE FROM OLRVisitVehicle WHERE fk_OLRVisit = pk_OLRVisit;
  DELETE FROM OLRVisit WHERE OLRVisit.pk_OLRVisit = pk_OLRVisit;
END //

-- Check-out records the time (NULL CheckOutTime: now); undo check-out clears it.
DROP PROCEDURE IF EXISTS OLRVisitCheckOut //
CREATE PROCEDURE OLRVisitCheckOut(IN pk_OLRVisit INT, IN CheckOutTime DATETIME)
BEGIN
  UPDATE OLRVisit v SET v.CheckOutTime = IFNULL(CheckOutTime, NOW(3)) WHERE v.pk_OLRVisit = pk_OLRVisit;
  SELECT v.CheckOutTime FROM OLRVisit v WHERE v.pk_OLRVisit = pk_OLRVisit;
END //

DROP PROCEDURE IF EXISTS OLRVisitUndoCheckOut //
CREATE PROCEDURE OLRVisitUndoCheckOut(IN pk_OLRVisit INT)
BEGIN
  UPDATE OLRVisit v SET v.CheckOutTime = NULL WHERE v.pk_OLRVisit = pk_OLRVisit;
END //

DROP PROCEDURE IF EXISTS OLRVisitVehicleInsert //
CREATE PROCEDURE OLRVisitVehicleInsert(IN fk_OLRVisit INT, IN Plate VARCHAR(20), IN State VARCHAR(20), IN VehicleYear VARCHAR(4),
    IN Model VARCHAR(50), IN fk_VehicleMake INT, IN fk_VehicleColor INT)
BEGIN
  INSERT INTO OLRVisitVehicle (fk_OLRVisit, Plate, State, VehicleYear, Model, fk_VehicleMake, fk_VehicleColor)
  VALUES (fk_OLRVisit, Plate, State, VehicleYear, Model, NULLIF(fk_VehicleMake, -1), NULLIF(fk_VehicleColor, -1));
END //

-- The visits made with a plate, newest first (Vehicle History).
DROP PROCEDURE IF EXISTS OLRVisitVehicleHistory //
CREATE PROCEDURE OLRVisitVehicleHistory(IN Plate VARCHAR(20))
BEGIN
  SELECT CONCAT_WS(' ', p.FirstName, p.LastName) AS PersonName, v.VisitDate, v.CheckOutTime
    FROM OLRVisitVehicle x JOIN OLRVisit v ON v.pk_OLRVisit = x.fk_OLRVisit JOIN Person p ON p.pk_Person = v.fk_Person
   WHERE x.Plate = Plate ORDER BY v.VisitDate DESC;
END //

DELIMITER ;
