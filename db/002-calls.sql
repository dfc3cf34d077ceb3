-- 002_Dispatch: the call window's jobs (dispatching officers, their times, duty and area, the
-- mobile notices, the call's contacts, agencies, vehicles and notes), MariaDB dialect. The call and
-- officer tables are db/002-dispatch.sql's, a contact's phones and other numbers (EntityPhone,
-- EntityOtherID) db/003-entities.sql's (loaded after this file; procedures find them when run).
-- Procedure parameters are the T-SQL names without '@'; columns that share a parameter's name are
-- qualified.

-- An officer's mobile address for dispatch notices: MobileNumber@Gateway (e-mail to text), and
-- whether (AutoNotify) and how (NotificationType 1 e-mail, 2 the mobile client, 3 both) a dispatch
-- notifies the officer.
CREATE TABLE DispatchMobileUser (
    fk_User INT PRIMARY KEY,
    MobileNumber VARCHAR(30) NULL,
    Carrier VARCHAR(50) NULL,
    Gateway VARCHAR(100) NULL,
    AutoNotify BOOLEAN NOT NULL DEFAULT 0,
    NotificationType INT NULL
);

-- The mail relay the notices go through (one row).
CREATE TABLE DispatchMobileSettings (
    pk_DispatchMobileSettings INT PRIMARY KEY,
    MobileEmail VARCHAR(100) NULL,
    RelayServer VARCHAR(100) NULL,
    UserName VARCHAR(100) NULL,
    `Password` VARCHAR(100) NULL
);

-- The calls handed to the officers' mobile client (frmOfficers writes them on dispatch).
CREATE TABLE DispatchMobileClient (
    pk_DispatchMobileClient INT AUTO_INCREMENT PRIMARY KEY,
    Master_DateTime DATETIME NULL,
    User_Id INT NULL,
    NameAndBadge VARCHAR(150) NULL,
    Report_Id VARCHAR(36) NULL,
    Call_Type VARCHAR(100) NULL,
    Notified BOOLEAN NOT NULL DEFAULT 0,
    Notified_DateTime DATETIME NULL,
    Acknowledged BOOLEAN NOT NULL DEFAULT 0,
    Acknowledged_DateTime DATETIME NULL,
    Cleared BOOLEAN NOT NULL DEFAULT 0,
    Cleared_DateTime DATETIME NULL,
    Call_Id INT NULL,
    IsActive BOOLEAN NOT NULL DEFAULT 1,
    EmergencyAlert BOOLEAN NOT NULL DEFAULT 0,
    Dispatcher_Id INT NULL,
    Location VARCHAR(255) NULL,
    SpecificLocation VARCHAR(255) NULL
);


DELIMITER $$

-- A quick call is kept as one (frmMain's Quick).
CREATE PROCEDURE Dispatch_V2_SecurityCall_SetQuick(IN pk_DispatchCall INT, IN IsQuickCall BOOLEAN)
BEGIN
    UPDATE DispatchCall c SET c.IsQuickCall = COALESCE(IsQuickCall, 0) WHERE c.pk_DispatchCall = pk_DispatchCall;
END$$

-- Officers ---------------------------------------------------------------------------------------

-- One officer in one dispatch group, as the officers panel shows him (the officer menu).
CREATE PROCEDURE Dispatch_V2_ActiveOfficerLookup(IN fk_User INT, IN fk_dispatcherGroup INT)
BEGIN
    SELECT s.* FROM DispatchOfficerState s WHERE s.fk_User = fk_User AND s.fk_Group = fk_dispatcherGroup;
END$$

-- An officer's times on a call (ctlCallMenu).
CREATE PROCEDURE Dispatch_V2_Dispatched_Officer_Get_Times(IN pk_DispatchCall INT, IN pk_User INT)
BEGIN
    SELECT o.pk_DispatchedOfficer, o.DispatchTime, o.EnRouteTime, o.ArrivalTime, o.CompletedTime, o.IsPrimary
        FROM DispatchedOfficer o WHERE o.fk_DispatchCall = pk_DispatchCall AND o.fk_User = pk_User
        ORDER BY o.pk_DispatchedOfficer;
END$$

-- Dispatches an officer to a call.
CREATE PROCEDURE Dispatch_V2_SecurityCall_Dispatch(IN fk_User INT, IN fk_Group INT, IN fk_OfficerToDispatch INT,
    IN fk_DispatchCall INT, IN DispositionID INT, IN DispatchMode INT, IN DispatchTime DATETIME, IN IsPrimary BOOLEAN)
BEGIN
    INSERT INTO DispatchedOfficer (fk_DispatchCall, fk_User, fk_Group, DispatchTime, fk_DispatchDisposition,
        IsActivelyDispatched, IsPrimary, Recorder, RecordDate)
    VALUES (fk_DispatchCall, fk_OfficerToDispatch, fk_Group, COALESCE(DispatchTime, NOW()), NULLIF(DispositionID, 0),
        1, COALESCE(IsPrimary, 0), fk_User, NOW());
END$$

-- Clears an officer from a call.
CREATE PROCEDURE Dispatch_V2_DispatchedOfficer_Clear(IN fk_DispatchCall INT, IN fk_User INT, IN CompletedTime DATETIME,
    IN IsActivelyDispatched BOOLEAN)
BEGIN
    UPDATE DispatchedOfficer o SET o.CompletedTime = CompletedTime, o.IsActivelyDispatched = COALESCE(IsActivelyDispatched, 0)
        WHERE o.fk_DispatchCall = fk_DispatchCall AND o.fk_User = fk_User AND o.IsActivelyDispatched = 1;
END$$

-- An officer's area (0 or less: none), in the group the area belongs to.
CREATE PROCEDURE Dispatch_V2_Officer_Area_Update(IN intArea INT, IN `User` INT)
BEGIN
    UPDATE DispatchUser du SET du.fk_AreaBeatSector = IF(intArea > 0, intArea, NULL)
        WHERE du.fk_User = `User`
          AND (intArea <= 0 OR du.fk_Group = (SELECT a.fk_Group FROM AreaBeatSector a WHERE a.pk_AreaBeatSector = intArea));
END$$

-- An officer's dispatch state in a group (made on first use).
CREATE PROCEDURE Dispatch_V2_User_GroupSpecificUpdate(IN fk_User INT, IN fk_Group INT, IN fk_AreaBeatSector INT,
    IN IsOnDuty BOOLEAN, IN Note VARCHAR(250), IN AKA VARCHAR(50), IN fk_ResponderType INT, IN fk_Department INT)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM DispatchUser du WHERE du.fk_User = fk_User AND du.fk_Group = fk_Group) THEN
        INSERT INTO DispatchUser (fk_User, fk_Group, IsOnDuty, RecordDate) VALUES (fk_User, fk_Group, 0, NOW());
    END IF;
    UPDATE DispatchUser du SET du.fk_AreaBeatSector = fk_AreaBeatSector, du.IsOnDuty = COALESCE(IsOnDuty, 0),
        du.Note = COALESCE(Note, du.Note), du.RecordDate = NOW()
        WHERE du.fk_User = fk_User AND du.fk_Group = fk_Group;
    IF AKA IS NOT NULL THEN
        UPDATE `User` u SET u.AKA = AKA WHERE u.pk_User = fk_User;
    END IF;
END$$

-- The mobile address of an officer: MobileNumber, Carrier, Gateway (read by position).
CREATE PROCEDURE Dispatch_Mobile_DispatchedOfficer_MobileInfo_Get(IN fk_User INT)
BEGIN
    SELECT m.MobileNumber, m.Carrier, m.Gateway FROM DispatchMobileUser m
        WHERE m.fk_User = fk_User AND m.MobileNumber IS NOT NULL AND m.Gateway IS NOT NULL;
END$$

CREATE PROCEDURE Dispatch_Mobile_Settings_Get()
BEGIN
    SELECT s.MobileEmail, s.RelayServer, s.UserName, s.`Password` FROM DispatchMobileSettings s
        ORDER BY s.pk_DispatchMobileSettings LIMIT 1;
END$$

-- Contacts of a call's report (Entity: 100 person, 101 business, 102 agency representative) ----

CREATE PROCEDURE Dispatch_V3_Entity_Insert_Person(IN fk_User INT, IN fk_Report CHAR(36), IN fk_ContactType INT,
    IN FirstName VARCHAR(50), IN MiddleName VARCHAR(50), IN LastName VARCHAR(50), IN DateOfBirth VARCHAR(50),
    IN StreetNumber VARCHAR(50), IN fk_Direction INT, IN Street VARCHAR(50), IN fk_StreetType INT, IN Apartment VARCHAR(50),
    IN City VARCHAR(50), IN State VARCHAR(50), IN Zip VARCHAR(20), IN fk_Gender INT, IN fk_Race INT, IN fk_HairColor INT,
    IN fk_EyeColor INT, IN Height VARCHAR(10), IN Weight VARCHAR(10), IN DriversLicenseNumber VARCHAR(50),
    IN DriversLicenseState VARCHAR(50), IN RecordDate DATETIME, IN MasterName INT)
BEGIN
    INSERT INTO Entity (fk_Report, fk_EntityType, fk_ContactType, FirstName, MiddleName, LastName, DateOfBirth, StreetNumber,
        fk_Direction, Street, fk_StreetType, Apartment, City, State, Zip, fk_Gender, fk_Race, fk_HairColor, fk_EyeColor,
        Height, Weight, DriversLicenseNumber, DriversLicenseState, fk_MasterName, RecordDate)
    VALUES (fk_Report, 100, fk_ContactType, FirstName, MiddleName, LastName, STR_TO_DATE(NULLIF(DateOfBirth, ''), '%Y/%m/%d'),
        StreetNumber, fk_Direction, Street, fk_StreetType, Apartment, City, State, Zip, fk_Gender, fk_Race, fk_HairColor,
        fk_EyeColor, Height, Weight, DriversLicenseNumber, DriversLicenseState, NULLIF(MasterName, -1), COALESCE(RecordDate, NOW()));
    SELECT LAST_INSERT_ID();
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Update_Person(IN pk_entity INT, IN fk_User INT, IN fk_ContactType INT, IN pk_EntityType INT,
    IN FirstName VARCHAR(50), IN MiddleName VARCHAR(50), IN LastName VARCHAR(50), IN DateOfBirth VARCHAR(50),
    IN StreetNumber VARCHAR(50), IN fk_Direction INT, IN Street VARCHAR(50), IN fk_StreetType INT, IN Apartment VARCHAR(50),
    IN City VARCHAR(50), IN State VARCHAR(50), IN Zip VARCHAR(20), IN fk_Gender INT, IN fk_Race INT, IN fk_HairColor INT,
    IN fk_EyeColor INT, IN Height VARCHAR(10), IN Weight VARCHAR(10), IN DriversLicenseNumber VARCHAR(50),
    IN DriversLicenseState VARCHAR(50), IN Master_Id INT)
BEGIN
    UPDATE Entity e SET e.fk_ContactType = fk_ContactType, e.FirstName = FirstName, e.MiddleName = MiddleName,
        e.LastName = LastName, e.DateOfBirth = STR_TO_DATE(NULLIF(DateOfBirth, ''), '%Y/%m/%d'), e.StreetNumber = StreetNumber,
        e.fk_Direction = fk_Direction, e.Street = Street, e.fk_StreetType = fk_StreetType, e.Apartment = Apartment,
        e.City = City, e.State = State, e.Zip = Zip, e.fk_Gender = fk_Gender, e.fk_Race = fk_Race,
        e.fk_HairColor = fk_HairColor, e.fk_EyeColor = fk_EyeColor, e.Height = Height, e.Weight = Weight,
        e.DriversLicenseNumber = DriversLicenseNumber, e.DriversLicenseState = DriversLicenseState,
        e.fk_MasterName = NULLIF(Master_Id, -1)
        WHERE e.pk_Entity = pk_entity;
END$$

-- A person: the person (height and weight are numbers, as the window reads them), the phone
-- numbers, the other numbers.
CREATE PROCEDURE Dispatch_V3_Entity_Get_Person(IN pk_entity INT, IN fk_User INT)
BEGIN
    SELECT e.pk_Entity, e.fk_ContactType, e.fk_MasterName, e.FirstName, e.MiddleName, e.LastName, e.DateOfBirth,
           e.DriversLicenseNumber, e.DriversLicenseState, CAST(NULLIF(e.Height, '') AS INT) AS Height,
           CAST(NULLIF(e.Weight, '') AS INT) AS Weight, e.fk_Gender, e.fk_Race, e.fk_HairColor,
           e.fk_EyeColor AS fk_Eyecolor, e.StreetNumber, e.fk_Direction, e.Street AS StreetName, e.fk_StreetType,
           e.Apartment, e.City, e.State, e.Zip
        FROM Entity e WHERE e.pk_Entity = pk_entity;
    CALL Dispatch_V3_Entity_Phone_List(pk_entity);
    CALL Dispatch_V3_Entity_OtherID_List(pk_entity);
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Delete(IN pk_entity INT)
BEGIN
    DELETE FROM EntityPhone WHERE EntityPhone.fk_Entity = pk_entity;
    DELETE FROM EntityOtherID WHERE EntityOtherID.fk_Entity = pk_entity;
    DELETE FROM Entity WHERE Entity.pk_Entity = pk_entity;
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Insert_Business(IN fk_User INT, IN fk_Report CHAR(36), IN fk_ContactType INT,
    IN fk_EntityType INT, IN BusinessStreetNumber VARCHAR(50), IN Businessfk_Direction INT, IN BusinessStreet VARCHAR(50),
    IN Businessfk_StreetType INT, IN BusinessApartment VARCHAR(50), IN BusinessCity VARCHAR(50), IN BusinessState VARCHAR(50),
    IN BusinessZip VARCHAR(20), IN RecordDate DATETIME, IN Business VARCHAR(100))
BEGIN
    INSERT INTO Entity (fk_Report, fk_EntityType, fk_ContactType, BusinessName, StreetNumber, fk_Direction, Street,
        fk_StreetType, Apartment, City, State, Zip, RecordDate)
    VALUES (fk_Report, COALESCE(fk_EntityType, 101), fk_ContactType, Business, BusinessStreetNumber, Businessfk_Direction,
        BusinessStreet, Businessfk_StreetType, BusinessApartment, BusinessCity, BusinessState, BusinessZip, COALESCE(RecordDate, NOW()));
    SELECT LAST_INSERT_ID();
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Update_Business(IN pk_entity INT, IN fk_User INT, IN fk_ContactType INT,
    IN BusinessStreetNumber VARCHAR(50), IN Businessfk_Direction INT, IN BusinessStreet VARCHAR(50),
    IN Businessfk_StreetType INT, IN BusinessApartment VARCHAR(50), IN BusinessCity VARCHAR(50), IN BusinessState VARCHAR(50),
    IN BusinessZip VARCHAR(20), IN Business VARCHAR(100), IN Master_Id INT)
BEGIN
    UPDATE Entity e SET e.fk_ContactType = fk_ContactType, e.BusinessName = Business, e.StreetNumber = BusinessStreetNumber,
        e.fk_Direction = Businessfk_Direction, e.Street = BusinessStreet, e.fk_StreetType = Businessfk_StreetType,
        e.Apartment = BusinessApartment, e.City = BusinessCity, e.State = BusinessState, e.Zip = BusinessZip,
        e.fk_MasterName = NULLIF(Master_Id, -1)
        WHERE e.pk_Entity = pk_entity;
END$$

-- A business: the business, its phone numbers.
CREATE PROCEDURE Dispatch_V3_Entity_Get_Business(IN pk_entity INT, IN fk_User INT)
BEGIN
    SELECT e.pk_Entity, e.fk_ContactType, e.fk_MasterName, e.BusinessName AS Business, e.StreetNumber, e.fk_Direction,
           e.Street AS StreetName, e.fk_StreetType, e.Apartment, e.City, e.State, e.Zip
        FROM Entity e WHERE e.pk_Entity = pk_entity;
    CALL Dispatch_V3_Entity_Phone_List(pk_entity);
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Insert_Agency(IN fk_User INT, IN fk_Report CHAR(36), IN fk_ContactType INT,
    IN fk_EntityType INT, IN fk_Agency INT, IN AgencyFirstName VARCHAR(50), IN AgencyMiddleName VARCHAR(50),
    IN AgencyLastName VARCHAR(50), IN BadgeNumber VARCHAR(50), IN Title VARCHAR(50))
BEGIN
    INSERT INTO Entity (fk_Report, fk_EntityType, fk_ContactType, fk_Agency, FirstName, MiddleName, LastName, BadgeNumber, Title)
    VALUES (fk_Report, COALESCE(fk_EntityType, 102), fk_ContactType, fk_Agency, AgencyFirstName, AgencyMiddleName,
        AgencyLastName, BadgeNumber, Title);
    SELECT LAST_INSERT_ID();
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Update_Agency(IN pk_entity INT, IN fk_User INT, IN fk_ContactType INT, IN pk_entityType INT,
    IN fk_Agency INT, IN AgencyFirstName VARCHAR(50), IN AgencyMiddleName VARCHAR(50), IN AgencyLastName VARCHAR(50),
    IN BadgeNumber VARCHAR(50), IN Title VARCHAR(50))
BEGIN
    UPDATE Entity e SET e.fk_ContactType = fk_ContactType, e.fk_Agency = fk_Agency, e.FirstName = AgencyFirstName,
        e.MiddleName = AgencyMiddleName, e.LastName = AgencyLastName, e.BadgeNumber = BadgeNumber, e.Title = Title
        WHERE e.pk_Entity = pk_entity;
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Get_Agency(IN pk_entity INT)
BEGIN
    SELECT e.pk_Entity, e.fk_Agency, a.FullString, e.FirstName AS AgencyFirstName, e.MiddleName AS AgencyMiddleName,
           e.LastName AS AgencyLastName, e.BadgeNumber, e.Title
        FROM Entity e LEFT JOIN h_Agency a ON a.pk_Agency = e.fk_Agency WHERE e.pk_Entity = pk_entity;
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Phone_List(IN fk_entity INT)
BEGIN
    SELECT p.pk_EntityPhone, p.fk_PhoneType, p.PhoneNumber, p.Extension, t.PhoneType
        FROM EntityPhone p LEFT JOIN PhoneType t ON t.pk_PhoneType = p.fk_PhoneType WHERE p.fk_Entity = fk_entity ORDER BY p.pk_EntityPhone;
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Phone_Insert(IN fk_User INT, IN fk_Entity INT, IN fk_PhoneType INT,
    IN PhoneNumber VARCHAR(20), IN Extension VARCHAR(20), IN pk_MasterName INT)
BEGIN
    INSERT INTO EntityPhone (fk_Entity, fk_PhoneType, PhoneNumber, Extension) VALUES (fk_Entity, fk_PhoneType, PhoneNumber, Extension);
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Phone_Update(IN fk_User INT, IN fk_Entity INT, IN fk_PhoneType INT,
    IN PhoneNumber VARCHAR(20), IN Extension VARCHAR(20), IN pk_EntityPhone INT, IN pk_MasterName INT)
BEGIN
    UPDATE EntityPhone p SET p.fk_PhoneType = fk_PhoneType, p.PhoneNumber = PhoneNumber, p.Extension = Extension
        WHERE p.pk_EntityPhone = pk_EntityPhone;
END$$

CREATE PROCEDURE Dispatch_V3_Entity_Phone_Delete(IN pk_EntityPhone INT, IN pk_MasterName INT, IN Number VARCHAR(50))
BEGIN
    DELETE FROM EntityPhone WHERE EntityPhone.pk_EntityPhone = pk_EntityPhone;
END$$

CREATE PROCEDURE Dispatch_V3_Entity_OtherID_List(IN fk_entity INT)
BEGIN
    SELECT o.pk_EntityOtherID, o.fk_IDNumberType, o.Number, t.OtherIDSType AS IDNumberType
        FROM EntityOtherID o LEFT JOIN OtherIDSType t ON t.pk_OtherIDSType = o.fk_IDNumberType WHERE o.fk_Entity = fk_entity ORDER BY o.pk_EntityOtherID;
END$$

CREATE PROCEDURE Dispatch_V3_Entity_OtherID_Insert(IN fk_User INT, IN fk_Entity INT, IN fk_IDNumberType INT,
    IN Number VARCHAR(20), IN pk_MasterName INT)
BEGIN
    INSERT INTO EntityOtherID (fk_Entity, fk_IDNumberType, Number) VALUES (fk_Entity, fk_IDNumberType, Number);
END$$

-- The other number of this type is replaced (the window edits one number per type).
CREATE PROCEDURE Dispatch_V3_Entity_OtherID_Update(IN fk_User INT, IN fk_Entity INT, IN fk_IDNumberType INT,
    IN Number VARCHAR(20), IN pk_MasterName INT)
BEGIN
    UPDATE EntityOtherID o SET o.Number = Number WHERE o.fk_Entity = fk_Entity AND o.fk_IDNumberType = fk_IDNumberType;
END$$

CREATE PROCEDURE Dispatch_V3_Entity_OtherID_Delete(IN pk_EntityOtherID INT)
BEGIN
    DELETE FROM EntityOtherID WHERE EntityOtherID.pk_EntityOtherID = pk_EntityOtherID;
END$$

-- A person master name (an earlier record of the person): the person, the phone numbers, the
-- other numbers.
CREATE PROCEDURE Dispatch_V3_Master_Get_Person(IN pk_MasterName INT)
BEGIN
    SELECT e.pk_Entity AS pk_MasterName, e.FirstName, e.MiddleName, e.LastName, e.DateOfBirth, e.DriversLicenseNumber,
           e.DriversLicenseState, CAST(NULLIF(e.Height, '') AS INT) AS Height, CAST(NULLIF(e.Weight, '') AS INT) AS Weight,
           e.fk_Gender, e.fk_Race, e.fk_HairColor, e.fk_EyeColor AS fk_Eyecolor, e.StreetNumber, e.fk_Direction,
           e.Street AS StreetName, e.fk_StreetType, e.Apartment, e.City, e.State, e.Zip
        FROM Entity e WHERE e.pk_Entity = pk_MasterName;
    CALL Dispatch_V3_Entity_Phone_List(pk_MasterName);
    CALL Dispatch_V3_Entity_OtherID_List(pk_MasterName);
END$$

-- The persons recorded before with this first and last name, newest first (the contact window's Search).
CREATE PROCEDURE Dispatch_V3_Master_List_Person(IN FirstName VARCHAR(50), IN LastName VARCHAR(50))
BEGIN
    SELECT e.pk_Entity AS pk_MasterName, e.FirstName, e.LastName, e.DateOfBirth
        FROM Entity e WHERE e.fk_EntityType = 100 AND e.FirstName = FirstName AND e.LastName = LastName
        ORDER BY e.pk_Entity DESC;
END$$

-- The cautions recorded for a person (db/003-entities.sql's EntityUseCaution).
CREATE PROCEDURE Dispatch_V2_EntityCautionList(IN fk_entity INT, IN fk_User INT, IN ismaster BOOLEAN)
BEGIN
    SELECT c.pk_EntityUseCaution, IFNULL(t.CautionType, '') AS CautionType, c.Note
        FROM EntityUseCaution c LEFT JOIN CautionType t ON t.pk_CautionType = c.fk_CautionType
        WHERE c.fk_Entity = fk_entity ORDER BY c.pk_EntityUseCaution;
END$$

-- A contact's history: the calls on which the same person (first and last name) or business was
-- recorded, newest first (frmContactDetails).
CREATE PROCEDURE Dispatch_V2_EntityCallHistory(IN pk_Entity INT)
BEGIN
    SELECT c.fk_Report AS pk_Report, c.CallDateTime AS ReportDate, t.SecurityCallType AS ReportType, c.Location,
           CASE o.fk_EntityType WHEN 101 THEN 'BUSINESS' WHEN 102 THEN 'AGENCY REPRESENTATIVE' ELSE 'PERSON' END AS ContactType,
           c.pk_DispatchCall, c.fk_Group AS pk_Group, c.IsCompleted
        FROM Entity e
        JOIN Entity o ON o.fk_EntityType = e.fk_EntityType AND (o.BusinessName = e.BusinessName
            OR (o.FirstName = e.FirstName AND o.LastName = e.LastName))
        JOIN DispatchCall c ON c.fk_Report = o.fk_Report AND c.IsDeleted = 0
        LEFT JOIN SecurityCallType t ON t.pk_SecurityCallType = COALESCE(c.fk_FinalCallType, c.fk_InitialCallType)
        WHERE e.pk_Entity = pk_Entity
        ORDER BY c.CallDateTime DESC;
END$$

-- The businesses recorded before (the master names of businesses): the business's first record
-- stands for it (pk_MasterName), found by the beginning of its name (the contact window's quick search).
CREATE PROCEDURE Dispatch_V3_Master_List_Business(IN Business VARCHAR(100))
BEGIN
    SELECT e.BusinessName AS Business, MIN(e.pk_Entity) AS pk_MasterName
        FROM Entity e WHERE e.fk_EntityType = 101 AND e.BusinessName LIKE CONCAT(Business, '%')
        GROUP BY e.BusinessName ORDER BY e.BusinessName;
END$$

-- A business master name: its address, its phone numbers.
CREATE PROCEDURE Dispatch_V3_Master_Get_Business(IN pk_MasterName INT)
BEGIN
    SELECT e.BusinessName AS Business, e.StreetNumber, e.fk_Direction, e.Street AS StreetName, e.fk_StreetType,
           e.Apartment, e.City, e.State, e.Zip
        FROM Entity e WHERE e.pk_Entity = pk_MasterName;
    CALL Dispatch_V3_Entity_Phone_List(pk_MasterName);
END$$

-- Outside agencies contacted on a call's report ---------------------------------------------------

CREATE PROCEDURE Dispatch_V2_ReportAgencyGet(IN pk_ReportAgency INT)
BEGIN
    SELECT r.pk_ReportAgency, r.fk_Agency, r.SpecificInfo, r.CaseNumber, r.Note, r.ContactId, r.ContactName,
           r.ContactTime, r.ArrivalTime, r.ClearedTime
        FROM ReportAgency r WHERE r.pk_ReportAgency = pk_ReportAgency;
END$$

CREATE PROCEDURE Dispatch_V2_ReportAgencyInsert(IN fk_User INT, IN fk_Report CHAR(36), IN fk_Agency INT,
    IN SpecificInfo VARCHAR(100), IN CaseNumber VARCHAR(50), IN Note VARCHAR(500), IN ContactId VARCHAR(20),
    IN ContactName VARCHAR(50), IN ContactTime DATETIME, IN ArrivalTime DATETIME, IN ClearedTime DATETIME)
BEGIN
    INSERT INTO ReportAgency (fk_Report, fk_Agency, SpecificInfo, CaseNumber, Note, ContactId, ContactName, ContactTime,
        ArrivalTime, ClearedTime)
    VALUES (fk_Report, fk_Agency, SpecificInfo, CaseNumber, Note, ContactId, ContactName, ContactTime, ArrivalTime, ClearedTime);
END$$

CREATE PROCEDURE Dispatch_V2_ReportAgencyUpdate(IN fk_User INT, IN pk_ReportAgency INT, IN fk_Agency INT,
    IN SpecificInfo VARCHAR(100), IN CaseNumber VARCHAR(50), IN Note VARCHAR(500), IN ContactId VARCHAR(20),
    IN ContactName VARCHAR(50), IN ContactTime DATETIME, IN ArrivalTime DATETIME, IN ClearedTime DATETIME)
BEGIN
    UPDATE ReportAgency r SET r.fk_Agency = fk_Agency, r.SpecificInfo = SpecificInfo, r.CaseNumber = CaseNumber,
        r.Note = Note, r.ContactId = ContactId, r.ContactName = ContactName, r.ContactTime = ContactTime,
        r.ArrivalTime = ArrivalTime, r.ClearedTime = ClearedTime
        WHERE r.pk_ReportAgency = pk_ReportAgency;
END$$

CREATE PROCEDURE Dispatch_V2_ReportAgencyDelete(IN fk_User INT, IN fk_ReportAgency INT)
BEGIN
    DELETE FROM ReportAgency WHERE ReportAgency.pk_ReportAgency = fk_ReportAgency;
END$$

-- Vehicles of a call's report ---------------------------------------------------------------------

CREATE PROCEDURE Dispatch_V2_VehicleGet(IN fk_User INT, IN pk_Vehicle INT, IN IsMasterID BOOLEAN)
BEGIN
    SELECT v.pk_Vehicle, v.Plate, v.fk_PlateType, v.PlateState, v.PlateExpiration, v.VIN, v.VehicleYear, v.fk_VehicleStyle,
           v.fk_VehicleMake, v.fk_VehicleColor, v.Model, v.fk_Entity, v.Note
        FROM Vehicle v WHERE v.pk_Vehicle = pk_Vehicle;
END$$

CREATE PROCEDURE Dispatch_V3_Vehicle_Insert(IN pk_Vehicle INT, IN fk_PlateType INT, IN Plate VARCHAR(50), IN PlateState VARCHAR(50),
    IN VIN VARCHAR(50), IN PlateExpiration VARCHAR(20), IN VehicleYear INT, IN fk_VehicleStyle INT, IN fk_VehicleMake INT,
    IN fk_VehicleColor INT, IN Model VARCHAR(50), IN Note VARCHAR(1500), IN fk_User INT, IN fk_Entity INT,
    IN fk_Report CHAR(36), IN RecordDate DATETIME)
BEGIN
    INSERT INTO Vehicle (fk_Report, fk_Entity, Plate, PlateState, PlateExpiration, fk_PlateType, VIN, VehicleYear,
        fk_VehicleMake, Model, fk_VehicleStyle, fk_VehicleColor, Note, RecordDate)
    VALUES (fk_Report, NULLIF(fk_Entity, 0), Plate, PlateState, NULLIF(PlateExpiration, ''), NULLIF(fk_PlateType, 0), VIN,
        NULLIF(VehicleYear, 0), NULLIF(fk_VehicleMake, 0), Model, NULLIF(fk_VehicleStyle, 0), NULLIF(fk_VehicleColor, 0),
        Note, COALESCE(RecordDate, NOW()));
END$$

CREATE PROCEDURE Dispatch_V3_Vehicle_Update(IN pk_Vehicle INT, IN fk_PlateType INT, IN Plate VARCHAR(50),
    IN PlateState VARCHAR(50), IN VIN VARCHAR(50), IN PlateExpiration VARCHAR(20), IN VehicleYear INT,
    IN fk_VehicleStyle INT, IN fk_VehicleMake INT, IN fk_VehicleColor INT, IN Model VARCHAR(50), IN Note VARCHAR(1500),
    IN fk_User INT, IN fk_Entity INT)
BEGIN
    UPDATE Vehicle v SET v.fk_PlateType = NULLIF(fk_PlateType, 0), v.Plate = Plate, v.PlateState = PlateState, v.VIN = VIN,
        v.PlateExpiration = NULLIF(PlateExpiration, ''), v.VehicleYear = NULLIF(VehicleYear, 0),
        v.fk_VehicleStyle = NULLIF(fk_VehicleStyle, 0), v.fk_VehicleMake = NULLIF(fk_VehicleMake, 0),
        v.fk_VehicleColor = NULLIF(fk_VehicleColor, 0), v.Model = Model, v.Note = Note, v.fk_Entity = NULLIF(fk_Entity, 0)
        WHERE v.pk_Vehicle = pk_Vehicle;
END$$

CREATE PROCEDURE Dispatch_V2_VehicleDelete(IN fk_User INT, IN pk_Vehicle INT)
BEGIN
    DELETE FROM Vehicle WHERE Vehicle.pk_Vehicle = pk_Vehicle;
END$$

-- The timestamped notes of a call (ctlNote) ------------------------------------------------------

CREATE PROCEDURE Dispatch_V2_AdvancedNote_Add(IN fk_DispatchCall INT, IN fk_User INT, IN Note LONGTEXT,
    IN `TimeStamp` DATETIME, IN `User` VARCHAR(50))
BEGIN
    INSERT INTO DispatchAdvancedNote (fk_DispatchCall, fk_User, Note, `TimeStamp`, `User`)
        VALUES (fk_DispatchCall, fk_User, Note, COALESCE(`TimeStamp`, NOW()), `User`);
    SELECT LAST_INSERT_ID() AS `Identity`;
END$$

CREATE PROCEDURE Dispatch_V2_AdvancedNote_Get(IN pk_Note INT)
BEGIN
    SELECT n.pk_Note, n.fk_DispatchCall, n.fk_User, n.Note, n.`TimeStamp`, n.`User`
        FROM DispatchAdvancedNote n WHERE n.pk_Note = pk_Note;
END$$

CREATE PROCEDURE Dispatch_V2_AdvancedNote_Update(IN pk_Note INT, IN Note LONGTEXT)
BEGIN
    UPDATE DispatchAdvancedNote n SET n.Note = Note WHERE n.pk_Note = pk_Note;
END$$

CREATE PROCEDURE Dispatch_V2_AdvancedNote_Delete(IN pk_Note INT)
BEGIN
    DELETE FROM DispatchAdvancedNote WHERE DispatchAdvancedNote.pk_Note = pk_Note;
END$$

CREATE PROCEDURE Dispatch_V2_AdvancedNote_Delete_All(IN fk_DispatchCall INT)
BEGIN
    DELETE FROM DispatchAdvancedNote WHERE DispatchAdvancedNote.fk_DispatchCall = fk_DispatchCall;
END$$

-- The call's notes become the standard notes text.
CREATE PROCEDURE Dispatch_V2_AdvancedNote_Update_Advanced_To_Standard(IN pk_DispatchCall INT, IN Note LONGTEXT)
BEGIN
    UPDATE DispatchCall c SET c.Notes = Note WHERE c.pk_DispatchCall = pk_DispatchCall;
END$$


DELIMITER ;

-- The relay on this machine (a setting, never an address the code names).
INSERT INTO DispatchMobileSettings (pk_DispatchMobileSettings, MobileEmail, RelayServer, UserName, `Password`)
    VALUES (1, 'dispatch@localhost', '127.0.0.1', '', '');
