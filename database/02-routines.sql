-- ---------------------------------------------------------------------------------------------
-- Stored routines the Control Center calls. Their bodies are worked out from the callers (named
-- above each routine) and from the tables they touch:
--   mastergroups.Parents / Children  ",1,4," lists of ancestor / descendant group ids,
--   mastergroups.FullName            parent FullName & "." & Name (frmMain.TreeEdit.vb),
--   subgroups                        the computers put in a group by hand,
--   subgroupwchildren                the computers of a group and of all groups below it,
--   usersec                          one row per user, client and computer the user may reach
--                                    (ComputerID 0 for a client without computers),
--   users.ClientID                   comma list of the user's class ids (frmUsers.LoadAndSave.vb),
--   clients.Permissions              PermID of the client's rows in permissions (ClassID, bits),
--   searches                         result rows (SearchID = sensorchecks.SensID, ComputerID),
--   commands                         the queue the agents poll (Status 0 = waiting).
-- ---------------------------------------------------------------------------------------------
DELIMITER //

DROP FUNCTION IF EXISTS `f_username`//
-- modAlerts.vb, modMaintenanceWindows.vb: Last_User=f_username(), the account of the session.
CREATE FUNCTION `f_username`() RETURNS VARCHAR(255) NOT DETERMINISTIC NO SQL
  RETURN SUBSTRING_INDEX(USER(), '@', 1)//

DROP FUNCTION IF EXISTS `f_GroupFullName`//
-- frmMain.RenameAndGroups.vb, frmMain.GroupsDragDrop.vb: mastergroups.fullname=f_GroupFullName(GroupID) after a group is
-- moved. The full name is the names from the root down, joined by ".".
CREATE FUNCTION `f_GroupFullName`(p_gid INT) RETURNS VARCHAR(255) READS SQL DATA
BEGIN
  DECLARE fullName VARCHAR(255) DEFAULT NULL;
  DECLARE groupName VARCHAR(255);
  DECLARE nextId INT DEFAULT p_gid;
  DECLARE steps INT DEFAULT 0;
  WHILE nextId > 0 AND steps < 100 DO
    SET groupName = NULL;
    SELECT `Name`, `ParentID` INTO groupName, nextId FROM `mastergroups` WHERE `GroupID` = nextId LIMIT 1;
    IF groupName IS NULL THEN
      SET nextId = 0;
    ELSE
      SET fullName = IF(fullName IS NULL, groupName, CONCAT(groupName, '.', fullName));
    END IF;
    SET steps = steps + 1;
  END WHILE;
  RETURN IFNULL(fullName, '');
END//

DROP PROCEDURE IF EXISTS `sp_FixMasterGroups`//
-- frmMain.GroupsDragDrop.vb: after a member is added to group gid (INSERT IGNORE INTO subGroups /
-- subGroupsNetworkDevices / subGroupsContacts), call sp_FixMasterGroups(gid, computer, device,
-- contact) with 0 in the unused positions. The member is made part of the group and, for a
-- computer, of every ancestor's subgroupwchildren.
-- (frmGroupPicker.vb calls it with two values; a procedure has one arity, and the four-value
-- callers are the ones in the program's tree.)
CREATE PROCEDURE `sp_FixMasterGroups`(IN p_gid INT, IN p_computerId INT, IN p_deviceId INT, IN p_contactId INT)
BEGIN
  DECLARE groupList TEXT;
  SELECT CONCAT(TRIM(BOTH ',' FROM `Parents`), ',', `GroupID`) INTO groupList
    FROM `mastergroups` WHERE `GroupID` = p_gid LIMIT 1;
  IF groupList IS NOT NULL THEN
    IF p_computerId > 0 THEN
      INSERT IGNORE INTO `subgroups` (`GroupID`, `ComputerID`) VALUES (p_gid, p_computerId);
      INSERT IGNORE INTO `subgroupwchildren` (`GroupID`, `ComputerID`)
        SELECT `GroupID`, p_computerId FROM `mastergroups` WHERE FIND_IN_SET(`GroupID`, groupList);
    END IF;
    IF p_deviceId > 0 THEN
      INSERT IGNORE INTO `subgroupsnetworkdevices` (`groupID`, `deviceID`) VALUES (p_gid, p_deviceId);
    END IF;
    IF p_contactId > 0 THEN
      INSERT IGNORE INTO `subgroupscontacts` (`groupID`, `contactID`) VALUES (p_gid, p_contactId);
    END IF;
  END IF;
END//

DROP PROCEDURE IF EXISTS `sp_setConfig`//
-- frmOutput.RsopTree.vb: CALL sp_setConfig(computerId) for an offline computer, "so every query below
-- reads current settings": the group configuration read there comes from the computer's group
-- memberships (subgroups and the groups above them), which this rebuilds, and from its
-- computerconfig row, which this makes sure exists.
CREATE PROCEDURE `sp_setConfig`(IN p_computerId INT)
BEGIN
  INSERT IGNORE INTO `subgroupwchildren` (`GroupID`, `ComputerID`)
    SELECT DISTINCT mg.`GroupID`, sg.`ComputerID`
      FROM `subgroups` sg
      JOIN `mastergroups` own ON own.`GroupID` = sg.`GroupID`
      JOIN `mastergroups` mg ON mg.`GroupID` = own.`GroupID` OR FIND_IN_SET(mg.`GroupID`, TRIM(BOTH ',' FROM own.`Parents`))
     WHERE sg.`ComputerID` = p_computerId;
  IF EXISTS (SELECT 1 FROM `computers` WHERE `ComputerID` = p_computerId) THEN
    INSERT IGNORE INTO `computerconfig` (`ComputerID`) VALUES (p_computerId);
  END IF;
END//

DROP PROCEDURE IF EXISTS `sp_DeleteGroup`//
-- ViewModels/PatchManagerGroupsViewModel.vb: CALL sp_DeleteGroup(groupId) deletes a group with
-- the groups below it, their members and monitors, and takes them out of their ancestors.
CREATE PROCEDURE `sp_DeleteGroup`(IN p_gid INT)
BEGIN
  DECLARE doomed TEXT;
  DECLARE ancestors TEXT;
  DECLARE item VARCHAR(20);
  DECLARE rest TEXT;
  SELECT CONCAT(TRIM(BOTH ',' FROM `Children`), ',', `GroupID`), TRIM(BOTH ',' FROM `Parents`)
    INTO doomed, ancestors FROM `mastergroups` WHERE `GroupID` = p_gid LIMIT 1;
  IF doomed IS NOT NULL THEN
    SET doomed = TRIM(BOTH ',' FROM doomed);
    -- Computers that stay in an ancestor only through the deleted subtree leave that ancestor.
    DELETE sgwc FROM `subgroupwchildren` sgwc
     WHERE FIND_IN_SET(sgwc.`GroupID`, ancestors)
       AND sgwc.`ComputerID` IN (SELECT `ComputerID` FROM `subgroups` WHERE FIND_IN_SET(`GroupID`, doomed))
       AND NOT EXISTS (SELECT 1 FROM `subgroups` sg JOIN `mastergroups` mg ON mg.`GroupID` = sg.`GroupID`
                        WHERE sg.`ComputerID` = sgwc.`ComputerID` AND NOT FIND_IN_SET(mg.`GroupID`, doomed)
                          AND (mg.`GroupID` = sgwc.`GroupID` OR FIND_IN_SET(sgwc.`GroupID`, TRIM(BOTH ',' FROM mg.`Parents`))));
    DELETE FROM `subgroups` WHERE FIND_IN_SET(`GroupID`, doomed);
    DELETE FROM `subgroupwchildren` WHERE FIND_IN_SET(`GroupID`, doomed);
    DELETE FROM `subgroupscontacts` WHERE FIND_IN_SET(`groupID`, doomed);
    DELETE FROM `subgroupsnetworkdevices` WHERE FIND_IN_SET(`groupID`, doomed);
    DELETE FROM `groupagents` WHERE FIND_IN_SET(`GroupID`, doomed);
    DELETE FROM `groupdagents` WHERE FIND_IN_SET(`GroupID`, doomed);
    DELETE FROM `mastergroups` WHERE FIND_IN_SET(`GroupID`, doomed);
    SET rest = doomed;
    WHILE rest <> '' DO
      SET item = SUBSTRING_INDEX(rest, ',', 1);
      SET rest = IF(LOCATE(',', rest) > 0, SUBSTRING(rest, LOCATE(',', rest) + 1), '');
      UPDATE `mastergroups` SET `Children` = REPLACE(`Children`, CONCAT(',', item, ','), ',')
       WHERE FIND_IN_SET(`GroupID`, ancestors);
    END WHILE;
    INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');
  END IF;
END//

DROP PROCEDURE IF EXISTS `sp_ResetCommand`//
-- frmConsole.vb: call sp_ResetCommand(cmdId) when a redirector command could not be finished:
-- the command goes back to waiting, as modTunnels.vb does with "Set Status=0".
CREATE PROCEDURE `sp_ResetCommand`(IN p_cmd INT)
BEGIN
  UPDATE `commands` SET `Status` = 0, `output` = NULL WHERE `CmdID` = p_cmd;
END//

DROP PROCEDURE IF EXISTS `sp_UpdateUserSec`//
-- 003_EvvaLinData MySQLDBContext.UpdateUserSec: CALL sp_UpdateUserSec(?id) rebuilds the user's
-- usersec rows: each client granted to one of the user's classes (permissions rows of the
-- client's PermID), with each of its computers, the permission being the BIT_OR over the classes
-- (clsCache.vb reads client permissions the same way). The user's classes are the comma list in
-- users.ClientID (frmUsers.LoadAndSave.vb saves GetUserGroups() there and lists UserClasses from it).
-- The user's rows of clients that none of the classes grant stay, with the computers of those
-- clients: the no-client row that lets the first user sign in (modMain.StartMe stops a user
-- without usersec rows) and the row frmClients.SaveAndMenus.vb gives the maker of a new client.
CREATE PROCEDURE `sp_UpdateUserSec`(IN p_userId INT)
BEGIN
  DECLARE classes VARCHAR(255);
  SELECT REPLACE(TRIM(BOTH ',' FROM `ClientID`), ' ', '') INTO classes FROM `users` WHERE `UserID` = p_userId LIMIT 1;
  DELETE FROM `usersec` WHERE `UserID` = p_userId AND (`ComputerID` > 0 OR `ClientID` IN
    (SELECT cl.`ClientID` FROM `clients` cl JOIN `permissions` p ON p.`PermID` = cl.`Permissions` WHERE FIND_IN_SET(p.`ClassID`, classes)));
  INSERT INTO `usersec` (`UserID`, `ClientID`, `ComputerID`, `Permission`)
    SELECT p_userId, co.`ClientID`, co.`ComputerID`, us.`Permission`
      FROM `usersec` us JOIN `computers` co ON co.`ClientID` = us.`ClientID`
     WHERE us.`UserID` = p_userId AND us.`ComputerID` = 0 AND us.`ClientID` > 0;
  IF classes IS NOT NULL AND classes <> '' THEN
    INSERT INTO `usersec` (`UserID`, `ClientID`, `ComputerID`, `Permission`)
      SELECT p_userId, cl.`ClientID`, IFNULL(co.`ComputerID`, 0), p.`perm`
        FROM `clients` cl
        JOIN (SELECT `PermID`, BIT_OR(`Permission`) AS `perm` FROM `permissions`
               WHERE FIND_IN_SET(`ClassID`, classes) GROUP BY `PermID`) p ON p.`PermID` = cl.`Permissions`
        LEFT JOIN `computers` co ON co.`ClientID` = cl.`ClientID`;
  END IF;
END//

-- Commands/Computer/HelperMethods.vb: call sp_RunCommand{Search,Group,Client,Location}(id,
-- commandId, args, userId) queues the command for each computer of the target that the user may
-- reach (usersec), the same set ForceRemoteAgentUpdateCommand selects for the four target types.
DROP PROCEDURE IF EXISTS `sp_RunCommandGroup`//
CREATE PROCEDURE `sp_RunCommandGroup`(IN p_gid INT, IN p_cmd INT, IN p_args TEXT, IN p_uid INT)
BEGIN
  INSERT INTO `commands` (`ComputerID`, `Command`, `Parameters`, `Status`)
    SELECT DISTINCT co.`ComputerID`, p_cmd, IFNULL(p_args, ''), 0
      FROM `computers` co JOIN `usersec` us ON us.`ComputerID` = co.`ComputerID` AND us.`UserID` = p_uid
     WHERE co.`ComputerID` IN (SELECT `ComputerID` FROM `subgroupwchildren` WHERE `GroupID` = p_gid);
END//

DROP PROCEDURE IF EXISTS `sp_RunCommandClient`//
CREATE PROCEDURE `sp_RunCommandClient`(IN p_cid INT, IN p_cmd INT, IN p_args TEXT, IN p_uid INT)
BEGIN
  INSERT INTO `commands` (`ComputerID`, `Command`, `Parameters`, `Status`)
    SELECT DISTINCT co.`ComputerID`, p_cmd, IFNULL(p_args, ''), 0
      FROM `computers` co JOIN `usersec` us ON us.`ComputerID` = co.`ComputerID` AND us.`UserID` = p_uid
     WHERE co.`ClientID` = p_cid;
END//

DROP PROCEDURE IF EXISTS `sp_RunCommandLocation`//
CREATE PROCEDURE `sp_RunCommandLocation`(IN p_lid INT, IN p_cmd INT, IN p_args TEXT, IN p_uid INT)
BEGIN
  INSERT INTO `commands` (`ComputerID`, `Command`, `Parameters`, `Status`)
    SELECT DISTINCT co.`ComputerID`, p_cmd, IFNULL(p_args, ''), 0
      FROM `computers` co JOIN `usersec` us ON us.`ComputerID` = co.`ComputerID` AND us.`UserID` = p_uid
     WHERE co.`LocationID` = p_lid;
END//

DROP PROCEDURE IF EXISTS `sp_RunCommandSearch`//
CREATE PROCEDURE `sp_RunCommandSearch`(IN p_sid INT, IN p_cmd INT, IN p_args TEXT, IN p_uid INT)
BEGIN
  INSERT INTO `commands` (`ComputerID`, `Command`, `Parameters`, `Status`)
    SELECT DISTINCT co.`ComputerID`, p_cmd, IFNULL(p_args, ''), 0
      FROM `computers` co JOIN `usersec` us ON us.`ComputerID` = co.`ComputerID` AND us.`UserID` = p_uid
     WHERE co.`ComputerID` IN (SELECT `ComputerID` FROM `searches` WHERE `SearchID` = p_sid);
END//

DROP PROCEDURE IF EXISTS `sp_insert_ind_data`//
-- IndicatorService.vb: one call per finished activity, in a batch that first sets @ind_configId,
-- @ind_connId, @ind_sessId and ends with SELECT of the three. An unknown (0) config or connection
-- is looked up or created here and the session variables are set to it, so the next flush sends
-- them. Times are milliseconds or NULL.
CREATE PROCEDURE `sp_insert_ind_data`(IN p_configId INT, IN p_computerIdentifier VARCHAR(255), IN p_wpfRenderScore INT,
    IN p_controlCenterVersion VARCHAR(255), IN p_userId INT, IN p_connId INT, IN p_sessId VARCHAR(255),
    IN p_localIp VARCHAR(255), IN p_externalIp VARCHAR(255), IN p_tzOffset INT, IN p_activityId BIGINT, IN p_what INT,
    IN p_initiatedMs BIGINT, IN p_openMs BIGINT, IN p_loadCompleteMs BIGINT, IN p_tagText VARCHAR(255))
BEGIN
  DECLARE cfg INT DEFAULT NULL;
  DECLARE con INT DEFAULT NULL;
  SELECT `ConfigID` INTO cfg FROM `ind_config` WHERE `ConfigID` = IFNULL(p_configId, 0) LIMIT 1;
  IF cfg IS NULL THEN
    SELECT `ConfigID` INTO cfg FROM `ind_config` WHERE `ComputerIdentifier` = p_computerIdentifier
       AND `WPFRenderScore` = p_wpfRenderScore AND `ControlCenterVersion` = p_controlCenterVersion
       AND `UserID` = p_userId LIMIT 1;
  END IF;
  IF cfg IS NULL THEN
    INSERT INTO `ind_config` (`ComputerIdentifier`, `WPFRenderScore`, `ControlCenterVersion`, `UserID`)
      VALUES (p_computerIdentifier, p_wpfRenderScore, p_controlCenterVersion, p_userId);
    SET cfg = LAST_INSERT_ID();
  END IF;
  IF IFNULL(p_sessId, '') = '' THEN
    SET p_sessId = UUID();
  END IF;
  SELECT `ConnectionID` INTO con FROM `ind_connection` WHERE `ConnectionID` = IFNULL(p_connId, 0) AND `ConfigID` = cfg LIMIT 1;
  IF con IS NULL THEN
    INSERT INTO `ind_connection` (`ConfigID`, `SessionIdentifier`, `LocalIP`, `ExternalIP`, `TZOffset`)
      VALUES (cfg, p_sessId, p_localIp, p_externalIp, p_tzOffset);
    SET con = LAST_INSERT_ID();
  END IF;
  INSERT INTO `ind_data` (`ActivityId`, `ConnectionId`, `SessionIdentifier`, `What`, `Initiated`, `Open`, `LoadComplete`, `Tag`)
    VALUES (p_activityId, con, p_sessId, p_what, p_initiatedMs, p_openMs, p_loadCompleteMs, IFNULL(p_tagText, ''));
  SET @ind_configId = cfg, @ind_connId = con, @ind_sessId = p_sessId;
END//

-- frmDataMine.FillArea.vb: call sp_<Kind>SimpleSearch(text, page, pageSize, userId). Column 0 is the id
-- (the list item's tag), column 1 the item text, the next ones its sub items; Clients is checked
-- against objCache.Clients on column 0, Tickets and Passwords on column 6, Product keys on
-- column 7, Locations on column 9. Only rows of clients/computers in the user's usersec are
-- returned; page 1 is the first pageSize rows. A page below 1 is an error: the caller steps back
-- a page from an empty one, but not below page 1.
DROP PROCEDURE IF EXISTS `sp_ComputerSimpleSearch`//
CREATE PROCEDURE `sp_ComputerSimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT co.`ComputerID`, co.`Name`, cl.`Name` AS `Client`, lo.`Name` AS `Location`, co.`Domain`, co.`Username`,
         co.`LastUserName`, co.`OS`, co.`Version`, co.`LocalAddress`, co.`RouterAddress`, co.`MAC`,
         co.`LastContact`, co.`UpTime`, co.`Serial`, co.`AssetTag`, co.`BiosMFG`, co.`BiosName`,
         co.`Processors`, co.`TotalMemory`, co.`VirusScanner`, co.`Comment`, co.`ClientID`
    FROM `computers` co
    JOIN (SELECT DISTINCT `ComputerID` FROM `usersec` WHERE `UserID` = p_uid) us ON us.`ComputerID` = co.`ComputerID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = co.`ClientID`
    LEFT JOIN `locations` lo ON lo.`LocationID` = co.`LocationID`
   WHERE co.`Name` LIKE CONCAT('%', p_s, '%') OR co.`Username` LIKE CONCAT('%', p_s, '%')
      OR co.`LastUserName` LIKE CONCAT('%', p_s, '%') OR co.`Domain` LIKE CONCAT('%', p_s, '%')
      OR co.`LocalAddress` LIKE CONCAT('%', p_s, '%') OR co.`MAC` LIKE CONCAT('%', p_s, '%')
      OR co.`Serial` LIKE CONCAT('%', p_s, '%') OR co.`AssetTag` LIKE CONCAT('%', p_s, '%')
      OR co.`Comment` LIKE CONCAT('%', p_s, '%') OR cl.`Name` LIKE CONCAT('%', p_s, '%')
   ORDER BY co.`Name`, co.`ComputerID`
   LIMIT skipRows, takeRows;
END//

DROP PROCEDURE IF EXISTS `sp_ComputerFastSimpleSearch`//
-- The fast search matches the name and addresses only.
CREATE PROCEDURE `sp_ComputerFastSimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT co.`ComputerID`, co.`Name`, cl.`Name` AS `Client`, lo.`Name` AS `Location`, co.`Domain`, co.`Username`,
         co.`LastUserName`, co.`OS`, co.`Version`, co.`LocalAddress`, co.`RouterAddress`, co.`MAC`,
         co.`LastContact`, co.`UpTime`, co.`Serial`, co.`AssetTag`, co.`BiosMFG`, co.`BiosName`,
         co.`Processors`, co.`TotalMemory`, co.`VirusScanner`, co.`Comment`, co.`ClientID`
    FROM `computers` co
    JOIN (SELECT DISTINCT `ComputerID` FROM `usersec` WHERE `UserID` = p_uid) us ON us.`ComputerID` = co.`ComputerID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = co.`ClientID`
    LEFT JOIN `locations` lo ON lo.`LocationID` = co.`LocationID`
   WHERE co.`Name` LIKE CONCAT(p_s, '%') OR co.`LocalAddress` LIKE CONCAT(p_s, '%') OR co.`RouterAddress` LIKE CONCAT(p_s, '%')
   ORDER BY co.`Name`, co.`ComputerID`
   LIMIT skipRows, takeRows;
END//

DROP PROCEDURE IF EXISTS `sp_ClientSimpleSearch`//
CREATE PROCEDURE `sp_ClientSimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT cl.`ClientID`, cl.`Name`, cl.`Company`, cl.`FirstName`, cl.`LastName`, cl.`Phone`, cl.`Fax`,
         cl.`Address1`, cl.`Address2`, cl.`City`, cl.`State`, cl.`Zip`
    FROM `clients` cl
    JOIN (SELECT DISTINCT `ClientID` FROM `usersec` WHERE `UserID` = p_uid) us ON us.`ClientID` = cl.`ClientID`
   WHERE cl.`Name` LIKE CONCAT('%', p_s, '%') OR cl.`Company` LIKE CONCAT('%', p_s, '%')
      OR cl.`FirstName` LIKE CONCAT('%', p_s, '%') OR cl.`LastName` LIKE CONCAT('%', p_s, '%')
      OR cl.`Phone` LIKE CONCAT('%', p_s, '%') OR cl.`City` LIKE CONCAT('%', p_s, '%')
   ORDER BY cl.`Name`, cl.`ClientID`
   LIMIT skipRows, takeRows;
END//

DROP PROCEDURE IF EXISTS `sp_ContactSimpleSearch`//
CREATE PROCEDURE `sp_ContactSimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT ct.`ContactID`, CONCAT(ct.`FirstName`, ' ', ct.`LastName`) AS `Name`, cl.`Name` AS `Client`,
         lo.`Name` AS `Location`, ct.`Email`, ct.`Phone`, ct.`cell`, ct.`Pager`, ct.`Fax`, ct.`Address1`,
         ct.`address2`, ct.`City`, ct.`State`, ct.`Zip`, ct.`msn`, ct.`aim`, ct.`icq`, ct.`NetBiosName`
    FROM `contacts` ct
    JOIN (SELECT DISTINCT `ClientID` FROM `usersec` WHERE `UserID` = p_uid) us ON us.`ClientID` = ct.`ClientID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = ct.`ClientID`
    LEFT JOIN `locations` lo ON lo.`LocationID` = ct.`LocationID`
   WHERE ct.`FirstName` LIKE CONCAT('%', p_s, '%') OR ct.`LastName` LIKE CONCAT('%', p_s, '%')
      OR ct.`Email` LIKE CONCAT('%', p_s, '%') OR ct.`Phone` LIKE CONCAT('%', p_s, '%')
      OR ct.`cell` LIKE CONCAT('%', p_s, '%') OR cl.`Name` LIKE CONCAT('%', p_s, '%')
   ORDER BY ct.`LastName`, ct.`FirstName`, ct.`ContactID`
   LIMIT skipRows, takeRows;
END//

DROP PROCEDURE IF EXISTS `sp_LocationSimpleSearch`//
CREATE PROCEDURE `sp_LocationSimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT lo.`LocationID`, lo.`Name`, cl.`Name` AS `Client`, lo.`Address`, lo.`City`, lo.`State`, lo.`Zip`,
         lo.`Phone`, lo.`Fax`, lo.`ClientID`
    FROM `locations` lo
    JOIN (SELECT DISTINCT `ClientID` FROM `usersec` WHERE `UserID` = p_uid) us ON us.`ClientID` = lo.`ClientID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = lo.`ClientID`
   WHERE lo.`Name` LIKE CONCAT('%', p_s, '%') OR lo.`Address` LIKE CONCAT('%', p_s, '%')
      OR lo.`City` LIKE CONCAT('%', p_s, '%') OR lo.`Phone` LIKE CONCAT('%', p_s, '%')
      OR cl.`Name` LIKE CONCAT('%', p_s, '%')
   ORDER BY lo.`Name`, lo.`LocationID`
   LIMIT skipRows, takeRows;
END//

DROP PROCEDURE IF EXISTS `sp_TicketSimpleSearch`//
CREATE PROCEDURE `sp_TicketSimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT DISTINCT tk.`TicketID`, tk.`Subject`, cl.`Name` AS `Client`, co.`Name` AS `Computer`, tk.`Status`,
         tk.`StartedDate`, tk.`ClientID`
    FROM `tickets` tk
    JOIN `usersec` us ON us.`UserID` = p_uid AND us.`ClientID` = tk.`ClientID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = tk.`ClientID`
    LEFT JOIN `computers` co ON co.`ComputerID` = tk.`ComputerID`
   WHERE tk.`Subject` LIKE CONCAT('%', p_s, '%') OR tk.`TicketID` = p_s OR tk.`RequestorEmail` LIKE CONCAT('%', p_s, '%')
      OR cl.`Name` LIKE CONCAT('%', p_s, '%') OR co.`Name` LIKE CONCAT('%', p_s, '%')
   ORDER BY tk.`TicketID` DESC
   LIMIT skipRows, takeRows;
END//

DROP PROCEDURE IF EXISTS `sp_ProductKeySimpleSearch`//
CREATE PROCEDURE `sp_ProductKeySimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT DISTINCT pk.`ID`, pk.`ProductName`, pk.`License`, pk.`Serial`, cl.`Name` AS `Client`,
         co.`Name` AS `Computer`, pk.`ExpireDate`, pk.`ClientID`
    FROM `productkeys` pk
    JOIN `usersec` us ON us.`UserID` = p_uid AND us.`ClientID` = pk.`ClientID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = pk.`ClientID`
    LEFT JOIN `computers` co ON co.`ComputerID` = pk.`ComputerID`
   WHERE pk.`ProductName` LIKE CONCAT('%', p_s, '%') OR pk.`License` LIKE CONCAT('%', p_s, '%')
      OR pk.`Serial` LIKE CONCAT('%', p_s, '%') OR cl.`Name` LIKE CONCAT('%', p_s, '%')
   ORDER BY pk.`ProductName`, pk.`ID`
   LIMIT skipRows, takeRows;
END//

DROP PROCEDURE IF EXISTS `sp_PasswordSimpleSearch`//
-- The stored password itself is not returned.
CREATE PROCEDURE `sp_PasswordSimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT DISTINCT pw.`PasswordID`, pw.`Title`, pw.`Username`, pw.`URL`, cl.`Name` AS `Client`,
         lo.`Name` AS `Location`, pw.`ClientID`
    FROM `passwords` pw
    JOIN `usersec` us ON us.`UserID` = p_uid AND us.`ClientID` = pw.`ClientID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = pw.`ClientID`
    LEFT JOIN `locations` lo ON lo.`LocationID` = pw.`LocationID`
   WHERE pw.`Title` LIKE CONCAT('%', p_s, '%') OR pw.`Username` LIKE CONCAT('%', p_s, '%')
      OR pw.`URL` LIKE CONCAT('%', p_s, '%') OR cl.`Name` LIKE CONCAT('%', p_s, '%')
   ORDER BY pw.`Title`, pw.`PasswordID`
   LIMIT skipRows, takeRows;
END//

DROP PROCEDURE IF EXISTS `sp_NetworkDeviceSimpleSearch`//
CREATE PROCEDURE `sp_NetworkDeviceSimpleSearch`(IN p_s VARCHAR(255), IN p_pg INT, IN p_sz INT, IN p_uid INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(p_pg, 1), 1) - 1) * GREATEST(IFNULL(p_sz, 0), 0);
  DECLARE takeRows INT DEFAULT GREATEST(IFNULL(p_sz, 0), 0);
  IF p_pg < 1 THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'There is no page before page 1'; END IF;
  SELECT DISTINCT nd.`DeviceID`, nd.`Name`, nd.`IPAddress`, nd.`MAC`, nd.`ManufacturerName`, nd.`ModelName`,
         lo.`Name` AS `Location`, cl.`Name` AS `Client`, nd.`LastContact`
    FROM `networkdevices` nd
    JOIN `locations` lo ON lo.`LocationID` = nd.`LocationID`
    JOIN `usersec` us ON us.`UserID` = p_uid AND us.`ClientID` = lo.`ClientID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = lo.`ClientID`
   WHERE nd.`Name` LIKE CONCAT('%', p_s, '%') OR nd.`IPAddress` LIKE CONCAT('%', p_s, '%')
      OR nd.`MAC` LIKE CONCAT('%', p_s, '%') OR nd.`ManufacturerName` LIKE CONCAT('%', p_s, '%')
      OR nd.`ModelName` LIKE CONCAT('%', p_s, '%')
   ORDER BY nd.`Name`, nd.`DeviceID`
   LIMIT skipRows, takeRows;
END//


-- The dates of cachecontrol (clsCache.ReloadCache reloads a part of the cache when its date in the
-- database is newer than the one it loaded): the database moves a table's date when its rows
-- change, as the product's server does, so that what a console saves reaches every console's
-- cache. Computers and locations count for the permissions too (clsCache rebuilds them, and
-- with them the locations a user may reach) when they come, go or move.
CREATE TRIGGER `customcommands_ai_cache` AFTER INSERT ON `customcommands` FOR EACH ROW UPDATE `cachecontrol` SET `CCommands` = NOW(6)//
CREATE TRIGGER `customcommands_au_cache` AFTER UPDATE ON `customcommands` FOR EACH ROW UPDATE `cachecontrol` SET `CCommands` = NOW(6)//
CREATE TRIGGER `customcommands_ad_cache` AFTER DELETE ON `customcommands` FOR EACH ROW UPDATE `cachecontrol` SET `CCommands` = NOW(6)//
CREATE TRIGGER `remotecommands_ai_cache` AFTER INSERT ON `remotecommands` FOR EACH ROW UPDATE `cachecontrol` SET `RemoteCommands` = NOW(6)//
CREATE TRIGGER `remotecommands_au_cache` AFTER UPDATE ON `remotecommands` FOR EACH ROW UPDATE `cachecontrol` SET `RemoteCommands` = NOW(6)//
CREATE TRIGGER `remotecommands_ad_cache` AFTER DELETE ON `remotecommands` FOR EACH ROW UPDATE `cachecontrol` SET `RemoteCommands` = NOW(6)//
CREATE TRIGGER `auditactions_ai_cache` AFTER INSERT ON `auditactions` FOR EACH ROW UPDATE `cachecontrol` SET `AuditActions` = NOW(6)//
CREATE TRIGGER `auditactions_au_cache` AFTER UPDATE ON `auditactions` FOR EACH ROW UPDATE `cachecontrol` SET `AuditActions` = NOW(6)//
CREATE TRIGGER `auditactions_ad_cache` AFTER DELETE ON `auditactions` FOR EACH ROW UPDATE `cachecontrol` SET `AuditActions` = NOW(6)//
CREATE TRIGGER `permissions_ai_cache` AFTER INSERT ON `permissions` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `permissions_au_cache` AFTER UPDATE ON `permissions` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `permissions_ad_cache` AFTER DELETE ON `permissions` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `usersec_ai_cache` AFTER INSERT ON `usersec` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `usersec_au_cache` AFTER UPDATE ON `usersec` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `usersec_ad_cache` AFTER DELETE ON `usersec` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `userclasses_ai_cache` AFTER INSERT ON `userclasses` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `userclasses_au_cache` AFTER UPDATE ON `userclasses` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `userclasses_ad_cache` AFTER DELETE ON `userclasses` FOR EACH ROW UPDATE `cachecontrol` SET `Permissions` = NOW(6)//
CREATE TRIGGER `userfolders_ai_cache` AFTER INSERT ON `userfolders` FOR EACH ROW UPDATE `cachecontrol` SET `Userfolders` = NOW(6)//
CREATE TRIGGER `userfolders_au_cache` AFTER UPDATE ON `userfolders` FOR EACH ROW UPDATE `cachecontrol` SET `Userfolders` = NOW(6)//
CREATE TRIGGER `userfolders_ad_cache` AFTER DELETE ON `userfolders` FOR EACH ROW UPDATE `cachecontrol` SET `Userfolders` = NOW(6)//
CREATE TRIGGER `dataviews_ai_cache` AFTER INSERT ON `dataviews` FOR EACH ROW UPDATE `cachecontrol` SET `Dataviews` = NOW(6)//
CREATE TRIGGER `dataviews_au_cache` AFTER UPDATE ON `dataviews` FOR EACH ROW UPDATE `cachecontrol` SET `Dataviews` = NOW(6)//
CREATE TRIGGER `dataviews_ad_cache` AFTER DELETE ON `dataviews` FOR EACH ROW UPDATE `cachecontrol` SET `Dataviews` = NOW(6)//
CREATE TRIGGER `dataviewfolders_ai_cache` AFTER INSERT ON `dataviewfolders` FOR EACH ROW UPDATE `cachecontrol` SET `DataViewFolders` = NOW(6)//
CREATE TRIGGER `dataviewfolders_au_cache` AFTER UPDATE ON `dataviewfolders` FOR EACH ROW UPDATE `cachecontrol` SET `DataViewFolders` = NOW(6)//
CREATE TRIGGER `dataviewfolders_ad_cache` AFTER DELETE ON `dataviewfolders` FOR EACH ROW UPDATE `cachecontrol` SET `DataViewFolders` = NOW(6)//
CREATE TRIGGER `reports_ai_cache` AFTER INSERT ON `reports` FOR EACH ROW UPDATE `cachecontrol` SET `Reports` = NOW(6)//
CREATE TRIGGER `reports_au_cache` AFTER UPDATE ON `reports` FOR EACH ROW UPDATE `cachecontrol` SET `Reports` = NOW(6)//
CREATE TRIGGER `reports_ad_cache` AFTER DELETE ON `reports` FOR EACH ROW UPDATE `cachecontrol` SET `Reports` = NOW(6)//
CREATE TRIGGER `reportfolders_ai_cache` AFTER INSERT ON `reportfolders` FOR EACH ROW UPDATE `cachecontrol` SET `ReportFolders` = NOW(6)//
CREATE TRIGGER `reportfolders_au_cache` AFTER UPDATE ON `reportfolders` FOR EACH ROW UPDATE `cachecontrol` SET `ReportFolders` = NOW(6)//
CREATE TRIGGER `reportfolders_ad_cache` AFTER DELETE ON `reportfolders` FOR EACH ROW UPDATE `cachecontrol` SET `ReportFolders` = NOW(6)//
CREATE TRIGGER `custommenus_ai_cache` AFTER INSERT ON `custommenus` FOR EACH ROW UPDATE `cachecontrol` SET `CMenus` = NOW(6)//
CREATE TRIGGER `custommenus_au_cache` AFTER UPDATE ON `custommenus` FOR EACH ROW UPDATE `cachecontrol` SET `CMenus` = NOW(6)//
CREATE TRIGGER `custommenus_ad_cache` AFTER DELETE ON `custommenus` FOR EACH ROW UPDATE `cachecontrol` SET `CMenus` = NOW(6)//
CREATE TRIGGER `sensorchecks_ai_cache` AFTER INSERT ON `sensorchecks` FOR EACH ROW UPDATE `cachecontrol` SET `SensorChecks` = NOW(6)//
CREATE TRIGGER `sensorchecks_au_cache` AFTER UPDATE ON `sensorchecks` FOR EACH ROW UPDATE `cachecontrol` SET `SensorChecks` = NOW(6)//
CREATE TRIGGER `sensorchecks_ad_cache` AFTER DELETE ON `sensorchecks` FOR EACH ROW UPDATE `cachecontrol` SET `SensorChecks` = NOW(6)//
CREATE TRIGGER `links_ai_cache` AFTER INSERT ON `links` FOR EACH ROW UPDATE `cachecontrol` SET `Links` = NOW(6)//
CREATE TRIGGER `links_au_cache` AFTER UPDATE ON `links` FOR EACH ROW UPDATE `cachecontrol` SET `Links` = NOW(6)//
CREATE TRIGGER `links_ad_cache` AFTER DELETE ON `links` FOR EACH ROW UPDATE `cachecontrol` SET `Links` = NOW(6)//
CREATE TRIGGER `schedules_ai_cache` AFTER INSERT ON `schedules` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `schedules_au_cache` AFTER UPDATE ON `schedules` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `schedules_ad_cache` AFTER DELETE ON `schedules` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `alerttemplate_ai_cache` AFTER INSERT ON `alerttemplate` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `alerttemplate_au_cache` AFTER UPDATE ON `alerttemplate` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `alerttemplate_ad_cache` AFTER DELETE ON `alerttemplate` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `maintenancewindow_ai_cache` AFTER INSERT ON `maintenancewindow` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `maintenancewindow_au_cache` AFTER UPDATE ON `maintenancewindow` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `maintenancewindow_ad_cache` AFTER DELETE ON `maintenancewindow` FOR EACH ROW UPDATE `cachecontrol` SET `Schedules` = NOW(6)//
CREATE TRIGGER `templates_ai_cache` AFTER INSERT ON `templates` FOR EACH ROW UPDATE `cachecontrol` SET `Templates` = NOW(6)//
CREATE TRIGGER `templates_au_cache` AFTER UPDATE ON `templates` FOR EACH ROW UPDATE `cachecontrol` SET `Templates` = NOW(6)//
CREATE TRIGGER `templates_ad_cache` AFTER DELETE ON `templates` FOR EACH ROW UPDATE `cachecontrol` SET `Templates` = NOW(6)//
CREATE TRIGGER `extrafield_ai_cache` AFTER INSERT ON `extrafield` FOR EACH ROW UPDATE `cachecontrol` SET `Properties` = NOW(6)//
CREATE TRIGGER `extrafield_au_cache` AFTER UPDATE ON `extrafield` FOR EACH ROW UPDATE `cachecontrol` SET `Properties` = NOW(6)//
CREATE TRIGGER `extrafield_ad_cache` AFTER DELETE ON `extrafield` FOR EACH ROW UPDATE `cachecontrol` SET `Properties` = NOW(6)//
CREATE TRIGGER `users_ai_cache` AFTER INSERT ON `users` FOR EACH ROW UPDATE `cachecontrol` SET `Users` = NOW(6)//
CREATE TRIGGER `users_au_cache` AFTER UPDATE ON `users` FOR EACH ROW UPDATE `cachecontrol` SET `Users` = NOW(6)//
CREATE TRIGGER `users_ad_cache` AFTER DELETE ON `users` FOR EACH ROW UPDATE `cachecontrol` SET `Users` = NOW(6)//
CREATE TRIGGER `config_ai_cache` AFTER INSERT ON `config` FOR EACH ROW UPDATE `cachecontrol` SET `Config` = NOW(6)//
CREATE TRIGGER `config_au_cache` AFTER UPDATE ON `config` FOR EACH ROW UPDATE `cachecontrol` SET `Config` = NOW(6)//
CREATE TRIGGER `config_ad_cache` AFTER DELETE ON `config` FOR EACH ROW UPDATE `cachecontrol` SET `Config` = NOW(6)//
CREATE TRIGGER `configoutlook_ai_cache` AFTER INSERT ON `configoutlook` FOR EACH ROW UPDATE `cachecontrol` SET `ConfigOutlook` = NOW(6)//
CREATE TRIGGER `configoutlook_au_cache` AFTER UPDATE ON `configoutlook` FOR EACH ROW UPDATE `cachecontrol` SET `ConfigOutlook` = NOW(6)//
CREATE TRIGGER `configoutlook_ad_cache` AFTER DELETE ON `configoutlook` FOR EACH ROW UPDATE `cachecontrol` SET `ConfigOutlook` = NOW(6)//
CREATE TRIGGER `controlcenterconfig_ai_cache` AFTER INSERT ON `controlcenterconfig` FOR EACH ROW UPDATE `cachecontrol` SET `ControlCenterConfig` = NOW(6)//
CREATE TRIGGER `controlcenterconfig_au_cache` AFTER UPDATE ON `controlcenterconfig` FOR EACH ROW UPDATE `cachecontrol` SET `ControlCenterConfig` = NOW(6)//
CREATE TRIGGER `controlcenterconfig_ad_cache` AFTER DELETE ON `controlcenterconfig` FOR EACH ROW UPDATE `cachecontrol` SET `ControlCenterConfig` = NOW(6)//
CREATE TRIGGER `ticketpriority_ai_cache` AFTER INSERT ON `ticketpriority` FOR EACH ROW UPDATE `cachecontrol` SET `TicketData` = NOW(6)//
CREATE TRIGGER `ticketpriority_au_cache` AFTER UPDATE ON `ticketpriority` FOR EACH ROW UPDATE `cachecontrol` SET `TicketData` = NOW(6)//
CREATE TRIGGER `ticketpriority_ad_cache` AFTER DELETE ON `ticketpriority` FOR EACH ROW UPDATE `cachecontrol` SET `TicketData` = NOW(6)//
CREATE TRIGGER `ticketdatatypes_ai_cache` AFTER INSERT ON `ticketdatatypes` FOR EACH ROW UPDATE `cachecontrol` SET `TicketData` = NOW(6)//
CREATE TRIGGER `ticketdatatypes_au_cache` AFTER UPDATE ON `ticketdatatypes` FOR EACH ROW UPDATE `cachecontrol` SET `TicketData` = NOW(6)//
CREATE TRIGGER `ticketdatatypes_ad_cache` AFTER DELETE ON `ticketdatatypes` FOR EACH ROW UPDATE `cachecontrol` SET `TicketData` = NOW(6)//
CREATE TRIGGER `infocategory_ai_cache` AFTER INSERT ON `infocategory` FOR EACH ROW UPDATE `cachecontrol` SET `TicketCategory` = NOW(6)//
CREATE TRIGGER `infocategory_au_cache` AFTER UPDATE ON `infocategory` FOR EACH ROW UPDATE `cachecontrol` SET `TicketCategory` = NOW(6)//
CREATE TRIGGER `infocategory_ad_cache` AFTER DELETE ON `infocategory` FOR EACH ROW UPDATE `cachecontrol` SET `TicketCategory` = NOW(6)//
CREATE TRIGGER `timecategory_ai_cache` AFTER INSERT ON `timecategory` FOR EACH ROW UPDATE `cachecontrol` SET `TimeCategory` = NOW(6)//
CREATE TRIGGER `timecategory_au_cache` AFTER UPDATE ON `timecategory` FOR EACH ROW UPDATE `cachecontrol` SET `TimeCategory` = NOW(6)//
CREATE TRIGGER `timecategory_ad_cache` AFTER DELETE ON `timecategory` FOR EACH ROW UPDATE `cachecontrol` SET `TimeCategory` = NOW(6)//
CREATE TRIGGER `functions_ai_cache` AFTER INSERT ON `functions` FOR EACH ROW UPDATE `cachecontrol` SET `Functions` = NOW(6)//
CREATE TRIGGER `functions_au_cache` AFTER UPDATE ON `functions` FOR EACH ROW UPDATE `cachecontrol` SET `Functions` = NOW(6)//
CREATE TRIGGER `functions_ad_cache` AFTER DELETE ON `functions` FOR EACH ROW UPDATE `cachecontrol` SET `Functions` = NOW(6)//
CREATE TRIGGER `redirectors_ai_cache` AFTER INSERT ON `redirectors` FOR EACH ROW UPDATE `cachecontrol` SET `Redirectors` = NOW(6)//
CREATE TRIGGER `redirectors_au_cache` AFTER UPDATE ON `redirectors` FOR EACH ROW UPDATE `cachecontrol` SET `Redirectors` = NOW(6)//
CREATE TRIGGER `redirectors_ad_cache` AFTER DELETE ON `redirectors` FOR EACH ROW UPDATE `cachecontrol` SET `Redirectors` = NOW(6)//
CREATE TRIGGER `availableapps_ai_cache` AFTER INSERT ON `availableapps` FOR EACH ROW UPDATE `cachecontrol` SET `Apps` = NOW(6)//
CREATE TRIGGER `availableapps_au_cache` AFTER UPDATE ON `availableapps` FOR EACH ROW UPDATE `cachecontrol` SET `Apps` = NOW(6)//
CREATE TRIGGER `availableapps_ad_cache` AFTER DELETE ON `availableapps` FOR EACH ROW UPDATE `cachecontrol` SET `Apps` = NOW(6)//
CREATE TRIGGER `virusscanners_ai_cache` AFTER INSERT ON `virusscanners` FOR EACH ROW UPDATE `cachecontrol` SET `VirusScanners` = NOW(6)//
CREATE TRIGGER `virusscanners_au_cache` AFTER UPDATE ON `virusscanners` FOR EACH ROW UPDATE `cachecontrol` SET `VirusScanners` = NOW(6)//
CREATE TRIGGER `virusscanners_ad_cache` AFTER DELETE ON `virusscanners` FOR EACH ROW UPDATE `cachecontrol` SET `VirusScanners` = NOW(6)//
CREATE TRIGGER `contacts_ai_cache` AFTER INSERT ON `contacts` FOR EACH ROW UPDATE `cachecontrol` SET `Contacts` = NOW(6)//
CREATE TRIGGER `contacts_au_cache` AFTER UPDATE ON `contacts` FOR EACH ROW UPDATE `cachecontrol` SET `Contacts` = NOW(6)//
CREATE TRIGGER `contacts_ad_cache` AFTER DELETE ON `contacts` FOR EACH ROW UPDATE `cachecontrol` SET `Contacts` = NOW(6)//
CREATE TRIGGER `scriptfolders_ai_cache` AFTER INSERT ON `scriptfolders` FOR EACH ROW UPDATE `cachecontrol` SET `Scriptfolders` = NOW(6)//
CREATE TRIGGER `scriptfolders_au_cache` AFTER UPDATE ON `scriptfolders` FOR EACH ROW UPDATE `cachecontrol` SET `Scriptfolders` = NOW(6)//
CREATE TRIGGER `scriptfolders_ad_cache` AFTER DELETE ON `scriptfolders` FOR EACH ROW UPDATE `cachecontrol` SET `Scriptfolders` = NOW(6)//
CREATE TRIGGER `lt_scripts_ai_cache` AFTER INSERT ON `lt_scripts` FOR EACH ROW UPDATE `cachecontrol` SET `Scripts` = NOW(6)//
CREATE TRIGGER `lt_scripts_au_cache` AFTER UPDATE ON `lt_scripts` FOR EACH ROW UPDATE `cachecontrol` SET `Scripts` = NOW(6)//
CREATE TRIGGER `lt_scripts_ad_cache` AFTER DELETE ON `lt_scripts` FOR EACH ROW UPDATE `cachecontrol` SET `Scripts` = NOW(6)//
CREATE TRIGGER `hudmain_ai_cache` AFTER INSERT ON `hudmain` FOR EACH ROW UPDATE `cachecontrol` SET `Huds` = NOW(6)//
CREATE TRIGGER `hudmain_au_cache` AFTER UPDATE ON `hudmain` FOR EACH ROW UPDATE `cachecontrol` SET `Huds` = NOW(6)//
CREATE TRIGGER `hudmain_ad_cache` AFTER DELETE ON `hudmain` FOR EACH ROW UPDATE `cachecontrol` SET `Huds` = NOW(6)//
CREATE TRIGGER `clients_ai_cache` AFTER INSERT ON `clients` FOR EACH ROW UPDATE `cachecontrol` SET `Clients` = NOW(6)//
CREATE TRIGGER `clients_au_cache` AFTER UPDATE ON `clients` FOR EACH ROW UPDATE `cachecontrol` SET `Clients` = NOW(6)//
CREATE TRIGGER `clients_ad_cache` AFTER DELETE ON `clients` FOR EACH ROW UPDATE `cachecontrol` SET `Clients` = NOW(6)//
CREATE TRIGGER `locations_ai_cache` AFTER INSERT ON `locations` FOR EACH ROW UPDATE `cachecontrol` SET `Locations` = NOW(6), `Permissions` = NOW(6)//
CREATE TRIGGER `locations_au_cache` AFTER UPDATE ON `locations` FOR EACH ROW UPDATE `cachecontrol` SET `Locations` = NOW(6), `Permissions` = NOW(6)//
CREATE TRIGGER `locations_ad_cache` AFTER DELETE ON `locations` FOR EACH ROW UPDATE `cachecontrol` SET `Locations` = NOW(6), `Permissions` = NOW(6)//
CREATE TRIGGER `mastergroups_ai_cache` AFTER INSERT ON `mastergroups` FOR EACH ROW UPDATE `cachecontrol` SET `Groups` = NOW(6)//
CREATE TRIGGER `mastergroups_au_cache` AFTER UPDATE ON `mastergroups` FOR EACH ROW UPDATE `cachecontrol` SET `Groups` = NOW(6)//
CREATE TRIGGER `mastergroups_ad_cache` AFTER DELETE ON `mastergroups` FOR EACH ROW UPDATE `cachecontrol` SET `Groups` = NOW(6)//
CREATE TRIGGER `computers_ai_cache` AFTER INSERT ON `computers` FOR EACH ROW UPDATE `cachecontrol` SET `Computers` = NOW(6)//
CREATE TRIGGER `computers_ad_cache` AFTER DELETE ON `computers` FOR EACH ROW UPDATE `cachecontrol` SET `Computers` = NOW(6)//
CREATE TRIGGER `computers_au_cache` AFTER UPDATE ON `computers` FOR EACH ROW
  IF NEW.`ClientID` <> OLD.`ClientID` OR NEW.`LocationID` <> OLD.`LocationID` THEN UPDATE `cachecontrol` SET `Computers` = NOW(6); END IF//

-- frmClients.SaveAndMenus.vb and frmLocation.SaveAndMenus.vb compare Last_Date with the date they loaded before a save,
-- and show Last_User up to its "@" (USER() gives user@host): the database keeps both.
CREATE TRIGGER `clients_bi_last` BEFORE INSERT ON `clients` FOR EACH ROW SET NEW.`Last_Date` = NOW(), NEW.`Last_User` = USER()//
CREATE TRIGGER `clients_bu_last` BEFORE UPDATE ON `clients` FOR EACH ROW SET NEW.`Last_Date` = NOW(), NEW.`Last_User` = USER()//
CREATE TRIGGER `locations_bi_last` BEFORE INSERT ON `locations` FOR EACH ROW SET NEW.`Last_Date` = NOW(), NEW.`Last_User` = USER()//
CREATE TRIGGER `locations_bu_last` BEFORE UPDATE ON `locations` FOR EACH ROW SET NEW.`Last_Date` = NOW(), NEW.`Last_User` = USER()//

DELIMITER ;
