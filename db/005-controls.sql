-- 005_JalteNor: what the shared web controls and classes read. The permissions of a user
-- (UserPermissionsGet for ZENMERELPermissions), the drop-down lists (DropDownListGet for
-- ZENMERELDropDown's TableName), the roots of the location and incident-type trees
-- (HierarchialParentItem), report-type names, the report types with
-- offline pages, the users granted a role, and each group's document store
-- (GroupFileConfigurationGet for ZENMERELGlobals.getDocumentManagerObject). Group names come from
-- GroupNameGet (db/001-admin.sql), the group of a report from ReportGroupAndStatusGet
-- (db/003-offline.sql). MariaDB dialect, see db/00-core.sql for the conventions. The
-- Report table these read a report's group from is the records part's (pk_Report, fk_Group).

-- The incident-type tree a group's pages start from (0 or NULL: the whole tree).
ALTER TABLE `Group` ADD COLUMN fk_ParentIncidentType INT NULL;

-- Where a group's documents are kept: FileAccessType 0 or 3 a folder of the site (LocalFileAccess),
-- 1 a folder of the server (ServerFileAccess), 2 a UNC share (UncFileAccess); FileConfiguration
-- is the XML the store reads (Path; or UNCPath, UserName, Password, Domain). Group -1 is the
-- default of every group that has no row of its own.
CREATE TABLE GroupFileConfiguration (
    fk_Group INT PRIMARY KEY,
    FileAccessType INT NOT NULL DEFAULT 0,
    FileConfiguration VARCHAR(2000) NOT NULL
);

-- Report types: keys are the values of JalteNor's ReportType.
CREATE TABLE IF NOT EXISTS ReportType (
    pk_ReportType INT PRIMARY KEY,
    ReportType VARCHAR(100) NOT NULL
);
ALTER TABLE ReportType ADD COLUMN IF NOT EXISTS HasOfflineSupport BOOLEAN NOT NULL DEFAULT 0;

-- First data -------------------------------------------------------------------------------------

INSERT INTO GroupFileConfiguration (fk_Group, FileAccessType, FileConfiguration) VALUES
    (-1, 0, '<FileConfiguration><Path>Data</Path></FileConfiguration>');

INSERT IGNORE INTO ReportType (pk_ReportType, ReportType) VALUES
    (103, 'Case Report'), (104, 'Activity Report'), (108, 'Towed Vehicle Report'), (109, 'Trespass Report'),
    (110, 'Lost Item Report'), (111, 'Citation'), (113, 'BOLO'), (124, 'Follow Up Report'),
    (140, 'Found Item Report'), (149, 'Dispatch Call Report'), (156, 'Parking Permit'),
    (159, 'Workplace Violence Report'), (160, 'Emergency Response Report'), (176, 'Profiling');
-- The case and activity reports have offline pages (CaseReportMainOffline, ActivityReportMainOffline).
UPDATE ReportType SET HasOfflineSupport = 1 WHERE pk_ReportType IN (103, 104);

-- Procedures ---------------------------------------------------------------------

DELIMITER $$

-- UserPermissions.Load: three result sets in this order and column order: the user's groups, the
-- modules of those groups, the roles the user holds in them.
CREATE PROCEDURE UserPermissionsGet(IN fk_User INT)
BEGIN
    SELECT DISTINCT g.pk_Group AS fk_Group, g.`Group`
    FROM GroupMember gm JOIN `Group` g ON g.pk_Group = gm.fk_Group
    WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0 AND g.IsInactive = 0;

    SELECT gmo.fk_Group, gmo.fk_Module AS fk_MemberRoleModule, gmo.IsReader, gmo.IsPrinter, gmo.IsWriter
    FROM GroupModule gmo JOIN `Group` g ON g.pk_Group = gmo.fk_Group
    WHERE g.IsInactive = 0 AND gmo.fk_Group IN
        (SELECT gm.fk_Group FROM GroupMember gm WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0);

    SELECT gm.fk_Group, gmr.fk_Role, TRUE AS IsGrantedRole
    FROM GroupMemberRole gmr JOIN GroupMember gm ON gm.pk_GroupMember = gmr.fk_GroupMember
        JOIN `Group` g ON g.pk_Group = gm.fk_Group
    WHERE gm.fk_Member = fk_User AND gm.IsGroup = 0 AND g.IsInactive = 0;
END$$

-- ZENMERELDropDown with a table name: value and text of the active rows of that lookup table
-- (the table itself, or its hierarchical h_ table), sorted by text. An unknown name gives no rows.
CREATE PROCEDURE DropDownListGet(IN tableName VARCHAR(50))
BEGIN
    DECLARE t VARCHAR(64) DEFAULT NULL;
    SELECT i.TABLE_NAME INTO t FROM information_schema.TABLES i
    WHERE i.TABLE_SCHEMA = DATABASE() AND (i.TABLE_NAME = tableName OR i.TABLE_NAME = CONCAT('h_', tableName))
    ORDER BY i.TABLE_NAME = tableName DESC LIMIT 1;
    IF t IS NULL OR tableName REGEXP '[^A-Za-z0-9_]' THEN
        SELECT NULL AS Value, NULL AS Text FROM DUAL WHERE FALSE;
    ELSE
        SET @dropDownSql = CONCAT('SELECT `pk_', tableName, '` AS Value, `', tableName, '` AS Text FROM `', t,
            '` WHERE IsInactive = 0 ORDER BY `', tableName, '`');
        PREPARE dropDownStatement FROM @dropDownSql;
        EXECUTE dropDownStatement;
        DEALLOCATE PREPARE dropDownStatement;
    END IF;
END$$

-- HierarchialParentItem: the tree item a group's or a report's trees start from.
CREATE PROCEDURE GroupLocationParentGet(IN fk_Group INT)
BEGIN
    SELECT g.fk_ParentLocation FROM `Group` g WHERE g.pk_Group = fk_Group;
END$$

CREATE PROCEDURE GroupIncidentTypeParentGet(IN fk_Group INT)
BEGIN
    SELECT g.fk_ParentIncidentType FROM `Group` g WHERE g.pk_Group = fk_Group;
END$$

CREATE PROCEDURE ReportLocationParentGet(IN pk_Report CHAR(36))
BEGIN
    SELECT g.fk_ParentLocation FROM Report r JOIN `Group` g ON g.pk_Group = r.fk_Group WHERE r.pk_Report = pk_Report;
END$$

CREATE PROCEDURE ReportNameGet(IN pk_ReportType INT)
BEGIN
    SELECT t.ReportType FROM ReportType t WHERE t.pk_ReportType = pk_ReportType;
END$$

CREATE PROCEDURE ReportTypeOfflineSupportGet(IN pk_ReportType INT)
BEGIN
    SELECT t.HasOfflineSupport FROM ReportType t WHERE t.pk_ReportType = pk_ReportType;
END$$

-- ZENMERELPermissions.GetAllUsersByRolePermission: users holding the role in the group, or with
-- group 0 in any group.
CREATE PROCEDURE UsersByRolePermissionList(IN fk_Role INT, IN fk_Group INT)
BEGIN
    SELECT DISTINCT u.pk_User AS fk_Member, u.`User` AS UserName
    FROM GroupMemberRole gmr JOIN GroupMember gm ON gm.pk_GroupMember = gmr.fk_GroupMember
        JOIN `User` u ON u.pk_User = gm.fk_Member
    WHERE gmr.fk_Role = fk_Role AND gm.IsGroup = 0 AND u.IsInactive = 0
        AND (IFNULL(fk_Group, 0) = 0 OR gm.fk_Group = fk_Group);
END$$

-- ZENMERELGlobals.getDocumentManagerObject: the group's store, else the default (group -1).
CREATE PROCEDURE GroupFileConfigurationGet(IN fk_Group INT)
BEGIN
    SELECT c.FileAccessType, c.FileConfiguration FROM GroupFileConfiguration c
    WHERE c.fk_Group = fk_Group OR c.fk_Group = -1
    ORDER BY c.fk_Group = -1 LIMIT 1;
END$$

DELIMITER ;
