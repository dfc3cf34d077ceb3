-- 003_JalveZo: people and vehicles (MasterNameEdit, EntitySearchMain, EntitySingle, the master name and
-- vehicle searches and prints, warrants, probable cause, personal property). A master name is an Entity row
-- (db/002-dispatch.sql's table) without a report; a report's contact is one with fk_Report. This file adds the
-- person columns Entity lacks, the entity's lists (phones, addresses, other names, associates, features,
-- other ids, cautions), their lookups and procedures. Re-runnable: tables IF NOT EXISTS, procedures dropped first.

ALTER TABLE Entity MODIFY fk_Report CHAR(36) NULL;
ALTER TABLE Entity
  ADD COLUMN IF NOT EXISTS AgencyFirstName VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS AgencyMiddleName VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS AgencyLastName VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS BusinessStreetNumber VARCHAR(20) NULL,
  ADD COLUMN IF NOT EXISTS Businessfk_Direction INT NULL,
  ADD COLUMN IF NOT EXISTS BusinessStreet VARCHAR(100) NULL,
  ADD COLUMN IF NOT EXISTS Businessfk_StreetType INT NULL,
  ADD COLUMN IF NOT EXISTS BusinessApartment VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS BusinessCity VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS BusinessState VARCHAR(20) NULL,
  ADD COLUMN IF NOT EXISTS BusinessZIP VARCHAR(20) NULL,
  ADD COLUMN IF NOT EXISTS fk_Gender INT NULL,
  ADD COLUMN IF NOT EXISTS fk_Race INT NULL,
  ADD COLUMN IF NOT EXISTS fk_HairColor INT NULL,
  ADD COLUMN IF NOT EXISTS fk_EyeColor INT NULL,
  ADD COLUMN IF NOT EXISTS Height INT NULL,
  ADD COLUMN IF NOT EXISTS Weight DECIMAL(10,2) NULL,
  ADD COLUMN IF NOT EXISTS DriversLicenseNumber VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS DriversLicenseState VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS Title VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS BadgeNumber VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS fk_Agency INT NULL,
  ADD COLUMN IF NOT EXISTS ProxyID CHAR(36) NULL,
  ADD COLUMN IF NOT EXISTS fk_OffenderForce INT NULL,
  ADD COLUMN IF NOT EXISTS IsInjured BOOLEAN NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS IsArrested BOOLEAN NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS IsForceUsed BOOLEAN NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS IsTrespasser BOOLEAN NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS IsRestrained BOOLEAN NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS SSNumber VARCHAR(40) NULL,
  ADD COLUMN IF NOT EXISTS ForceComments VARCHAR(500) NULL,
  ADD COLUMN IF NOT EXISTS Notes VARCHAR(2000) NULL,
  ADD COLUMN IF NOT EXISTS BusinessNumber VARCHAR(50) NULL,
  ADD COLUMN IF NOT EXISTS Email VARCHAR(150) NULL,
  ADD COLUMN IF NOT EXISTS IsDeleted BOOLEAN NOT NULL DEFAULT 0;

-- The drop-downs of the person pages (ZENMERELDropDown TableName -> DropDownListGet: pk_<Name>, <Name>).
CREATE TABLE IF NOT EXISTS Gender (pk_Gender INT AUTO_INCREMENT PRIMARY KEY, Gender VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS Race (pk_Race INT AUTO_INCREMENT PRIMARY KEY, Race VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS Haircolor (pk_Haircolor INT AUTO_INCREMENT PRIMARY KEY, Haircolor VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS EyeColor (pk_EyeColor INT AUTO_INCREMENT PRIMARY KEY, EyeColor VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS PhoneType (pk_PhoneType INT AUTO_INCREMENT PRIMARY KEY, PhoneType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS AddressType (pk_AddressType INT AUTO_INCREMENT PRIMARY KEY, AddressType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS StreetDirection (pk_StreetDirection INT AUTO_INCREMENT PRIMARY KEY, StreetDirection VARCHAR(20) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS StreetType (pk_StreetType INT AUTO_INCREMENT PRIMARY KEY, StreetType VARCHAR(20) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS DistinguishingFeature (pk_DistinguishingFeature INT AUTO_INCREMENT PRIMARY KEY, DistinguishingFeature VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS AssociateType (pk_AssociateType INT AUTO_INCREMENT PRIMARY KEY, AssociateType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS CautionType (pk_CautionType INT AUTO_INCREMENT PRIMARY KEY, CautionType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS AliasType (pk_AliasType INT AUTO_INCREMENT PRIMARY KEY, AliasType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS OtherIDSType (pk_OtherIDSType INT AUTO_INCREMENT PRIMARY KEY, OtherIDSType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO Gender (pk_Gender, Gender) VALUES (1, 'Male'), (2, 'Female'), (3, 'Unknown');
INSERT IGNORE INTO Race (pk_Race, Race) VALUES (1, 'White'), (2, 'Black'), (3, 'Asian'), (4, 'Hispanic'), (5, 'Other');
INSERT IGNORE INTO Haircolor (pk_Haircolor, Haircolor) VALUES (1, 'Black'), (2, 'Brown'), (3, 'Blond'), (4, 'Red'), (5, 'Gray');
INSERT IGNORE INTO EyeColor (pk_EyeColor, EyeColor) VALUES (1, 'Brown'), (2, 'Blue'), (3, 'Green'), (4, 'Hazel');
INSERT IGNORE INTO PhoneType (pk_PhoneType, PhoneType) VALUES (1, 'Home'), (2, 'Work'), (3, 'Cell');
INSERT IGNORE INTO AddressType (pk_AddressType, AddressType) VALUES (1, 'Home'), (2, 'Work'), (3, 'Mailing');
INSERT IGNORE INTO StreetDirection (pk_StreetDirection, StreetDirection) VALUES (1, 'N'), (2, 'S'), (3, 'E'), (4, 'W');
INSERT IGNORE INTO StreetType (pk_StreetType, StreetType) VALUES (1, 'St'), (2, 'Ave'), (3, 'Rd'), (4, 'Blvd');
INSERT IGNORE INTO DistinguishingFeature (pk_DistinguishingFeature, DistinguishingFeature) VALUES (1, 'Scar'), (2, 'Tattoo'), (3, 'Birthmark');
INSERT IGNORE INTO AssociateType (pk_AssociateType, AssociateType) VALUES (1, 'Relative'), (2, 'Friend'), (3, 'Accomplice');
INSERT IGNORE INTO CautionType (pk_CautionType, CautionType) VALUES (1, 'Armed'), (2, 'Violent'), (3, 'Medical');
INSERT IGNORE INTO AliasType (pk_AliasType, AliasType) VALUES (1, 'Alias'), (2, 'Nickname'), (3, 'Maiden name');
INSERT IGNORE INTO OtherIDSType (pk_OtherIDSType, OtherIDSType) VALUES (1, 'Student ID'), (2, 'Passport'), (3, 'Employee ID');
-- The dispatch call export (ExportCSV) joins a person's gender, hair, race and eye colour under these names.
CREATE OR REPLACE VIEW _Gender AS SELECT pk_Gender, Gender FROM Gender;
CREATE OR REPLACE VIEW _HairColor AS SELECT pk_Haircolor AS pk_HairColor, Haircolor AS HairColor FROM Haircolor;
CREATE OR REPLACE VIEW _Race AS SELECT pk_Race, Race FROM Race;
CREATE OR REPLACE VIEW _EyeColor AS SELECT pk_EyeColor, EyeColor FROM EyeColor;

-- The vehicle drop-downs (VehicleSearchMain2) and a contact's type (EntitySingle).
CREATE TABLE IF NOT EXISTS PlateType (pk_PlateType INT AUTO_INCREMENT PRIMARY KEY, PlateType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS VehicleMake (pk_VehicleMake INT AUTO_INCREMENT PRIMARY KEY, VehicleMake VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS VehicleColor (pk_VehicleColor INT AUTO_INCREMENT PRIMARY KEY, VehicleColor VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS VehicleStyle (pk_VehicleStyle INT AUTO_INCREMENT PRIMARY KEY, VehicleStyle VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS ContactType (pk_ContactType INT AUTO_INCREMENT PRIMARY KEY, ContactType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO PlateType (pk_PlateType, PlateType) VALUES (1, 'Passenger'), (2, 'Commercial'), (3, 'Motorcycle');
INSERT IGNORE INTO VehicleMake (pk_VehicleMake, VehicleMake) VALUES (1, 'Ford'), (2, 'Toyota'), (3, 'Honda'), (4, 'Chevrolet');
INSERT IGNORE INTO VehicleColor (pk_VehicleColor, VehicleColor) VALUES (1, 'Black'), (2, 'White'), (3, 'Red'), (4, 'Blue'), (5, 'Silver');
INSERT IGNORE INTO VehicleStyle (pk_VehicleStyle, VehicleStyle) VALUES (1, 'Sedan'), (2, 'SUV'), (3, 'Pickup'), (4, 'Van');
INSERT IGNORE INTO ContactType (pk_ContactType, ContactType) VALUES (1, 'Victim'), (2, 'Witness'), (3, 'Suspect'), (4, 'Complainant'), (5, 'Trespasser');

-- A contact's trespass details (EntitySingle's trespass tab, ReportSync; the trespass letters read them).
CREATE TABLE IF NOT EXISTS EntityTrespass (
  fk_Entity INT PRIMARY KEY, fk_Report CHAR(36) NULL, ExpirationDate DATETIME NULL, BarredFrom VARCHAR(500) NULL,
  PoliceRefNum VARCHAR(50) NULL, PoliceOfficer VARCHAR(100) NULL, Reason INT NULL, Conditions VARCHAR(2000) NULL);

-- An entity's lists. EntityAddress rows are the person's addresses (the business address of a business too).
CREATE TABLE IF NOT EXISTS EntityPhone (
  pk_EntityPhone INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, fk_PhoneType INT NULL,
  PhoneNumber VARCHAR(20) NULL, Extension VARCHAR(10) NULL, KEY ix_EntityPhone_Entity (fk_Entity));
CREATE TABLE IF NOT EXISTS EntityAddress (
  pk_EntityAddress INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, StreetNumber VARCHAR(50) NULL,
  StreetName VARCHAR(200) NULL, fk_StreetType INT NULL, fk_Direction INT NULL, Apartment VARCHAR(50) NULL,
  City VARCHAR(50) NULL, State VARCHAR(10) NULL, Zip VARCHAR(20) NULL, fk_AddressType INT NULL,
  Caution VARCHAR(200) NULL, PrintOnReport BOOLEAN NOT NULL DEFAULT 0, KEY ix_EntityAddress_Entity (fk_Entity));
CREATE TABLE IF NOT EXISTS EntityOtherNames (
  pk_EntityOtherNames INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, fk_OtherNameType INT NULL,
  Name VARCHAR(50) NULL, KEY ix_EntityOtherNames_Entity (fk_Entity));
CREATE TABLE IF NOT EXISTS EntityKnownAssociate (
  pk_EntityKnownAssociate INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, fk_KnownAssociateType INT NULL,
  Associate VARCHAR(200) NULL, KEY ix_EntityKnownAssociate_Entity (fk_Entity));
CREATE TABLE IF NOT EXISTS EntityDistinguishingFeatures (
  pk_EntityDistinguishingFeatures INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, fk_DistinguishingFeature INT NULL,
  Description VARCHAR(200) NULL, KEY ix_EntityDistinguishingFeatures_Entity (fk_Entity));
CREATE TABLE IF NOT EXISTS EntityOtherID (
  pk_EntityOtherID INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, fk_IDNumberType INT NULL,
  Number VARCHAR(50) NULL, KEY ix_EntityOtherID_Entity (fk_Entity));
CREATE TABLE IF NOT EXISTS EntityUseCaution (
  pk_EntityUseCaution INT AUTO_INCREMENT PRIMARY KEY, fk_Entity INT NOT NULL, fk_CautionType INT NULL,
  Note VARCHAR(200) NULL, KEY ix_EntityUseCaution_Entity (fk_Entity));

DELIMITER //

-- Saves a contact (fk_Report set) or a master name (fk_Report NULL); returns the new pk_Entity.
-- DateOfBirth comes as text in M/d/yyyy form, with or without a time (M/d/yyyy h:mm:ss AM).
DROP PROCEDURE IF EXISTS EntityInsert //
CREATE PROCEDURE EntityInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_ContactType INT, IN fk_EntityType INT,
    IN FirstName VARCHAR(50), IN MiddleName VARCHAR(50), IN LastName VARCHAR(50), IN DateOfBirth VARCHAR(50),
    IN AgencyFirstName VARCHAR(50), IN AgencyMiddleName VARCHAR(50), IN AgencyLastName VARCHAR(50),
    IN StreetNumber VARCHAR(20), IN fk_Direction INT, IN Street VARCHAR(200), IN fk_StreetType INT, IN Apartment VARCHAR(50),
    IN City VARCHAR(50), IN State VARCHAR(5), IN ZIP VARCHAR(20),
    IN BusinessStreetNumber VARCHAR(20), IN Businessfk_Direction INT, IN BusinessStreet VARCHAR(50), IN Businessfk_StreetType INT,
    IN BusinessApartment VARCHAR(50), IN BusinessCity VARCHAR(50), IN BusinessState VARCHAR(5), IN BusinessZIP VARCHAR(20),
    IN fk_Gender INT, IN fk_Race INT, IN fk_HairColor INT, IN fk_EyeColor INT, IN Height INT, IN Weight DECIMAL(10,2),
    IN DriversLicenseNumber VARCHAR(50), IN DriversLicenseState VARCHAR(50), IN Business VARCHAR(50), IN Title VARCHAR(50),
    IN BadgeNumber VARCHAR(50), IN fk_Agency INT, IN ProxyID CHAR(36), IN fk_OffenderForce INT, IN IsInjured BOOLEAN,
    IN IsArrested BOOLEAN, IN IsForceUsed BOOLEAN, IN IsTrespasser BOOLEAN, IN IsRestrained BOOLEAN, IN SSNumber VARCHAR(40),
    IN ForceComments VARCHAR(500), IN Notes VARCHAR(2000), IN RecordDate DATETIME, IN BusinessNumber VARCHAR(50),
    IN EncryptionKey VARCHAR(50), IN Email VARCHAR(150))
BEGIN
  INSERT INTO Entity (fk_Report, fk_EntityType, fk_ContactType, FirstName, MiddleName, LastName, BusinessName, DateOfBirth,
      StreetNumber, fk_Direction, Street, fk_StreetType, Apartment, City, State, Zip, RecordDate,
      AgencyFirstName, AgencyMiddleName, AgencyLastName, BusinessStreetNumber, Businessfk_Direction, BusinessStreet,
      Businessfk_StreetType, BusinessApartment, BusinessCity, BusinessState, BusinessZIP, fk_Gender, fk_Race, fk_HairColor,
      fk_EyeColor, Height, Weight, DriversLicenseNumber, DriversLicenseState, Title, BadgeNumber, fk_Agency, ProxyID,
      fk_OffenderForce, IsInjured, IsArrested, IsForceUsed, IsTrespasser, IsRestrained, SSNumber, ForceComments, Notes,
      BusinessNumber, Email)
    VALUES (fk_Report, IFNULL(fk_EntityType, 100), fk_ContactType, FirstName, MiddleName, LastName, NULLIF(Business, ''),
      STR_TO_DATE(NULLIF(DateOfBirth, ''), IF(DateOfBirth LIKE '% %M', '%c/%e/%Y %r', '%c/%e/%Y')),
      StreetNumber, fk_Direction, Street, fk_StreetType, Apartment, City, State, ZIP, IFNULL(RecordDate, NOW()),
      AgencyFirstName, AgencyMiddleName, AgencyLastName, BusinessStreetNumber, Businessfk_Direction, BusinessStreet,
      Businessfk_StreetType, BusinessApartment, BusinessCity, BusinessState, BusinessZIP, fk_Gender, fk_Race, fk_HairColor,
      fk_EyeColor, Height, Weight, DriversLicenseNumber, DriversLicenseState, Title, BadgeNumber, fk_Agency, ProxyID,
      fk_OffenderForce, IFNULL(IsInjured, 0), IFNULL(IsArrested, 0), IFNULL(IsForceUsed, 0), IFNULL(IsTrespasser, 0),
      IFNULL(IsRestrained, 0), SSNumber, ForceComments, Notes, BusinessNumber, Email);
  SELECT LAST_INSERT_ID() AS pk_Entity;
END //

-- Updates a contact or master name (the parameters of EntityInsert, by pk_entity; DateOfBirth as EntityInsert takes it).
DROP PROCEDURE IF EXISTS EntityUpdate //
CREATE PROCEDURE EntityUpdate(IN fk_User INT, IN pk_entity INT, IN fk_ContactType INT, IN pk_EntityType INT,
    IN FirstName VARCHAR(50), IN MiddleName VARCHAR(50), IN LastName VARCHAR(50), IN DateOfBirth VARCHAR(50),
    IN StreetNumber VARCHAR(20), IN fk_Direction INT, IN Street VARCHAR(50), IN fk_StreetType INT, IN Apartment VARCHAR(50),
    IN City VARCHAR(50), IN State VARCHAR(5), IN ZIP VARCHAR(20),
    IN BusinessStreetNumber VARCHAR(20), IN Businessfk_Direction INT, IN BusinessStreet VARCHAR(50), IN Businessfk_StreetType INT,
    IN BusinessApartment VARCHAR(50), IN BusinessCity VARCHAR(50), IN BusinessState VARCHAR(5), IN BusinessZIP VARCHAR(20),
    IN fk_Gender INT, IN fk_Race INT, IN fk_HairColor INT, IN fk_EyeColor INT, IN Height INT, IN Weight DECIMAL(10,2),
    IN DriversLicenseNumber VARCHAR(50), IN DriversLicenseState VARCHAR(50), IN Business VARCHAR(50), IN Title VARCHAR(50),
    IN AgencyFirstName VARCHAR(50), IN AgencyMiddleName VARCHAR(50), IN AgencyLastName VARCHAR(50), IN BadgeNumber VARCHAR(50),
    IN fk_Agency INT, IN fk_OffenderForce INT, IN timeArrived DATETIME, IN TimeDeparted DATETIME, IN ArrivalNote VARCHAR(500),
    IN IsInjured BOOLEAN, IN IsArrested BOOLEAN, IN IsForceUsed BOOLEAN, IN IsTrespasser BOOLEAN, IN IsRestrained BOOLEAN,
    IN SSNumber VARCHAR(40), IN ForceComments VARCHAR(500), IN EncryptionKey VARCHAR(50), IN Notes VARCHAR(2000),
    IN BusinessNumber VARCHAR(50), IN Email VARCHAR(150))
BEGIN
  UPDATE Entity e SET e.fk_ContactType = fk_ContactType, e.fk_EntityType = IFNULL(pk_EntityType, e.fk_EntityType),
      e.FirstName = FirstName, e.MiddleName = MiddleName, e.LastName = LastName,
      e.DateOfBirth = STR_TO_DATE(NULLIF(DateOfBirth, ''), IF(DateOfBirth LIKE '% %M', '%c/%e/%Y %r', '%c/%e/%Y')), e.BusinessName = NULLIF(Business, ''),
      e.StreetNumber = StreetNumber, e.fk_Direction = fk_Direction, e.Street = Street, e.fk_StreetType = fk_StreetType,
      e.Apartment = Apartment, e.City = City, e.State = State, e.Zip = ZIP,
      e.BusinessStreetNumber = BusinessStreetNumber, e.Businessfk_Direction = Businessfk_Direction, e.BusinessStreet = BusinessStreet,
      e.Businessfk_StreetType = Businessfk_StreetType, e.BusinessApartment = BusinessApartment, e.BusinessCity = BusinessCity,
      e.BusinessState = BusinessState, e.BusinessZIP = BusinessZIP, e.fk_Gender = fk_Gender, e.fk_Race = fk_Race,
      e.fk_HairColor = fk_HairColor, e.fk_EyeColor = fk_EyeColor, e.Height = Height, e.Weight = Weight,
      e.DriversLicenseNumber = DriversLicenseNumber, e.DriversLicenseState = DriversLicenseState, e.Title = Title,
      e.AgencyFirstName = AgencyFirstName, e.AgencyMiddleName = AgencyMiddleName, e.AgencyLastName = AgencyLastName,
      e.BadgeNumber = BadgeNumber, e.fk_Agency = fk_Agency, e.fk_OffenderForce = fk_OffenderForce,
      e.IsInjured = IFNULL(IsInjured, e.IsInjured), e.IsArrested = IFNULL(IsArrested, e.IsArrested),
      e.IsForceUsed = IFNULL(IsForceUsed, e.IsForceUsed), e.IsTrespasser = IFNULL(IsTrespasser, e.IsTrespasser),
      e.IsRestrained = IFNULL(IsRestrained, e.IsRestrained), e.SSNumber = SSNumber, e.ForceComments = ForceComments,
      e.Notes = IFNULL(Notes, e.Notes), e.BusinessNumber = IFNULL(BusinessNumber, e.BusinessNumber), e.Email = IFNULL(Email, e.Email)
   WHERE e.pk_Entity = pk_entity;
END //

-- One entity's row (MasterNameEdit), with its age in years.
DROP PROCEDURE IF EXISTS EntityGet //
CREATE PROCEDURE EntityGet(IN fk_User INT, IN pk_Entity INT)
BEGIN
  SELECT e.*, TIMESTAMPDIFF(YEAR, e.DateOfBirth, CURDATE()) AS Age FROM Entity e WHERE e.pk_Entity = pk_Entity;
END //

DROP PROCEDURE IF EXISTS EntityDelete //
CREATE PROCEDURE EntityDelete(IN fk_User INT, IN pk_Entity INT)
BEGIN
  DELETE FROM EntityPhone WHERE fk_Entity = pk_Entity;
  DELETE FROM EntityAddress WHERE fk_Entity = pk_Entity;
  DELETE FROM EntityOtherNames WHERE fk_Entity = pk_Entity;
  DELETE FROM EntityKnownAssociate WHERE fk_Entity = pk_Entity;
  DELETE FROM EntityDistinguishingFeatures WHERE fk_Entity = pk_Entity;
  DELETE FROM EntityOtherID WHERE fk_Entity = pk_Entity;
  DELETE FROM EntityUseCaution WHERE fk_Entity = pk_Entity;
  DELETE FROM Entity WHERE Entity.pk_Entity = pk_Entity;
END //

-- EntitySearchMain: the people whose names start with the given parts (and born on the given day).
DROP PROCEDURE IF EXISTS MasterNameSearch //
CREATE PROCEDURE MasterNameSearch(IN fk_User INT, IN FirstName VARCHAR(50), IN MiddleName VARCHAR(50), IN LastName VARCHAR(50),
    IN DateOfBirth DATETIME)
BEGIN
  SELECT e.pk_Entity, e.LastName, e.FirstName, e.MiddleName, e.DateOfBirth,
         COALESCE(NULLIF(TRIM(CONCAT_WS(' ', NULLIF(e.StreetNumber, ''), NULLIF(e.Street, ''), NULLIF(e.City, ''))), ''),
                  (SELECT TRIM(CONCAT_WS(' ', NULLIF(a.StreetNumber, ''), NULLIF(a.StreetName, ''), NULLIF(a.City, '')))
                     FROM EntityAddress a WHERE a.fk_Entity = e.pk_Entity ORDER BY a.pk_EntityAddress LIMIT 1)) AS Address, e.fk_Report
    FROM Entity e
   WHERE IFNULL(e.fk_EntityType, 100) = 100 AND e.IsDeleted = 0
     AND (IFNULL(FirstName, '') = '' OR e.FirstName LIKE CONCAT(FirstName, '%'))
     AND (IFNULL(MiddleName, '') = '' OR e.MiddleName LIKE CONCAT(MiddleName, '%'))
     AND (IFNULL(LastName, '') = '' OR e.LastName LIKE CONCAT(LastName, '%'))
     AND (DateOfBirth IS NULL OR DATE(e.DateOfBirth) = DATE(DateOfBirth))
   ORDER BY e.LastName, e.FirstName, e.pk_Entity;
END //

-- Phones
DROP PROCEDURE IF EXISTS EntityPhoneList //
CREATE PROCEDURE EntityPhoneList(IN fk_User INT, IN fk_Entity INT)
BEGIN
  SELECT p.pk_EntityPhone, p.PhoneNumber, p.Extension, IFNULL(t.PhoneType, '') AS PhoneType, p.fk_PhoneType
    FROM EntityPhone p LEFT JOIN PhoneType t ON t.pk_PhoneType = p.fk_PhoneType
   WHERE p.fk_Entity = fk_Entity ORDER BY p.pk_EntityPhone;
END //

DROP PROCEDURE IF EXISTS EntityPhoneInsert //
CREATE PROCEDURE EntityPhoneInsert(IN fk_User INT, IN fk_Entity INT, IN fk_PhoneType INT, IN PhoneNumber VARCHAR(20), IN Extension VARCHAR(10))
BEGIN
  INSERT INTO EntityPhone (fk_Entity, fk_PhoneType, PhoneNumber, Extension) VALUES (fk_Entity, fk_PhoneType, PhoneNumber, Extension);
  SELECT LAST_INSERT_ID() AS pk_EntityPhone;
END //

DROP PROCEDURE IF EXISTS EntityPhoneDelete //
CREATE PROCEDURE EntityPhoneDelete(IN fk_User INT, IN pk_EntityPhone INT)
BEGIN
  DELETE FROM EntityPhone WHERE EntityPhone.pk_EntityPhone = pk_EntityPhone;
END //

-- Addresses. GetEntityAddress gives the address's own id in the column fk_Entity (its callers read it there and
-- hand it to EntityAddressDelete's @pk_EntityAddress). InsertEntityAddress returns -1 for an address the entity has.
DROP PROCEDURE IF EXISTS GetEntityAddress //
CREATE PROCEDURE GetEntityAddress(IN fk_Entity INT)
BEGIN
  SELECT a.pk_EntityAddress AS fk_Entity, a.pk_EntityAddress, a.StreetNumber, a.StreetName, a.fk_StreetType,
         st.StreetType, a.fk_Direction, d.StreetDirection AS Direction, a.Apartment, a.City, a.State, a.Zip,
         a.fk_AddressType, at.AddressType, a.Caution, a.PrintOnReport,
         TRIM(CONCAT_WS(' ', NULLIF(a.StreetNumber, ''), d.StreetDirection, NULLIF(a.StreetName, ''), st.StreetType,
              NULLIF(a.Apartment, ''), NULLIF(a.City, ''), NULLIF(a.State, ''), NULLIF(a.Zip, ''))) AS Address
    FROM EntityAddress a
    LEFT JOIN StreetType st ON st.pk_StreetType = a.fk_StreetType
    LEFT JOIN StreetDirection d ON d.pk_StreetDirection = a.fk_Direction
    LEFT JOIN AddressType at ON at.pk_AddressType = a.fk_AddressType
   WHERE a.fk_Entity = fk_Entity ORDER BY a.pk_EntityAddress;
END //

DROP PROCEDURE IF EXISTS InsertEntityAddress //
CREATE PROCEDURE InsertEntityAddress(IN fk_Entity INT, IN fk_User INT, IN StreetNumber VARCHAR(50), IN StreetName VARCHAR(200),
    IN StreetType INT, IN Direction INT, IN Apartment VARCHAR(50), IN City VARCHAR(50), IN State VARCHAR(10), IN Zip VARCHAR(20),
    IN fk_AddressType INT, IN Caution VARCHAR(200), IN PrintOnReport BOOLEAN)
BEGIN
  IF EXISTS (SELECT 1 FROM EntityAddress a WHERE a.fk_Entity = fk_Entity
       AND IFNULL(a.StreetNumber, '') = IFNULL(StreetNumber, '') AND IFNULL(a.StreetName, '') = IFNULL(StreetName, '')
       AND IFNULL(a.fk_StreetType, -1) = IFNULL(StreetType, -1) AND IFNULL(a.fk_Direction, -1) = IFNULL(Direction, -1)
       AND IFNULL(a.Apartment, '') = IFNULL(Apartment, '') AND IFNULL(a.City, '') = IFNULL(City, '')
       AND IFNULL(a.State, '') = IFNULL(State, '') AND IFNULL(a.Zip, '') = IFNULL(Zip, '')
       AND IFNULL(a.fk_AddressType, -1) = IFNULL(fk_AddressType, -1)) THEN
    SELECT -1 AS pk_EntityAddress;
  ELSE
    INSERT INTO EntityAddress (fk_Entity, StreetNumber, StreetName, fk_StreetType, fk_Direction, Apartment, City, State, Zip,
        fk_AddressType, Caution, PrintOnReport)
      VALUES (fk_Entity, StreetNumber, StreetName, StreetType, Direction, Apartment, City, State, Zip, fk_AddressType, Caution,
        IFNULL(PrintOnReport, 0));
    SELECT LAST_INSERT_ID() AS pk_EntityAddress;
  END IF;
END //

DROP PROCEDURE IF EXISTS EntityAddressDelete //
CREATE PROCEDURE EntityAddressDelete(IN fk_User INT, IN pk_EntityAddress INT)
BEGIN
  DELETE FROM EntityAddress WHERE EntityAddress.pk_EntityAddress = pk_EntityAddress;
END //

-- Other names (aliases), known associates, distinguishing features, other ids, cautions. isMaster is taken by
-- the lists as their callers send it; an entity's rows are the same either way.
DROP PROCEDURE IF EXISTS EntityOtherNamesList //
CREATE PROCEDURE EntityOtherNamesList(IN fk_User INT, IN fk_Entity INT, IN isMaster BOOLEAN)
BEGIN
  SELECT o.pk_EntityOtherNames, o.Name, IFNULL(t.AliasType, '') AS OtherNameType, o.fk_OtherNameType
    FROM EntityOtherNames o LEFT JOIN AliasType t ON t.pk_AliasType = o.fk_OtherNameType
   WHERE o.fk_Entity = fk_Entity ORDER BY o.pk_EntityOtherNames;
END //

DROP PROCEDURE IF EXISTS EntityOtherNamesInsert //
CREATE PROCEDURE EntityOtherNamesInsert(IN fk_user INT, IN fk_Entity INT, IN fk_OtherNameType INT, IN Name VARCHAR(50))
BEGIN
  INSERT INTO EntityOtherNames (fk_Entity, fk_OtherNameType, Name) VALUES (fk_Entity, fk_OtherNameType, Name);
  SELECT LAST_INSERT_ID() AS pk_EntityOtherNames;
END //

DROP PROCEDURE IF EXISTS EntityOtherNamesDelete //
CREATE PROCEDURE EntityOtherNamesDelete(IN fk_User INT, IN pk_EntityOtherNames INT)
BEGIN
  DELETE FROM EntityOtherNames WHERE EntityOtherNames.pk_EntityOtherNames = pk_EntityOtherNames;
END //

DROP PROCEDURE IF EXISTS EntityKnownAssociateList //
CREATE PROCEDURE EntityKnownAssociateList(IN fk_User INT, IN fk_Entity INT, IN isMaster BOOLEAN)
BEGIN
  SELECT k.pk_EntityKnownAssociate, k.Associate, IFNULL(t.AssociateType, '') AS KnownAssociateType, k.fk_KnownAssociateType
    FROM EntityKnownAssociate k LEFT JOIN AssociateType t ON t.pk_AssociateType = k.fk_KnownAssociateType
   WHERE k.fk_Entity = fk_Entity ORDER BY k.pk_EntityKnownAssociate;
END //

DROP PROCEDURE IF EXISTS EntityKnownAssociateInsert //
CREATE PROCEDURE EntityKnownAssociateInsert(IN fk_User INT, IN fk_Entity INT, IN fk_KnownAssociateType INT, IN Associate VARCHAR(200))
BEGIN
  INSERT INTO EntityKnownAssociate (fk_Entity, fk_KnownAssociateType, Associate) VALUES (fk_Entity, fk_KnownAssociateType, Associate);
  SELECT LAST_INSERT_ID() AS pk_EntityKnownAssociate;
END //

DROP PROCEDURE IF EXISTS EntityKnownAssociateDelete //
CREATE PROCEDURE EntityKnownAssociateDelete(IN fk_User INT, IN pk_EntityKnownAssociate INT)
BEGIN
  DELETE FROM EntityKnownAssociate WHERE EntityKnownAssociate.pk_EntityKnownAssociate = pk_EntityKnownAssociate;
END //

DROP PROCEDURE IF EXISTS EntityDistinguishingFeaturesList //
CREATE PROCEDURE EntityDistinguishingFeaturesList(IN fk_User INT, IN fk_Entity INT, IN isMaster BOOLEAN)
BEGIN
  SELECT f.pk_EntityDistinguishingFeatures, f.Description, IFNULL(t.DistinguishingFeature, '') AS DistinguishingFeature,
         f.fk_DistinguishingFeature
    FROM EntityDistinguishingFeatures f LEFT JOIN DistinguishingFeature t ON t.pk_DistinguishingFeature = f.fk_DistinguishingFeature
   WHERE f.fk_Entity = fk_Entity ORDER BY f.pk_EntityDistinguishingFeatures;
END //

DROP PROCEDURE IF EXISTS EntityDistinguishingFeaturesInsert //
CREATE PROCEDURE EntityDistinguishingFeaturesInsert(IN fk_User INT, IN fk_Entity INT, IN fk_DistinguishingFeature INT, IN Description VARCHAR(200))
BEGIN
  INSERT INTO EntityDistinguishingFeatures (fk_Entity, fk_DistinguishingFeature, Description)
    VALUES (fk_Entity, fk_DistinguishingFeature, Description);
  SELECT LAST_INSERT_ID() AS pk_EntityDistinguishingFeatures;
END //

DROP PROCEDURE IF EXISTS EntityDistinguishingFeaturesDelete //
CREATE PROCEDURE EntityDistinguishingFeaturesDelete(IN fk_User INT, IN pk_EntityDistinguishingFeatures INT)
BEGIN
  DELETE FROM EntityDistinguishingFeatures
   WHERE EntityDistinguishingFeatures.pk_EntityDistinguishingFeatures = pk_EntityDistinguishingFeatures;
END //

DROP PROCEDURE IF EXISTS EntityOtherIDList //
CREATE PROCEDURE EntityOtherIDList(IN fk_User INT, IN fk_Entity INT, IN isMaster BOOLEAN)
BEGIN
  SELECT o.pk_EntityOtherID, o.Number, IFNULL(t.OtherIDSType, '') AS IDNumberType, o.fk_IDNumberType
    FROM EntityOtherID o LEFT JOIN OtherIDSType t ON t.pk_OtherIDSType = o.fk_IDNumberType
   WHERE o.fk_Entity = fk_Entity ORDER BY o.pk_EntityOtherID;
END //

DROP PROCEDURE IF EXISTS EntityOtherIDInsert //
CREATE PROCEDURE EntityOtherIDInsert(IN fk_user INT, IN fk_Entity INT, IN fk_IDNumberType INT, IN Number VARCHAR(50))
BEGIN
  INSERT INTO EntityOtherID (fk_Entity, fk_IDNumberType, Number) VALUES (fk_Entity, fk_IDNumberType, Number);
  SELECT LAST_INSERT_ID() AS pk_EntityOtherID;
END //

DROP PROCEDURE IF EXISTS EntityOtherIDDelete //
CREATE PROCEDURE EntityOtherIDDelete(IN fk_User INT, IN pk_EntityOtherID INT)
BEGIN
  DELETE FROM EntityOtherID WHERE EntityOtherID.pk_EntityOtherID = pk_EntityOtherID;
END //

DROP PROCEDURE IF EXISTS EntityCautionList //
CREATE PROCEDURE EntityCautionList(IN fk_User INT, IN fk_Entity INT, IN isMaster BOOLEAN)
BEGIN
  SELECT c.pk_EntityUseCaution, c.Note, IFNULL(t.CautionType, '') AS CautionType, c.fk_CautionType
    FROM EntityUseCaution c LEFT JOIN CautionType t ON t.pk_CautionType = c.fk_CautionType
   WHERE c.fk_Entity = fk_Entity ORDER BY c.pk_EntityUseCaution;
END //

DROP PROCEDURE IF EXISTS EntityCautionInsert //
CREATE PROCEDURE EntityCautionInsert(IN fk_User INT, IN fk_Entity INT, IN fk_CautionType INT, IN Note VARCHAR(200))
BEGIN
  INSERT INTO EntityUseCaution (fk_Entity, fk_CautionType, Note) VALUES (fk_Entity, fk_CautionType, Note);
  SELECT LAST_INSERT_ID() AS pk_EntityUseCaution;
END //

DROP PROCEDURE IF EXISTS EntityCautionDelete //
CREATE PROCEDURE EntityCautionDelete(IN fk_User INT, IN pk_EntityUseCaution INT)
BEGIN
  DELETE FROM EntityUseCaution WHERE EntityUseCaution.pk_EntityUseCaution = pk_EntityUseCaution;
END //

-- VehicleSearch.aspx?platenumber=: the vehicles whose plate starts with the text; the key first.
DROP PROCEDURE IF EXISTS MasterVehicleQuickSearch //
CREATE PROCEDURE MasterVehicleQuickSearch(IN fk_User INT, IN SearchString VARCHAR(20))
BEGIN
  SELECT v.pk_Vehicle, v.Plate, pt.PlateType, vm.VehicleMake, v.Model, v.PlateState AS Platestate
    FROM Vehicle v
    LEFT JOIN PlateType pt ON pt.pk_PlateType = v.fk_PlateType
    LEFT JOIN VehicleMake vm ON vm.pk_VehicleMake = v.fk_VehicleMake
   WHERE SearchString IS NOT NULL AND v.Plate LIKE CONCAT(SearchString, '%')
   ORDER BY v.Plate, v.pk_Vehicle
   LIMIT 100;
END //

-- MasterNameEdit's contact history (dlParent): the reports that name this person (the same first and last name and
-- date of birth), newest first.
DROP PROCEDURE IF EXISTS EntityContactHistory //
CREATE PROCEDURE EntityContactHistory(IN fk_User INT, IN pk_Entity INT)
BEGIN
  SELECT rp.pk_Report, COALESCE(rp.RecordDate, rp.CreateDate) AS ReportDate, IFNULL(ct.ContactType, '') AS ContactType,
         rt.ReportType, REPLACE(rt.ReportType, ' ', '') AS ReportUrlName, rp.ReferenceNumber
    FROM Entity m JOIN Entity o ON o.LastName = m.LastName AND o.FirstName = m.FirstName AND o.DateOfBirth <=> m.DateOfBirth
         AND o.IsDeleted = 0
    JOIN Report rp ON rp.pk_Report = o.fk_Report
    LEFT JOIN ReportType rt ON rt.pk_ReportType = rp.fk_ReportType LEFT JOIN ContactType ct ON ct.pk_ContactType = o.fk_ContactType
   WHERE m.pk_Entity = pk_Entity AND rp.fk_ReportStatus <> 111
   ORDER BY ReportDate DESC;
END //


-- The rap sheet (EntityRapSheetDataDriver, read by position): one entity (pk_entity) and the other
-- rows of the same person (same first and last name and date of birth), in 15 result sets: main info,
-- involved reports, their incidents, addresses, features, other ids, aliases, phones, associates,
-- cautions, descriptions, digital media, vehicles, contact history (IncidentTypes: the contact's charges,
-- its ArrestReportViolation rows), address history.
DROP PROCEDURE IF EXISTS r_ContactSuperReport //
CREATE PROCEDURE r_ContactSuperReport(IN fk_User INT, IN pk_entity INT, IN IsMasterID INT, IN sessionID VARCHAR(36),
    IN firstname VARCHAR(50), IN Middlename VARCHAR(50), IN lastname VARCHAR(50), IN DateOfBirth VARCHAR(50))
BEGIN
  DROP TEMPORARY TABLE IF EXISTS rap_Entity;
  CREATE TEMPORARY TABLE rap_Entity (pk_Entity INT PRIMARY KEY);
  INSERT INTO rap_Entity SELECT o.pk_Entity FROM Entity e JOIN Entity o
      ON o.pk_Entity = e.pk_Entity OR (o.IsDeleted = 0 AND o.LastName = e.LastName AND o.FirstName = e.FirstName
         AND o.DateOfBirth <=> e.DateOfBirth)
   WHERE e.pk_Entity = IFNULL(pk_entity, IsMasterID);

  SELECT e.FirstName, e.MiddleName, e.LastName,
         TRIM(CONCAT_WS(' ', NULLIF(e.StreetNumber, ''), NULLIF(e.Street, ''), NULLIF(e.Apartment, ''))) AS StreetAddress,
         e.City, e.State, e.Zip, DATE_FORMAT(e.DateOfBirth, '%m/%d/%Y') AS DateOfBirth,
         CAST(TIMESTAMPDIFF(YEAR, e.DateOfBirth, CURDATE()) AS CHAR) AS Age, e.DriversLicenseNumber, e.DriversLicenseState,
         CAST(e.Height AS CHAR) AS height, CAST(e.Weight AS CHAR) AS weight, g.Gender, r.Race, h.Haircolor AS HairColor,
         ey.EyeColor, e.SSNumber, e.BusinessName AS Business,
         CASE IFNULL(e.fk_EntityType, 100) WHEN 100 THEN 'Person' WHEN 101 THEN 'Business' ELSE 'Agency Representative' END AS EntityType
    FROM Entity e LEFT JOIN Gender g ON g.pk_Gender = e.fk_Gender LEFT JOIN Race r ON r.pk_Race = e.fk_Race
    LEFT JOIN Haircolor h ON h.pk_Haircolor = e.fk_HairColor LEFT JOIN EyeColor ey ON ey.pk_EyeColor = e.fk_EyeColor
   WHERE e.pk_Entity = IFNULL(pk_entity, IsMasterID);

  SELECT rp.pk_Report, ct.ContactType AS contactType, rt.ReportType, DATE_FORMAT(COALESCE(rp.RecordDate, rp.CreateDate), '%m/%d/%Y') AS `Date`
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN Report rp ON rp.pk_Report = e.fk_Report
    LEFT JOIN ReportType rt ON rt.pk_ReportType = rp.fk_ReportType LEFT JOIN ContactType ct ON ct.pk_ContactType = e.fk_ContactType
   ORDER BY COALESCE(rp.RecordDate, rp.CreateDate) DESC;

  SELECT ri.fk_Report, it.FullString AS fullstring
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN ReportIncident ri ON ri.fk_Report = e.fk_Report
    JOIN h_IncidentType it ON it.pk_IncidentType = ri.fk_IncidentType;

  SELECT e.RecordDate, TRIM(CONCAT_WS(' ', NULLIF(a.StreetNumber, ''), NULLIF(a.StreetName, ''), NULLIF(a.Apartment, ''),
         NULLIF(a.City, ''), NULLIF(a.State, ''), NULLIF(a.Zip, ''))) AS Address
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN EntityAddress a ON a.fk_Entity = e.pk_Entity;

  SELECT e.RecordDate, t.DistinguishingFeature, f.Description
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN EntityDistinguishingFeatures f ON f.fk_Entity = e.pk_Entity
    LEFT JOIN DistinguishingFeature t ON t.pk_DistinguishingFeature = f.fk_DistinguishingFeature;

  SELECT e.RecordDate, t.OtherIDSType AS IDNumberType, o.Number
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN EntityOtherID o ON o.fk_Entity = e.pk_Entity
    LEFT JOIN OtherIDSType t ON t.pk_OtherIDSType = o.fk_IDNumberType;

  SELECT e.RecordDate, t.AliasType AS otherNameType, o.Name
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN EntityOtherNames o ON o.fk_Entity = e.pk_Entity
    LEFT JOIN AliasType t ON t.pk_AliasType = o.fk_OtherNameType;

  SELECT e.RecordDate, t.PhoneType, p.PhoneNumber
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN EntityPhone p ON p.fk_Entity = e.pk_Entity
    LEFT JOIN PhoneType t ON t.pk_PhoneType = p.fk_PhoneType;

  SELECT e.RecordDate, t.AssociateType AS KnownAssociateType, k.Associate
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN EntityKnownAssociate k ON k.fk_Entity = e.pk_Entity
    LEFT JOIN AssociateType t ON t.pk_AssociateType = k.fk_KnownAssociateType;

  SELECT e.RecordDate, t.CautionType, c.Note
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN EntityUseCaution c ON c.fk_Entity = e.pk_Entity
    LEFT JOIN CautionType t ON t.pk_CautionType = c.fk_CautionType;

  SELECT e.RecordDate, g.Gender, r.Race, h.Haircolor AS HairColor, ey.EyeColor, CAST(e.Height AS CHAR) AS Height, CAST(e.Weight AS CHAR) AS Weight
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity
    LEFT JOIN Gender g ON g.pk_Gender = e.fk_Gender LEFT JOIN Race r ON r.pk_Race = e.fk_Race
    LEFT JOIN Haircolor h ON h.pk_Haircolor = e.fk_HairColor LEFT JOIN EyeColor ey ON ey.pk_EyeColor = e.fk_EyeColor;

  SELECT NULL AS PhotoFile, NULL AS contentType, NULL AS Description, NULL AS formerFileName, NULL AS extension, NULL AS title,
         NULL AS recordDate FROM DUAL WHERE FALSE;

  SELECT v.pk_Vehicle, v.RecordDate, v.VehicleYear, vc.VehicleColor, vm.VehicleMake, v.Model, vs.VehicleStyle, v.Plate, v.PlateState, pt.PlateType
    FROM rap_Entity x JOIN Vehicle v ON v.fk_Entity = x.pk_Entity
    LEFT JOIN VehicleColor vc ON vc.pk_VehicleColor = v.fk_VehicleColor LEFT JOIN VehicleMake vm ON vm.pk_VehicleMake = v.fk_VehicleMake
    LEFT JOIN VehicleStyle vs ON vs.pk_VehicleStyle = v.fk_VehicleStyle LEFT JOIN PlateType pt ON pt.pk_PlateType = v.fk_PlateType;

  SELECT rp.pk_Report, COALESCE(rp.RecordDate, rp.CreateDate) AS ReportDate, rp.ReferenceNumber, ct.ContactType, rt.ReportType,
         REPLACE(rt.ReportType, ' ', '') AS ReportUrlName, e.IsTrespasser, rp.fk_ReportType,
         (SELECT GROUP_CONCAT(CONCAT_WS(' ', s.Statute, s.Description) ORDER BY v.pk_ArrestReportViolation SEPARATOR ', ')
            FROM ArrestReportViolation v LEFT JOIN Statute s ON s.pk_Statute = v.fk_Violation WHERE v.fk_MasterName = e.pk_Entity) AS IncidentTypes,
         NULL AS Location,
         CAST(rp.fk_User AS CHAR) AS OfficerId
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN Report rp ON rp.pk_Report = e.fk_Report
    LEFT JOIN ReportType rt ON rt.pk_ReportType = rp.fk_ReportType LEFT JOIN ContactType ct ON ct.pk_ContactType = e.fk_ContactType
   ORDER BY ReportDate DESC;

  SELECT e.RecordDate, TRIM(CONCAT_WS(' ', NULLIF(a.StreetNumber, ''), NULLIF(a.StreetName, ''), NULLIF(a.Apartment, ''))) AS StreetAddress,
         a.City, a.State, a.Zip
    FROM rap_Entity x JOIN Entity e ON e.pk_Entity = x.pk_Entity JOIN EntityAddress a ON a.fk_Entity = e.pk_Entity;
  DROP TEMPORARY TABLE IF EXISTS rap_Entity;
END //

-- The rap sheet of a master name: the same result sets as r_ContactSuperReport.
DROP PROCEDURE IF EXISTS r_EntitySuperReport //
CREATE PROCEDURE r_EntitySuperReport(IN fk_MasterName INT, IN fk_User INT, IN sessionID VARCHAR(36))
BEGIN
  CALL r_ContactSuperReport(fk_User, fk_MasterName, fk_MasterName, sessionID, NULL, NULL, NULL, NULL);
END //



-- A report's contacts (ReportMenuOffline, MasterPageReport, TrespassLetterPrint), read by position: id, contact type,
-- entity type, name, address, date of birth.
DROP PROCEDURE IF EXISTS ReportEntityList //
CREATE PROCEDURE ReportEntityList(IN fk_Report CHAR(36))
BEGIN
  SELECT e.pk_Entity, e.fk_ContactType, IFNULL(e.fk_EntityType, 100) AS fk_EntityType,
         IFNULL(e.BusinessName, CONCAT_WS(', ', e.LastName, e.FirstName)) AS Name,
         CONCAT_WS(' ', e.StreetNumber, e.Street) AS Address, DATE_FORMAT(e.DateOfBirth, '%c/%e/%Y') AS DateOfBirth
    FROM Entity e WHERE e.fk_Report = fk_Report AND e.IsDeleted = 0 ORDER BY e.pk_Entity;
END //

DROP PROCEDURE IF EXISTS EntityTrespassUpdate //
CREATE PROCEDURE EntityTrespassUpdate(IN fk_User INT, IN fk_Entity INT, IN ExpirationDate DATETIME, IN BarredFrom VARCHAR(500),
    IN PoliceRefNum VARCHAR(50), IN PoliceOfficer VARCHAR(100), IN Reason INT, IN Conditions VARCHAR(2000), IN fk_Report CHAR(36))
BEGIN
  REPLACE INTO EntityTrespass (fk_Entity, fk_Report, ExpirationDate, BarredFrom, PoliceRefNum, PoliceOfficer, Reason, Conditions)
    VALUES (fk_Entity, fk_Report, ExpirationDate, BarredFrom, PoliceRefNum, PoliceOfficer, Reason, Conditions);
END //

-- The trespass letters and barring notices (TrespassLetter, TrespassBarring): one row per contact id of the
-- comma-separated EntityList on the report, with its trespass details (EntityTrespass).
DROP PROCEDURE IF EXISTS TrespassLetterGet //
CREATE PROCEDURE TrespassLetterGet(IN fk_User INT, IN fk_Report CHAR(36), IN EntityList VARCHAR(4000))
BEGIN
  SELECT e.pk_Entity, TRIM(CONCAT_WS(' ', NULLIF(e.FirstName, ''), NULLIF(e.MiddleName, ''), NULLIF(e.LastName, ''))) AS FullName,
         COALESCE(NULLIF(TRIM(CONCAT_WS(' ', NULLIF(e.StreetNumber, ''), NULLIF(e.Street, ''), NULLIF(e.Apartment, ''), NULLIF(e.City, ''),
                  NULLIF(e.State, ''), NULLIF(e.Zip, ''))), ''),
                  (SELECT TRIM(CONCAT_WS(' ', NULLIF(a.StreetNumber, ''), NULLIF(a.StreetName, ''), NULLIF(a.Apartment, ''), NULLIF(a.City, ''),
                          NULLIF(a.State, ''), NULLIF(a.Zip, '')))
                     FROM EntityAddress a WHERE a.fk_Entity = e.pk_Entity ORDER BY a.pk_EntityAddress LIMIT 1)) AS Address,
         t.BarredFrom, DATE_FORMAT(t.ExpirationDate, '%m/%d/%Y') AS ExpirationDate, it.FullString AS Reason,
         r.ReferenceNumber, COALESCE(r.RecordDate, r.CreateDate) AS ReportDate
    FROM Entity e LEFT JOIN Report r ON r.pk_Report = e.fk_Report
    LEFT JOIN EntityTrespass t ON t.fk_Entity = e.pk_Entity LEFT JOIN h_IncidentType it ON it.pk_IncidentType = t.Reason
   WHERE e.fk_Report = fk_Report AND FIND_IN_SET(e.pk_Entity, REPLACE(IFNULL(EntityList, ''), ' ', '')) > 0
   ORDER BY e.pk_Entity;
END //

-- PrintReport's active trespasser report (ActiveTrespassPrintPrep): the group's contacts with trespass details
-- (EntityTrespass) that have not expired.
DROP PROCEDURE IF EXISTS GroupActiveTrespasserList //
CREATE PROCEDURE GroupActiveTrespasserList(IN fk_User INT, IN fk_Group INT)
BEGIN
  SELECT TRIM(CONCAT_WS(', ', NULLIF(e.LastName, ''), NULLIF(TRIM(CONCAT_WS(' ', NULLIF(e.FirstName, ''), NULLIF(e.MiddleName, ''))), ''))) AS Name,
         DATE_FORMAT(e.DateOfBirth, '%m/%d/%Y') AS `Date of Birth`, t.BarredFrom AS `Barred From`,
         DATE_FORMAT(t.ExpirationDate, '%m/%d/%Y') AS Expires, r.ReferenceNumber AS Report
    FROM Entity e JOIN Report r ON r.pk_Report = e.fk_Report JOIN EntityTrespass t ON t.fk_Entity = e.pk_Entity
   WHERE r.fk_Group = fk_Group AND e.IsDeleted = 0 AND r.fk_ReportStatus <> 111
     AND (t.ExpirationDate IS NULL OR t.ExpirationDate >= CURDATE())
   ORDER BY e.LastName, e.FirstName;
END //

-- ProfilingSearch: profiling reports (type 176) whose number or contacts' names contain the search text, from the
-- last DaysBack days (all when NULL); Records is the page's " TOP n" (or " " for all). ProfileNumber lists the
-- report's contacts.
DROP PROCEDURE IF EXISTS ProfilingSearch //
CREATE PROCEDURE ProfilingSearch(IN fk_User INT, IN SearchString VARCHAR(500), IN DaysBack INT, IN Records VARCHAR(50))
BEGIN
  DECLARE v_limit INT DEFAULT IFNULL(NULLIF(CAST(IFNULL(NULLIF(REGEXP_SUBSTR(Records, '[0-9]+'), ''), '0') AS INT), 0), 1000000);
  SELECT r.pk_Report AS ReportId, r.ReferenceNumber AS TrackingNumber,
         (SELECT GROUP_CONCAT(TRIM(CONCAT_WS(' ', NULLIF(e.FirstName, ''), NULLIF(e.LastName, ''))) ORDER BY e.pk_Entity SEPARATOR ', ')
            FROM Entity e WHERE e.fk_Report = r.pk_Report AND e.IsDeleted = 0) AS ProfileNumber,
         COALESCE(r.RecordDate, r.CreateDate) AS RecordDate,
         COALESCE(NULLIF(CONCAT_WS(' ', p.FirstName, p.LastName), ''), u.`User`) AS ReportedBy
    FROM Report r LEFT JOIN `User` u ON u.pk_User = r.fk_User LEFT JOIN Person p ON p.pk_Person = u.fk_Person
   WHERE r.fk_ReportType = 176 AND r.fk_ReportStatus <> 111
     AND (DaysBack IS NULL OR COALESCE(r.RecordDate, r.CreateDate) >= NOW() - INTERVAL DaysBack DAY)
     AND (IFNULL(SearchString, '') = '' OR r.ReferenceNumber LIKE CONCAT('%', SearchString, '%')
          OR EXISTS (SELECT 1 FROM Entity e WHERE e.fk_Report = r.pk_Report AND e.IsDeleted = 0
                     AND CONCAT_WS(' ', e.FirstName, e.MiddleName, e.LastName) LIKE CONCAT('%', SearchString, '%')))
   ORDER BY RecordDate DESC
   LIMIT v_limit;
END //

DELIMITER ;

-- Warrants, charges (violations), probable cause and personal property of a report's arrested contacts
-- (Warrant, ProbableCause and PersonalProperty under MasterPageReport). fk_MasterName is the contact's pk_Entity.
CREATE TABLE IF NOT EXISTS WarrantType (pk_WarrantType INT AUTO_INCREMENT PRIMARY KEY, WarrantType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS Status (pk_Status INT AUTO_INCREMENT PRIMARY KEY, Status VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS ViolationType (pk_ViolationType INT AUTO_INCREMENT PRIMARY KEY, ViolationType VARCHAR(50) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS CourtName (pk_CourtName INT AUTO_INCREMENT PRIMARY KEY, CourtName VARCHAR(100) NOT NULL, Abbreviation VARCHAR(10) NULL, IsInactive BOOLEAN NOT NULL DEFAULT 0);
INSERT IGNORE INTO WarrantType (pk_WarrantType, WarrantType) VALUES (1, 'Arrest'), (2, 'Bench'), (3, 'Search');
INSERT IGNORE INTO Status (pk_Status, Status) VALUES (1, 'Open'), (2, 'Served'), (3, 'Recalled');
INSERT IGNORE INTO ViolationType (pk_ViolationType, ViolationType) VALUES (1, 'Felony'), (2, 'Misdemeanor'), (3, 'Infraction');
INSERT IGNORE INTO CourtName (pk_CourtName, CourtName) VALUES (1, 'District Court'), (2, 'Municipal Court');

CREATE TABLE IF NOT EXISTS Warrant (
  pk_Warrant INT AUTO_INCREMENT PRIMARY KEY, WarrantNumber VARCHAR(50) NULL, fk_WarrantType INT NULL, fk_Status INT NULL,
  fk_Court INT NULL, fk_ViolationType INT NULL, Counts INT NULL, CourtDateTime DATETIME NULL, IssuedDate DATETIME NULL,
  ReceivedDate DATETIME NULL, DocketNumber VARCHAR(50) NULL, Processed DATETIME NULL, Agency VARCHAR(50) NULL,
  Jurisdiction VARCHAR(50) NULL, Comments VARCHAR(500) NULL, ORI VARCHAR(50) NULL, ORN VARCHAR(50) NULL, OTN VARCHAR(50) NULL,
  ArrestedBy VARCHAR(50) NULL, AssignedTo VARCHAR(50) NULL, Prosecutor VARCHAR(50) NULL, ProsPhoneNumber VARCHAR(50) NULL,
  IsActive BOOLEAN NOT NULL DEFAULT 1, IsEntered BOOLEAN NOT NULL DEFAULT 0, fk_Officer INT NULL, CancelledDate DATETIME NULL,
  Affidavit VARCHAR(50) NULL, fk_MasterName INT NULL, fk_ReportID CHAR(36) NULL, KEY ix_Warrant_MasterName (fk_MasterName));
CREATE TABLE IF NOT EXISTS ArrestReportViolation (
  pk_ArrestReportViolation INT AUTO_INCREMENT PRIMARY KEY, fk_Report CHAR(36) NOT NULL, fk_Violation INT NOT NULL,
  FineAmount DECIMAL(19,4) NULL, fk_MasterName INT NULL, KEY ix_ArrestReportViolation_MasterName (fk_MasterName));
CREATE TABLE IF NOT EXISTS ArrestProbableCause (fk_ReportID CHAR(36) PRIMARY KEY, ProbableCause TEXT NULL);
CREATE TABLE IF NOT EXISTS ArrestPersonalProperty (
  pk_RecordID INT AUTO_INCREMENT PRIMARY KEY, fk_ReportID CHAR(36) NOT NULL, fk_MasterName INT NULL, PropertyItem VARCHAR(50) NULL,
  ItemColor VARCHAR(50) NULL, Description VARCHAR(200) NULL, ItemValue DOUBLE NULL, Quantity INT NULL, PropertyStored VARCHAR(200) NULL,
  fk_EnteredBy INT NULL, RecordDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP, KEY ix_ArrestPersonalProperty_MasterName (fk_MasterName));

DELIMITER //

-- The report's contacts of one entity type as (value, text) for the Warrant and PersonalProperty contact lists.
DROP PROCEDURE IF EXISTS EntityContact_get //
CREATE PROCEDURE EntityContact_get(IN fk_Report CHAR(36), IN fk_EntityType INT)
BEGIN
  SELECT e.pk_Entity AS Value, TRIM(CONCAT_WS(', ', NULLIF(e.LastName, ''), NULLIF(TRIM(CONCAT_WS(' ', NULLIF(e.FirstName, ''), NULLIF(e.MiddleName, ''))), ''))) AS Text
    FROM Entity e
   WHERE e.fk_Report = fk_Report AND IFNULL(e.fk_EntityType, 100) = IFNULL(fk_EntityType, 100) AND e.IsDeleted = 0
   ORDER BY e.LastName, e.FirstName;
END //

-- A contact's warrant, its columns in the order Warrant.LoadWarrant reads them.
DROP PROCEDURE IF EXISTS Warrant_GetByContactID //
CREATE PROCEDURE Warrant_GetByContactID(IN fk_MasterName INT)
BEGIN
  SELECT w.pk_Warrant, w.WarrantNumber, w.fk_WarrantType, w.fk_Status, w.fk_Court, w.fk_ViolationType, w.Counts, w.CourtDateTime,
         w.IssuedDate, w.ReceivedDate, w.DocketNumber, w.Processed, w.Agency, w.Jurisdiction, w.Comments, w.ORI, w.ORN, w.OTN,
         w.ArrestedBy, w.AssignedTo, w.Prosecutor, w.ProsPhoneNumber, w.IsActive, w.IsEntered, w.fk_Officer, w.CancelledDate, w.Affidavit
    FROM Warrant w WHERE w.fk_MasterName = fk_MasterName ORDER BY w.pk_Warrant DESC LIMIT 1;
END //

-- Saves a warrant of a report's contact; the report is listed among the warrant's reports (WarrantReportsGet).
DROP PROCEDURE IF EXISTS Warrant_Insert //
CREATE PROCEDURE Warrant_Insert(IN WarrantNumber VARCHAR(50), IN fk_WarrantType INT, IN fk_Status INT, IN fk_Court INT,
    IN fk_ViolationType INT, IN Counts INT, IN CourtDateTime DATETIME, IN IssuedDate DATETIME, IN ReceivedDate DATETIME,
    IN DocketNumber VARCHAR(50), IN Processed DATETIME, IN Agency VARCHAR(50), IN Jurisdiction VARCHAR(50), IN Comments VARCHAR(500),
    IN ORI VARCHAR(50), IN ORN VARCHAR(50), IN OTN VARCHAR(50), IN ArrestedBy VARCHAR(50), IN AssignedTo VARCHAR(50),
    IN Prosecutor VARCHAR(50), IN ProsPhoneNumber VARCHAR(50), IN IsActive BOOLEAN, IN IsEntered BOOLEAN, IN fk_Officer INT,
    IN CancelledDate DATETIME, IN Affidavit VARCHAR(50), IN fk_MasterName INT, IN fk_ReportID CHAR(36))
BEGIN
  INSERT INTO Warrant (WarrantNumber, fk_WarrantType, fk_Status, fk_Court, fk_ViolationType, Counts, CourtDateTime, IssuedDate,
      ReceivedDate, DocketNumber, Processed, Agency, Jurisdiction, Comments, ORI, ORN, OTN, ArrestedBy, AssignedTo, Prosecutor,
      ProsPhoneNumber, IsActive, IsEntered, fk_Officer, CancelledDate, Affidavit, fk_MasterName, fk_ReportID)
    VALUES (WarrantNumber, fk_WarrantType, fk_Status, fk_Court, fk_ViolationType, Counts, CourtDateTime, IssuedDate,
      ReceivedDate, DocketNumber, Processed, Agency, Jurisdiction, Comments, ORI, ORN, OTN, ArrestedBy, AssignedTo, Prosecutor,
      ProsPhoneNumber, IFNULL(IsActive, 1), IFNULL(IsEntered, 0), fk_Officer, CancelledDate, Affidavit, fk_MasterName, fk_ReportID);
  IF fk_ReportID IS NOT NULL THEN
    INSERT IGNORE INTO WarrantReport (fk_Warrant, fk_Report) VALUES (LAST_INSERT_ID(), fk_ReportID);
  END IF;
END //

DROP PROCEDURE IF EXISTS Warrant_Update //
CREATE PROCEDURE Warrant_Update(IN pk_Warrant INT, IN WarrantNumber VARCHAR(50), IN fk_WarrantType INT, IN fk_Status INT, IN fk_Court INT,
    IN fk_ViolationType INT, IN Counts INT, IN CourtDateTime DATETIME, IN IssuedDate DATETIME, IN ReceivedDate DATETIME,
    IN DocketNumber VARCHAR(50), IN Processed DATETIME, IN Agency VARCHAR(50), IN Jurisdiction VARCHAR(50), IN Comments VARCHAR(500),
    IN ORI VARCHAR(50), IN ORN VARCHAR(50), IN OTN VARCHAR(50), IN ArrestedBy VARCHAR(50), IN AssignedTo VARCHAR(50),
    IN Prosecutor VARCHAR(50), IN ProsPhoneNumber VARCHAR(50), IN IsActive BOOLEAN, IN IsEntered BOOLEAN, IN fk_Officer INT,
    IN CancelledDate DATETIME, IN Affidavit VARCHAR(50), IN fk_MasterName INT, IN fk_ReportID CHAR(36))
BEGIN
  UPDATE Warrant w SET w.WarrantNumber = WarrantNumber, w.fk_WarrantType = fk_WarrantType, w.fk_Status = fk_Status, w.fk_Court = fk_Court,
         w.fk_ViolationType = fk_ViolationType, w.Counts = Counts, w.CourtDateTime = CourtDateTime, w.IssuedDate = IssuedDate,
         w.ReceivedDate = ReceivedDate, w.DocketNumber = DocketNumber, w.Processed = Processed, w.Agency = Agency,
         w.Jurisdiction = Jurisdiction, w.Comments = Comments, w.ORI = ORI, w.ORN = ORN, w.OTN = OTN, w.ArrestedBy = ArrestedBy,
         w.AssignedTo = AssignedTo, w.Prosecutor = Prosecutor, w.ProsPhoneNumber = ProsPhoneNumber, w.IsActive = IFNULL(IsActive, 1),
         w.IsEntered = IFNULL(IsEntered, 0), w.fk_Officer = fk_Officer, w.CancelledDate = CancelledDate, w.Affidavit = Affidavit,
         w.fk_MasterName = fk_MasterName
   WHERE w.pk_Warrant = pk_Warrant;
  IF fk_ReportID IS NOT NULL THEN
    INSERT IGNORE INTO WarrantReport (fk_Warrant, fk_Report) VALUES (pk_Warrant, fk_ReportID);
  END IF;
END //

-- A contact's charges: the violations (Statute) added on its warrant. Returns the new id.
DROP PROCEDURE IF EXISTS ArrestReportViolationInsert //
CREATE PROCEDURE ArrestReportViolationInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_Violation INT, IN FineAmount DECIMAL(19,4), IN fk_MasterName INT)
BEGIN
  INSERT INTO ArrestReportViolation (fk_Report, fk_Violation, FineAmount, fk_MasterName) VALUES (fk_Report, fk_Violation, FineAmount, fk_MasterName);
  SELECT LAST_INSERT_ID() AS pk_ArrestReportViolation;
END //

DROP PROCEDURE IF EXISTS ArrestReportViolationList //
CREATE PROCEDURE ArrestReportViolationList(IN fk_MasterName INT)
BEGIN
  SELECT v.pk_ArrestReportViolation, s.Statute, s.Description, v.FineAmount
    FROM ArrestReportViolation v LEFT JOIN Statute s ON s.pk_Statute = v.fk_Violation
   WHERE v.fk_MasterName = fk_MasterName ORDER BY v.pk_ArrestReportViolation;
END //

DROP PROCEDURE IF EXISTS ArrestReportViolationDelete //
CREATE PROCEDURE ArrestReportViolationDelete(IN fk_User INT, IN violationId INT)
BEGIN
  DELETE FROM ArrestReportViolation WHERE pk_ArrestReportViolation = violationId;
END //

-- A report's probable cause narrative.
DROP PROCEDURE IF EXISTS ArrestProbableCause_GetByReportID //
CREATE PROCEDURE ArrestProbableCause_GetByReportID(IN fk_ReportID CHAR(36))
BEGIN
  SELECT p.ProbableCause FROM ArrestProbableCause p WHERE p.fk_ReportID = fk_ReportID;
END //

DROP PROCEDURE IF EXISTS ArrestProbableCause_InsertUpdate //
CREATE PROCEDURE ArrestProbableCause_InsertUpdate(IN fk_ReportID CHAR(36), IN txtProbableCause LONGTEXT)
BEGIN
  INSERT INTO ArrestProbableCause (fk_ReportID, ProbableCause) VALUES (fk_ReportID, txtProbableCause)
    ON DUPLICATE KEY UPDATE ProbableCause = txtProbableCause;
END //

-- The personal property taken from a report's contact.
DROP PROCEDURE IF EXISTS ArrestPersonalProperty_Insert //
CREATE PROCEDURE ArrestPersonalProperty_Insert(IN fk_ReportID CHAR(36), IN fk_MasterName INT, IN PropertyItem VARCHAR(50), IN ItemColor VARCHAR(50),
    IN Description VARCHAR(200), IN ItemValue DOUBLE, IN Quantity INT, IN PropertyStored VARCHAR(200), IN fk_EnteredBy INT)
BEGIN
  INSERT INTO ArrestPersonalProperty (fk_ReportID, fk_MasterName, PropertyItem, ItemColor, Description, ItemValue, Quantity, PropertyStored, fk_EnteredBy)
    VALUES (fk_ReportID, fk_MasterName, PropertyItem, ItemColor, Description, ItemValue, Quantity, PropertyStored, fk_EnteredBy);
  SELECT LAST_INSERT_ID() AS pk_RecordID;
END //

DROP PROCEDURE IF EXISTS ArrestPersonalProperty_Update //
CREATE PROCEDURE ArrestPersonalProperty_Update(IN pk_RecordID INT, IN PropertyItem VARCHAR(50), IN ItemColor VARCHAR(50),
    IN Description VARCHAR(200), IN ItemValue DOUBLE, IN Quantity INT, IN PropertyStored VARCHAR(200), IN fk_EnteredBy INT)
BEGIN
  UPDATE ArrestPersonalProperty p SET p.PropertyItem = PropertyItem, p.ItemColor = ItemColor, p.Description = Description,
         p.ItemValue = ItemValue, p.Quantity = Quantity, p.PropertyStored = PropertyStored, p.fk_EnteredBy = fk_EnteredBy
   WHERE p.pk_RecordID = pk_RecordID;
END //

-- One item, its columns in the order PersonalProperty.LoadData reads them.
DROP PROCEDURE IF EXISTS ArrestPersonalProperty_Get //
CREATE PROCEDURE ArrestPersonalProperty_Get(IN pk_RecordID INT)
BEGIN
  SELECT p.PropertyItem, p.ItemColor, p.Description, p.ItemValue, p.Quantity, p.PropertyStored, p.fk_EnteredBy
    FROM ArrestPersonalProperty p WHERE p.pk_RecordID = pk_RecordID;
END //

DROP PROCEDURE IF EXISTS ArrestPersonalProperty_GetAllByContactID //
CREATE PROCEDURE ArrestPersonalProperty_GetAllByContactID(IN fk_MasterName INT)
BEGIN
  SELECT p.pk_RecordID, p.PropertyItem, p.ItemColor, p.Description, p.ItemValue, p.Quantity, p.PropertyStored
    FROM ArrestPersonalProperty p WHERE p.fk_MasterName = fk_MasterName ORDER BY p.pk_RecordID;
END //

DROP PROCEDURE IF EXISTS ArrestPersonalProperty_DeleteByID //
CREATE PROCEDURE ArrestPersonalProperty_DeleteByID(IN pk_RecordID INT)
BEGIN
  DELETE FROM ArrestPersonalProperty WHERE ArrestPersonalProperty.pk_RecordID = pk_RecordID;
END //

DELIMITER ;
