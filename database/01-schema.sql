-- Schema draft for the Control Center's MySQL/MariaDB database, reconstructed from the
-- client code only (SQL literals, EF6 models, VB conversions). Column types are guesses.
-- Load into MariaDB/MySQL started with lower_case_table_names=1 (the code mixes table-name
-- case) and a non-strict sql_mode (zero dates, implicit defaults). Generated; see db-notes.md.
SET NAMES utf8;
SET SESSION sql_mode = '';
CREATE DATABASE IF NOT EXISTS `evvalin` DEFAULT CHARACTER SET utf8;
USE `evvalin`;

-- advancedconfig: 001_MireVia/src/AdvancedSettingsForm.vb (R/W, 3 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `advancedconfig` (
  `ConfigID` INT NOT NULL AUTO_INCREMENT,
  `HeartbeatForceFasTalk` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ConfigID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- agentcomputerdata: 001_MireVia/src/modMessageParser.vb (R/W, 6 SQL refs in 5 files)
CREATE TABLE IF NOT EXISTS `agentcomputerdata` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Indicator` VARCHAR(255) NOT NULL DEFAULT '',
  `Master` INT NOT NULL DEFAULT 0,
  `NoAlerts` VARCHAR(255) NOT NULL DEFAULT '',
  `Reliablity` VARCHAR(255) NOT NULL DEFAULT '',
  `UpTimeEnd` VARCHAR(255) NOT NULL DEFAULT '',
  `UpTimeStart` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- agentdefaults: 001_MireVia/src/frmDBAgentSelection.vb (R, 3 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `agentdefaults` (
  `AgentDefaultID` INT NOT NULL AUTO_INCREMENT,
  `AlertAction` INT NOT NULL DEFAULT 0,
  `AlertMessage` TEXT NULL,
  `AlertStyle` INT NOT NULL DEFAULT 0,
  `Changed` INT NOT NULL DEFAULT 0,
  `CheckAction` INT NOT NULL DEFAULT 0,
  `Comparor` INT NOT NULL DEFAULT 0,
  `DataIn` TEXT NULL,
  `DataOut` TEXT NULL,
  `Description` TEXT NULL,
  `IDField` VARCHAR(255) NOT NULL DEFAULT '',
  `Interval` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `What` TEXT NULL,
  `Where` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AgentDefaultID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- agentgroups: 001_MireVia/src/frmAgentWizard.Finish.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `agentgroups` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `GroupID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- agentignore: 001_MireVia/src/frmOutput.RsopTree.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `agentignore` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `AgentID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- agents: 001_MireVia/src/frmAgentsList.vb (R/W, 49 SQL refs in 29 files, EF Monitor)
CREATE TABLE IF NOT EXISTS `agents` (
  `AgentID` INT NOT NULL AUTO_INCREMENT,
  `AgentDefaultGUID` VARCHAR(255) NOT NULL DEFAULT '',
  `AlertAction` INT NOT NULL DEFAULT 0,
  `AlertMessage` VARCHAR(255) NOT NULL DEFAULT '',
  `AlertStyle` INT NOT NULL DEFAULT 0,
  `Changed` INT NOT NULL DEFAULT 0,
  `CheckAction` INT NOT NULL DEFAULT 0,
  `ClientID` INT NOT NULL DEFAULT 0,
  `Comparor` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `ContactID` INT NOT NULL DEFAULT 0,
  `DataIn` VARCHAR(255) NOT NULL DEFAULT '',
  `DataOut` VARCHAR(255) NOT NULL DEFAULT '',
  `DeviceId` INT NOT NULL DEFAULT 0,
  `DriveID` VARCHAR(255) NOT NULL DEFAULT '0',
  `FailCount` INT NOT NULL DEFAULT 0,
  `Flags` INT NOT NULL DEFAULT 0,
  `GUID` VARCHAR(255) NOT NULL DEFAULT '',
  `IDField` VARCHAR(255) NOT NULL DEFAULT '',
  `interval` INT NOT NULL DEFAULT 0,
  `last_date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `LastFailed` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LastScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LocID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ReportCategory` INT NOT NULL DEFAULT 0,
  `TicketCategory` INT NOT NULL DEFAULT 0,
  `WarningCount` INT NOT NULL DEFAULT 0,
  `What` VARCHAR(255) NOT NULL DEFAULT '',
  `Where` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AgentID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- alerts: 001_MireVia/src/modCommands.ProcessCommandArgs.vb (R/W, 20 SQL refs in 8 files, EF Alert)
CREATE TABLE IF NOT EXISTS `alerts` (
  `AlertID` INT NOT NULL AUTO_INCREMENT,
  `AgentID` INT NOT NULL DEFAULT 0,
  `AlertDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ClientID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `FieldName` VARCHAR(255) NOT NULL DEFAULT '',
  `LocationID` INT NOT NULL DEFAULT 0,
  `Message` VARCHAR(255) NOT NULL DEFAULT '',
  `Severity` INT NOT NULL DEFAULT 0,
  `Source` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AlertID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- alerttemplate: 001_MireVia/src/frmAgentsList.vb (R/W, 19 SQL refs in 9 files)
CREATE TABLE IF NOT EXISTS `alerttemplate` (
  `AlertActionID` INT NOT NULL DEFAULT 0,
  `Comment` TEXT NULL,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Permission` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- alerttemplates: 001_MireVia/src/modAlerts.vb (R/W, 10 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `alerttemplates` (
  `AlertAction` INT NOT NULL DEFAULT 0,
  `AlertActionID` INT NOT NULL DEFAULT 0,
  `AlertID` INT NOT NULL DEFAULT 0,
  `ContactID` INT NOT NULL DEFAULT 0,
  `DayOfWeek` INT NOT NULL DEFAULT 0,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `Message` TEXT NULL,
  `ScriptID` INT NOT NULL DEFAULT 0,
  `TimeEnd` VARCHAR(255) NOT NULL DEFAULT '',
  `TimeStart` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Trump` INT NOT NULL DEFAULT 0,
  `UserID` INT NOT NULL DEFAULT 0,
  `WarningAction` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- antivirustemplatepolicy: 001_MireVia/src/frmTemplate.EditHandlers.vb (R/W, 3 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `antivirustemplatepolicy` (
  `TemplatePolicyId` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`TemplatePolicyId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- antivirustemplatepolicydata: 001_MireVia/src/frmTemplate.EditHandlers.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `antivirustemplatepolicydata` (
  `TemplatePolicyId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- appcareusage: 001_MireVia/src/ViewModels/PatchManagerGeneralSettingsViewModel.vb (R, 003 Access model)
CREATE TABLE IF NOT EXISTS `appcareusage` (
  `AppCareUsageId` INT NOT NULL AUTO_INCREMENT,
  `Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `UsageCount` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`AppCareUsageId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- applicationblacklist: 001_MireVia/src/modCommands.ProcessCommandArgs.vb (R/W, 5 SQL refs in 3 files, EF ApplicationBlackList)
CREATE TABLE IF NOT EXISTS `applicationblacklist` (
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ID` INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- applicationwhitelist: 001_MireVia/src/modCommands.ProcessCommandArgs.vb (R/W, 4 SQL refs in 2 files, EF ApplicationWhiteList)
CREATE TABLE IF NOT EXISTS `applicationwhitelist` (
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ID` INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- Patch manager tables of 003_EvvaLinData's Access models (AccessDBContext, Models/PatchPolicies.vb):
-- install/software and reboot policies, approval category options, the user's patch filters.
CREATE TABLE IF NOT EXISTS `installsoftwarepolicies` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Options` INT NOT NULL DEFAULT 0,
  `UpdateMode` INT NOT NULL DEFAULT 0,
  `CustomAction` INT NOT NULL DEFAULT 0,
  `Dates` INT NOT NULL DEFAULT 0,
  `LastDay` TINYINT(1) NOT NULL DEFAULT 0,
  `Occurrence` INT NOT NULL DEFAULT 0,
  `CustomDays` INT NOT NULL DEFAULT 0,
  `Day` INT NOT NULL DEFAULT 0,
  `StartTime` INT NOT NULL DEFAULT 0,
  `Duration` INT NOT NULL DEFAULT 0,
  `DaysAfter` INT NOT NULL DEFAULT 0,
  `MonthlyOccurrence` INT NOT NULL DEFAULT 0,
  `Uptime` INT NOT NULL DEFAULT 0,
  `ServiceBranch` INT NOT NULL DEFAULT 0,
  `FeatureUpdatesDelay` INT NOT NULL DEFAULT -1,
  `QualityUpdatesDelay` INT NOT NULL DEFAULT -1,
  `BeforeScript` VARCHAR(255) NOT NULL DEFAULT '',
  `AfterScript` VARCHAR(255) NOT NULL DEFAULT '',
  `CVSS` INT NOT NULL DEFAULT 0,
  `PromptInterval` INT NOT NULL DEFAULT 0,
  `RebootDeadline` INT NOT NULL DEFAULT 0,
  `SoftwareUpdateMessage` TEXT NULL,
  `IsThirdParty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `rebootpolicies` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Options` INT NOT NULL DEFAULT 0,
  `WorkstationSuppressedOptions` INT NOT NULL DEFAULT 0,
  `RebootMode` INT NOT NULL DEFAULT 0,
  `RebootAction` INT NOT NULL DEFAULT 0,
  `RebootAlert` INT NOT NULL DEFAULT 0,
  `DeadlinePromptDuration` INT NOT NULL DEFAULT 0,
  `ExtendReboot` INT NOT NULL DEFAULT 0,
  `CustomAction` INT NOT NULL DEFAULT 0,
  `Dates` INT NOT NULL DEFAULT 0,
  `LastDay` TINYINT(1) NOT NULL DEFAULT 0,
  `Occurrence` INT NOT NULL DEFAULT 0,
  `CustomDays` INT NOT NULL DEFAULT 0,
  `Day` INT NOT NULL DEFAULT 0,
  `StartTime` INT NOT NULL DEFAULT 0,
  `Duration` INT NOT NULL DEFAULT 0,
  `MonthlyOccurrence` INT NOT NULL DEFAULT 0,
  `IgnoreTime` INT NOT NULL DEFAULT 0,
  `RebootTicketCategory` INT NOT NULL DEFAULT 0,
  `RebootReportCategory` INT NOT NULL DEFAULT 0,
  `ServerAlertMessage` TEXT NULL,
  `PromptInterval` INT NOT NULL DEFAULT 0,
  `RebootDeadline` INT NOT NULL DEFAULT 0,
  `RebootMessage` TEXT NULL,
  `DeadlineMessage` TEXT NULL,
  `BeforeScript` VARCHAR(255) NOT NULL DEFAULT '',
  `AfterScript` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `approvalpoliciescategoryoptions` (
  `ApprovalPolicyID` INT NOT NULL,
  `CategoryID` INT NOT NULL,
  `Type` INT NOT NULL,
  PRIMARY KEY (`ApprovalPolicyID`, `CategoryID`, `Type`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `patchfilters` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FilterName` VARCHAR(255) NOT NULL DEFAULT '',
  `UserID` INT NOT NULL DEFAULT 0,
  `IsSelected` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- AccessDBContext maps the many-to-many PatchFilter.PatchFilterItems through this table.
CREATE TABLE IF NOT EXISTS `patchfilteritemrelations` (
  `PatchFilterID` INT NOT NULL,
  `PatchFilterItemID` INT NOT NULL,
  PRIMARY KEY (`PatchFilterID`, `PatchFilterItemID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `patchfilteritems` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Category` INT NOT NULL DEFAULT 0,
  `Value` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- The update categories approval policies approve, ignore or deny (ApprovalPolicyCategory).
CREATE TABLE IF NOT EXISTS `approvalpolicycategories` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `CategoryName` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- The CVSS details the patch manager's CVSS modal lists (PatchCVSSInfo, ThirdPartyCvssInfo).
CREATE TABLE IF NOT EXISTS `patchcvssinfo` (
  `KbID` VARCHAR(64) NOT NULL,
  `OS` VARCHAR(128) NOT NULL,
  `CVEID` VARCHAR(64) NOT NULL,
  `BulletinID` VARCHAR(64) NOT NULL DEFAULT '',
  `CVSSScore` DOUBLE NOT NULL DEFAULT 0,
  `SeverityText` VARCHAR(64) NOT NULL DEFAULT '',
  `Description` TEXT NULL,
  `PublishDate` VARCHAR(64) NOT NULL DEFAULT '',
  `LastUpdate` VARCHAR(64) NOT NULL DEFAULT '',
  PRIMARY KEY (`KbID`, `OS`, `CVEID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `thirdpartycvssinfo` (
  `LTProductKey` VARCHAR(128) NOT NULL,
  `CVEID` VARCHAR(64) NOT NULL,
  `StartVersion` VARCHAR(64) NOT NULL DEFAULT '',
  `EndVersion` VARCHAR(64) NOT NULL DEFAULT '',
  `CVSSScore` DOUBLE NOT NULL DEFAULT 0,
  `Description` TEXT NULL,
  `PublishDate` VARCHAR(64) NOT NULL DEFAULT '',
  `LastUpdate` VARCHAR(64) NOT NULL DEFAULT '',
  PRIMARY KEY (`LTProductKey`, `CVEID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- approvalpolicies: 001_MireVia/src/ViewModels/PatchManagerViewModel.vb (R, 4 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `approvalpolicies` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `RequiresApproval` TINYINT(1) NOT NULL DEFAULT 0,
  `StageDelay` TINYINT(1) NOT NULL DEFAULT 0,
  `PilotDelayTime` INT NOT NULL DEFAULT 0,
  `ProductionDelayTime` INT NOT NULL DEFAULT 0,
  `ApprovalCriteria` INT NOT NULL DEFAULT 0,
  `ApprovalCategory` INT NOT NULL DEFAULT 0,
  `ApprovalSeverity` INT NOT NULL DEFAULT 0,
  `ApprovalTitle` TEXT NULL,
  `ApprovalCVSS` INT NOT NULL DEFAULT 0,
  `IgnoreCriteria` INT NOT NULL DEFAULT 0,
  `IgnoreCategory` INT NOT NULL DEFAULT 0,
  `IgnoreSeverity` INT NOT NULL DEFAULT 0,
  `IgnoreTitle` TEXT NULL,
  `DenyCriteria` INT NOT NULL DEFAULT 0,
  `DenyCategory` INT NOT NULL DEFAULT 0,
  `DenySeverity` INT NOT NULL DEFAULT 0,
  `DenyTitle` TEXT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- auditactions: 001_MireVia/src/clsPluginHost.vb (R/W, 5 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `auditactions` (
  `ActionID` INT NOT NULL DEFAULT 0,
  `Level` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- auditactions_plugins: 001_MireVia/src/clsPluginHost.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `auditactions_plugins` (
  `ActionID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `SourceIdentifier` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- authlinkedaccounts: 001_MireVia/src/SSO/Helpers/DatabaseAccess.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `authlinkedaccounts` (
  `ServiceId` INT NOT NULL DEFAULT 0,
  `UserId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- authpendingusers: 001_MireVia/src/SSO/Helpers/DatabaseAccess.vb (R/W, 7 SQL refs in 1 files)
-- Column order as the INSERTs without a column list give it: (UserId, ServiceId, NULL); a NULL
-- invitation time counts as pending.
CREATE TABLE IF NOT EXISTS `authpendingusers` (
  `UserId` INT NOT NULL DEFAULT 0,
  `ServiceId` INT NOT NULL DEFAULT 0,
  `LastInvitationSubmission` DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- authservices: 001_MireVia/src/SSO/Helpers/DatabaseAccess.vb (R/W, 4 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `authservices` (
  `ServiceId` INT NOT NULL AUTO_INCREMENT,
  `AllowLocal` TINYINT NOT NULL DEFAULT 0,
  `ClientId` VARCHAR(255) NOT NULL DEFAULT '',
  `EnabledDate` DATETIME NULL DEFAULT NULL,
  `LastUpdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ServiceGuid` VARCHAR(64) NOT NULL DEFAULT '',
  PRIMARY KEY (`ServiceId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- authuserfolders: 001_MireVia/src/SSO/Helpers/DatabaseAccess.vb (R/W, 5 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `authuserfolders` (
  `FolderId` INT NOT NULL DEFAULT 0,
  `ServiceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- autoagentsoverrides: 001_MireVia/src/frmAgents.LoadData.vb (R, 3 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `autoagentsoverrides` (
  `AgentDefaultGuid` VARCHAR(64) NOT NULL DEFAULT '',
  `AgentId` INT NOT NULL DEFAULT 0,
  `TargetId` INT NOT NULL DEFAULT 0,
  `TargetType` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- autofixignore: 001_MireVia/src/frmOutput.RsopTree.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `autofixignore` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `AgentID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- autogeneratedagents: 001_MireVia/src/frmAgents.LoadData.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `autogeneratedagents` (
  `AgentDefaultGuid` VARCHAR(64) NOT NULL DEFAULT '',
  `AlterationInstructions` VARCHAR(255) NOT NULL DEFAULT '',
  `GenerationMethod` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- autoservicesblacklist: 003_EvvaLinData EF model AutoServiceBlackList; frmDatabaseRestore.vb keys it on ServiceID
CREATE TABLE IF NOT EXISTS `autoservicesblacklist` (
  `ServiceID` INT NOT NULL AUTO_INCREMENT,
  `ServiceName` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ServiceID`),
  UNIQUE KEY `ServiceName` (`ServiceName`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- autostartup: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Normal/StartupNormalDataTileViewModel.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `autostartup` (
  `AutoStartID` INT NOT NULL AUTO_INCREMENT,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `AutoDefID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Value` VARCHAR(255) NOT NULL DEFAULT '',
  `Filename` VARCHAR(255) NOT NULL DEFAULT '',
  `Last_date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`AutoStartID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- autostartupdefs: 001_MireVia/src/frmScripts.FunctionDescriptions.vb (R, 4 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `autostartupdefs` (
  `AUTODEFID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Location` VARCHAR(255) NOT NULL DEFAULT '',
  `LType` INT NOT NULL DEFAULT 0,
  `RemoveMethod` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- availableapps: 001_MireVia/src/modExpansion.vb (R/W, 15 SQL refs in 8 files)
CREATE TABLE IF NOT EXISTS `availableapps` (
  `AppID` INT NOT NULL AUTO_INCREMENT,
  `AddReg` LONGBLOB NULL,
  `Arguments` VARCHAR(255) NOT NULL DEFAULT '',
  `description` TEXT NULL,
  `Filename` VARCHAR(255) NOT NULL DEFAULT '',
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `postinstall` VARCHAR(255) NOT NULL DEFAULT '',
  `Uninstall` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AppID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- cachecontrol: 001_MireVia/src/clsCache.vb (R/W, 8 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `cachecontrol` (
  `ID` INT NOT NULL DEFAULT 0,
  `Apps` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `AuditActions` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `CCommands` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `CMenus` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Clients` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Computers` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Config` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ConfigOutlook` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Contacts` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ControlCenterConfig` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DataViewFolders` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Dataviews` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Functions` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Groups` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Huds` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Links` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Locations` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Permissions` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Properties` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Redirectors` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `RemoteCommands` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ReportFolders` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Reports` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Schedules` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Scriptfolders` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Scripts` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SensorChecks` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Templates` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `TicketCategory` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `TicketData` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `TimeCategory` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Userfolders` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Users` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `VirusScanners` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Regions` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Agents` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Spare3` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Spare4` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Spare5` DATETIME(6) NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;
-- clsCache.vb inserts VALUES (1, Now() x39) without a column list: keep exactly 40 columns.
-- The 36 names are the ones clsCache reads; Spare3-5 stand for 3 names the code never reads.

-- cim_formfactor: 001_MireVia/src/frmOutput.TabClicks.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `cim_formfactor` (
  `Description` TEXT NULL,
  `FormFactor` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- cim_memorytype: 001_MireVia/src/frmOutput.TabClicks.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `cim_memorytype` (
  `Description` TEXT NULL,
  `MemoryType` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- cim_processorfamily: 001_MireVia/src/frmOutput.SelfProbing.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `cim_processorfamily` (
  `id` INT NOT NULL AUTO_INCREMENT,
  `Value` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- cim_sensortype: 001_MireVia/src/frmOutput.TabClicks.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `cim_sensortype` (
  `DeviceType` INT NOT NULL DEFAULT 0,
  `Indicator` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- clients: 001_MireVia/src/frmClients.SaveAndMenus.vb (R/W, 155 SQL refs in 71 files)
-- The column order is read by position: frmGetStarted.Navigation.vb's FillClient (clients.*) takes FirstName,
-- LastName, Company, Address1, City, State, Zip, Phone, Fax from columns 2 to 11 and Country from 15.
CREATE TABLE IF NOT EXISTS `clients` (
  `ClientID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `FirstName` VARCHAR(255) NOT NULL DEFAULT '',
  `LastName` VARCHAR(255) NOT NULL DEFAULT '',
  `Company` VARCHAR(255) NOT NULL DEFAULT '',
  `Address1` VARCHAR(255) NOT NULL DEFAULT '',
  `Address2` VARCHAR(255) NOT NULL DEFAULT '',
  `City` VARCHAR(255) NOT NULL DEFAULT '',
  `State` VARCHAR(255) NOT NULL DEFAULT '',
  `Zip` VARCHAR(255) NOT NULL DEFAULT '',
  `Phone` VARCHAR(255) NOT NULL DEFAULT '',
  `Fax` VARCHAR(255) NOT NULL DEFAULT '',
  `Comment` TEXT NULL,
  `ExternalID` INT NOT NULL DEFAULT 0,
  `Flags` INT NOT NULL DEFAULT 0,
  `Country` VARCHAR(255) NOT NULL DEFAULT '',
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `Permissions` INT NOT NULL DEFAULT 0,
  `saddr` VARCHAR(255) NOT NULL DEFAULT '',
  `Score` INT NOT NULL DEFAULT 0,
  `SupportMins` INT NOT NULL DEFAULT 0,
  `TrayTicketCategory` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ClientID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- commands: 001_MireVia/src/frmRegEdit.vb (R/W, 29 SQL refs in 15 files)
-- DateUpdated: when the command last changed (set on insert and on each status/output update);
-- the computer screen's Commands tile orders by it.
CREATE TABLE IF NOT EXISTS `commands` (
  `cmdid` INT NOT NULL AUTO_INCREMENT,
  `Command` INT NOT NULL DEFAULT 0,
  `CommandID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `FastTalk` INT NOT NULL DEFAULT 0,
  `output` TEXT NULL,
  `Parameters` TEXT NULL,
  `Status` INT NOT NULL DEFAULT 0,
  `DateUpdated` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP ON UPDATE CURRENT_TIMESTAMP,
  PRIMARY KEY (`cmdid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- computercollectedsnmp: 001_MireVia/src/frmOutput.SelfProbing.vb (R, 2 SQL refs in 2 files, EF ComputerCollectedSnmp)
CREATE TABLE IF NOT EXISTS `computercollectedsnmp` (
  `CollectedValue` VARCHAR(255) NOT NULL DEFAULT '',
  `ComputerId` INT NOT NULL DEFAULT 0,
  `InterpretAs` INT NOT NULL DEFAULT 0,
  `LastUpdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `OIDKey` VARCHAR(255) NOT NULL DEFAULT '',
  `OIDName` VARCHAR(255) NOT NULL DEFAULT '',
  `ValueAverage` DOUBLE NOT NULL DEFAULT 0,
  `ValueCount` INT NOT NULL DEFAULT 0,
  `ValueLast` DOUBLE NOT NULL DEFAULT 0,
  `ValueMax` DOUBLE NOT NULL DEFAULT 0,
  `ValueMin` DOUBLE NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- computerconfig: 001_MireVia/src/frmSPWizard.WizardSteps.vb (R, 13 SQL refs in 9 files); a computer's own
-- settings as frmTemplate reads and writes them, each NULL until set (as in templates)
CREATE TABLE IF NOT EXISTS `computerconfig` (
  `ComputerID` INT NOT NULL AUTO_INCREMENT,
  `AddRemDesc` VARCHAR(255) NULL,
  `AllowVNCDisable` INT NULL,
  `AVPolicies` VARCHAR(255) NOT NULL DEFAULT '',
  `BackupPass` VARCHAR(255) NULL,
  `BackupTime` DATETIME NULL,
  `BackupUser` VARCHAR(255) NULL,
  `BalloonTipTitleText` TEXT NULL,
  `CachePassword` VARCHAR(255) NULL,
  `CacheSoftware` INT NULL,
  `CacheUsername` VARCHAR(255) NULL,
  `ChatTitle` VARCHAR(255) NULL,
  `Debuging` INT NULL,
  `DefaultCultureCode` VARCHAR(255) NULL,
  `DisablePoweredBy` INT NULL,
  `EnableRSS` INT NULL,
  `FileExpMessage` TEXT NULL,
  `HeartbeatEnable` TINYINT NULL,
  `HelpURL` VARCHAR(255) NULL,
  `InterruptUserWithChat` INT NULL,
  `NasDrive` VARCHAR(255) NULL,
  `NewMessageText` TEXT NULL,
  `PatchTime` DATETIME NULL,
  `ProxyUsername` VARCHAR(255) NULL,
  `RebootMode` INT NULL,
  `RegEditMode` INT NULL,
  `ReportFreq` INT NULL,
  `RestartLogoffMessage` TEXT NULL,
  `RSSFeedAddress2` VARCHAR(255) NULL,
  `RSSFeedAddress4` VARCHAR(255) NULL,
  `ScheduleID` INT NOT NULL DEFAULT 0,
  `ScreenShotMessage` TEXT NULL,
  `ScreenShotMode` INT NULL,
  `ServerAddress` VARCHAR(255) NULL,
  `ShowCustom` INT NULL,
  `ShowHelp` INT NULL,
  `ShowTicket` INT NULL,
  `SoftwareTime` DATETIME NULL,
  `SSLPolicy` INT NULL,
  `SystemMessageTitle` VARCHAR(255) NULL,
  `TempDir` VARCHAR(255) NULL,
  `TicketSubjectName` VARCHAR(255) NULL,
  `TrayIcon` LONGBLOB NULL,
  `TrayText` TEXT NULL,
  `UpdateTime` DATETIME NULL,
  `VerifyLookupEmail` INT NULL,
  `CacheDir` VARCHAR(255) NULL,
  `CachePatch` INT NULL,
  `CacheUpdate` INT NULL,
  `VNCMode` INT NULL,
  `BackupServer` VARCHAR(255) NULL,
  `SupportURL` VARCHAR(255) NULL,
  `CustomURL` VARCHAR(255) NULL,
  `ShowTray` INT NULL,
  `NewRSSFeedText` TEXT NULL,
  `RSSFeedAddress1` VARCHAR(255) NULL,
  `RSSFeedAddress3` VARCHAR(255) NULL,
  `ShowTicketStatus` INT NULL,
  `VNCConnectMessage` TEXT NULL,
  `TicketFromName` VARCHAR(255) NULL,
  `TechConnectedTitle` VARCHAR(255) NULL,
  `ServiceTicketTitle` VARCHAR(255) NULL,
  `NewTechChatMessage` TEXT NULL,
  `NoExit` INT NULL,
  `FileExMode` INT NULL,
  `WindowsUpdateMode` INT NULL,
  `ShutdownMessage` TEXT NULL,
  `RegExpMessage` TEXT NULL,
  `EventLogMode` INT NULL,
  `ProxyServer` VARCHAR(255) NULL,
  `ProxyPassword` VARCHAR(255) NULL,
  `Menus` TEXT NULL,
  `HeartbeatFrequency` INT NULL,
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- computerconfigproperties: 001_MireVia/src/frmOutput.TemplateNodes.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `computerconfigproperties` (
  `ComputerId` INT NOT NULL DEFAULT 0,
  `PropertyName` VARCHAR(255) NOT NULL DEFAULT '',
  `PropertyValue` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- computerpatchcompliancestats: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Normal/PatchingNormalDataTileViewModel.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `computerpatchcompliancestats` (
  `ComputerID` INT NOT NULL AUTO_INCREMENT,
  `LastPatched` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- computerpatchingstats: 001_MireVia/src/PatchManagerDevicesListSource.vb (R/W, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `computerpatchingstats` (
  `computerid` INT NOT NULL,
  `OS` VARCHAR(255) NOT NULL DEFAULT '',
  `WUAVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `ManagedMicrosoft` INT NOT NULL DEFAULT 0,
  `ManagedThirdParty` INT NOT NULL DEFAULT 0,
  `DaytimePatching` INT NOT NULL DEFAULT 0,
  `JobsRunning` INT NOT NULL DEFAULT 0,
  `LastPatchJobFailed` INT NOT NULL DEFAULT 0,
  `MissingBaseline` INT NOT NULL DEFAULT 0,
  `NoPatchInventory` INT NOT NULL DEFAULT 0,
  `OutOfDateWUA` INT NOT NULL DEFAULT 0,
  `overallcompliance` DOUBLE NOT NULL DEFAULT 0,
  `PendingReboot` INT NOT NULL DEFAULT 0,
  `Stage` INT NOT NULL DEFAULT 0,
  `vPro` INT NOT NULL DEFAULT 0,
  `WOL` INT NOT NULL DEFAULT 0,
  `WSUSEnabled` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`computerid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- computerpatchingstatshistory: 001_MireVia/src/ViewModels/PatchDashboardStatsViewModel.BackgroundWork.vb (R, 003 Access model)
CREATE TABLE IF NOT EXISTS `computerpatchingstatshistory` (
  `ComputerID` INT NOT NULL,
  `DaytimePatching` INT NOT NULL DEFAULT 0,
  `JobsRunning` INT NOT NULL DEFAULT 0,
  `NoPatchInventory` INT NOT NULL DEFAULT 0,
  `PendingReboot` INT NOT NULL DEFAULT 0,
  `WSUSEnabled` INT NOT NULL DEFAULT 0,
  `OutOfDateWUA` INT NOT NULL DEFAULT 0,
  `MissingBaseline` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- computerroledefinitions: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Normal/RolesNormalDataTileViewModel.vb (R, 3 SQL refs in 1 files, EF ComputerRoleDefinition)
CREATE TABLE IF NOT EXISTS `computerroledefinitions` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `CurrentlyDetected` TINYINT(1) NOT NULL DEFAULT 0,
  `ProductKey` VARCHAR(255) NOT NULL DEFAULT '',
  `RoleDefinitionId` INT NOT NULL DEFAULT 0,
  `SerialKey` VARCHAR(255) NOT NULL DEFAULT '',
  `Type` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- computers: 001_MireVia/src/ucClientSummary.vb (R/W, 250 SQL refs in 113 files, EF Computer)
-- Keyed on ComputerID, not AUTO_INCREMENT: every INSERT gives the id (the agent's, or the retired
-- row's in ControlCenterDAL.RestoreRetiredAsset).
CREATE TABLE IF NOT EXISTS `computers` (
  `Address` VARCHAR(255) NOT NULL DEFAULT '',
  `Assetdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `AssetTag` VARCHAR(255) NOT NULL DEFAULT '',
  `bandwidth` INT NOT NULL DEFAULT 0,
  `BiosFlash` VARCHAR(255) NOT NULL DEFAULT '',
  `BiosMFG` VARCHAR(255) NOT NULL DEFAULT '',
  `BiosName` VARCHAR(255) NOT NULL DEFAULT '',
  `BiosVer` VARCHAR(255) NOT NULL DEFAULT '',
  `BrowseList` VARCHAR(255) NOT NULL DEFAULT '',
  `ClientID` INT NOT NULL DEFAULT 0,
  `CollectionTemplate` INT NOT NULL DEFAULT 0,
  `Comment` VARCHAR(255) NOT NULL DEFAULT '',
  `ComputerID` INT NOT NULL DEFAULT 0,
  `ContactID` INT NOT NULL DEFAULT 0,
  `CPUUsage` INT NOT NULL DEFAULT 0,
  `CurrentPwrProfile` VARCHAR(255) NOT NULL DEFAULT '',
  `DataIn` BIGINT NOT NULL DEFAULT 0,
  `DataOut` BIGINT NOT NULL DEFAULT 0,
  `DateAdded` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DefaultRedirector` INT NOT NULL DEFAULT 0,
  `DistributedApps` VARCHAR(255) NOT NULL DEFAULT '',
  `DMA` VARCHAR(255) NOT NULL DEFAULT '',
  `DNSInfo` VARCHAR(255) NOT NULL DEFAULT '',
  `Domain` VARCHAR(255) NOT NULL DEFAULT '',
  `FeatureFlags` INT NOT NULL DEFAULT 0,
  `Flags` INT NOT NULL DEFAULT 0,
  `IdleTime` INT NOT NULL DEFAULT 0,
  `IRQ` VARCHAR(255) NOT NULL DEFAULT '',
  `LastContact` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LastInventory` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LastUserName` VARCHAR(255) NOT NULL DEFAULT '',
  `Licenses` VARCHAR(255) NOT NULL DEFAULT '',
  `LicensesInUse` VARCHAR(255) NOT NULL DEFAULT '',
  `LocalAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `LocationID` INT NOT NULL DEFAULT 0,
  `MAC` VARCHAR(255) NOT NULL DEFAULT '',
  `ManagementIP` VARCHAR(255) NOT NULL DEFAULT '',
  `ManagementPort` INT NOT NULL DEFAULT 0,
  `Memory` VARCHAR(255) NOT NULL DEFAULT '',
  `MemoryAvail` INT NOT NULL DEFAULT 0,
  `Modems` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Nic` VARCHAR(255) NOT NULL DEFAULT '',
  `OS` VARCHAR(255) NOT NULL DEFAULT '',
  `Parallel` VARCHAR(255) NOT NULL DEFAULT '',
  `Password` VARCHAR(255) NOT NULL DEFAULT '',
  `PCDate` VARCHAR(255) NOT NULL DEFAULT '',
  `Permissions` VARCHAR(255) NOT NULL DEFAULT '',
  `Ports` VARCHAR(255) NOT NULL DEFAULT '',
  `PowerProfiles` VARCHAR(255) NOT NULL DEFAULT '',
  `Processors` VARCHAR(255) NOT NULL DEFAULT '',
  `RouterAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `ScoreCPU` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `ScoreD3D` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `ScoreDisk` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `ScoreGraphics` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `ScoreMemory` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `SCSI` VARCHAR(255) NOT NULL DEFAULT '',
  `Serial` VARCHAR(255) NOT NULL DEFAULT '',
  `ServiceVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `Shares` VARCHAR(255) NOT NULL DEFAULT '',
  `SNMPCommunity` VARCHAR(255) NOT NULL DEFAULT '',
  `SNMPSysInfo` VARCHAR(255) NOT NULL DEFAULT '',
  `Sound` VARCHAR(255) NOT NULL DEFAULT '',
  `Tape` VARCHAR(255) NOT NULL DEFAULT '',
  `tempfiles` BIGINT NOT NULL DEFAULT 0,
  `TimeZone` INT NOT NULL DEFAULT 0,
  `TotalMemory` INT NOT NULL DEFAULT 0,
  `Tracker` VARCHAR(255) NOT NULL DEFAULT '',
  `Tweaks` VARCHAR(255) NOT NULL DEFAULT '',
  `UPS` VARCHAR(255) NOT NULL DEFAULT '',
  `UpTime` BIGINT NOT NULL DEFAULT 0,
  `USB` VARCHAR(255) NOT NULL DEFAULT '',
  `UserAccounts` VARCHAR(255) NOT NULL DEFAULT '',
  `Username` VARCHAR(255) NOT NULL DEFAULT '',
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  `Video` VARCHAR(255) NOT NULL DEFAULT '',
  `VirusAP` INT NOT NULL DEFAULT 0,
  `VirusDefs` VARCHAR(255) NOT NULL DEFAULT '',
  `VirusScanner` VARCHAR(255) NOT NULL DEFAULT '',
  `WinDir` VARCHAR(255) NOT NULL DEFAULT '',
  `WindowsUpdate` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- config: 001_MireVia/src/Commands/Computer/RemoteAgent/ForceRemoteAgentUpdateCommand.vb (R/W, 35 SQL refs in 13 files, EF Config)
CREATE TABLE IF NOT EXISTS `config` (
  `AgentIP` VARCHAR(255) NOT NULL DEFAULT '',
  `ClientVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `DownloadURL` VARCHAR(255) NOT NULL DEFAULT '',
  `DynamicClients` INT NOT NULL DEFAULT 0,
  `DynamicPhones` INT NOT NULL DEFAULT 0,
  `DynamicTablets` INT NOT NULL DEFAULT 0,
  `ElnoLin` VARCHAR(255) NOT NULL DEFAULT '',
  `FinishMessage` VARCHAR(255) NOT NULL DEFAULT '',
  `LastUpdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `License` VARCHAR(255) NOT NULL DEFAULT '',
  `LinuxClientVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `LocalElnoLin` VARCHAR(255) NOT NULL DEFAULT '',
  `MacClientVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `MailPass` VARCHAR(255) NOT NULL DEFAULT '',
  `MailServer` VARCHAR(255) NOT NULL DEFAULT '',
  `MailUser` VARCHAR(255) NOT NULL DEFAULT '',
  `MajorVersion` INT NOT NULL DEFAULT 0,
  `MessageFooter` VARCHAR(255) NOT NULL DEFAULT '',
  `MinorVersion` INT NOT NULL DEFAULT 0,
  `OldSystemPassword` VARCHAR(255) NOT NULL DEFAULT '',
  `RedirHostName` VARCHAR(255) NOT NULL DEFAULT '',
  `RedirPasscode` INT NOT NULL DEFAULT 0,
  `RedirPort` INT NOT NULL DEFAULT 0,
  `SiteName` VARCHAR(255) NOT NULL DEFAULT '',
  `SubjectFilter` VARCHAR(255) NOT NULL DEFAULT '',
  `SupportEmail` VARCHAR(255) NOT NULL DEFAULT '',
  `SupportMessage` VARCHAR(255) NOT NULL DEFAULT '',
  `SystemPassword` VARCHAR(255) NOT NULL DEFAULT '',
  `UpdateName` VARCHAR(255) NOT NULL DEFAULT '',
  `VerifierData` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- configbackup: 001_MireVia/src/modMessageParser.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `configbackup` (
  `FTPServer` VARCHAR(255) NOT NULL DEFAULT '',
  `FTPUser` VARCHAR(255) NOT NULL DEFAULT '',
  `FTPPass` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- configoutlook: 001_MireVia/src/clsCache.vb (R, 1 SQL refs in 1 files); clsConfig.Outlook reads its
-- row by column position (modEnums.ConfigOutlookItems: the ticket windows' Outlook tasks 3-8, the
-- CRM link 10), so the columns stand in that order.
CREATE TABLE IF NOT EXISTS `configoutlook` (
  `SystemBox` VARCHAR(255) NOT NULL DEFAULT '',
  `AppSystem` TINYINT NOT NULL DEFAULT 0,
  `AppInterface` TINYINT NOT NULL DEFAULT 0,
  `TaskOpen` TINYINT NOT NULL DEFAULT 0,
  `TaskOpenHigh` TINYINT NOT NULL DEFAULT 0,
  `TaskOpenDue` TINYINT NOT NULL DEFAULT 0,
  `TaskFinish` TINYINT NOT NULL DEFAULT 0,
  `TaskFinishHigh` TINYINT NOT NULL DEFAULT 0,
  `TaskFinishDue` TINYINT NOT NULL DEFAULT 0,
  `TaskSystem` TINYINT NOT NULL DEFAULT 0,
  `CRMURL` VARCHAR(255) NOT NULL DEFAULT '',
  `ID` INT NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- contactcomputers: 001_MireVia/src/clients.vb (R/W, 4 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `contactcomputers` (
  `ComputerId` INT NOT NULL DEFAULT 0,
  `ContactId` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ContactId`, `ComputerId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- contactpasswordtokens: 003_EvvaLinData/src/Models/ContactPasswordToken.vb (R, EF model ContactPasswordToken)
CREATE TABLE IF NOT EXISTS `contactpasswordtokens` (
  `ContactID` INT NOT NULL DEFAULT 0,
  `Email` VARCHAR(255) NOT NULL DEFAULT '',
  `Token` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- contactpwtoken: 003_EvvaLinData/src/Interfaces/Repositories/ContactPasswordTokenRepository.vb (R/W, 3 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `contactpwtoken` (
  `ContactID` INT NOT NULL DEFAULT 0,
  `Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Email` VARCHAR(255) NOT NULL DEFAULT '',
  `Token` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- contacts: 001_MireVia/src/clsPlugin.vb (R/W, 99 SQL refs in 56 files); frmContacts writes the state as
-- typed and reads WebSecurity as the number of its permission bits
-- The column order is read by position: frmGetStarted.FillAndSave.vb's FillContact (select *) takes FirstName,
-- LastName, Address1, City, State, Zip, Phone, Cell, Fax from columns 3 to 12 and Email from 14.
CREATE TABLE IF NOT EXISTS `contacts` (
  `ContactID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `LocationID` INT NOT NULL DEFAULT 0,
  `FirstName` VARCHAR(255) NOT NULL DEFAULT '',
  `LastName` VARCHAR(255) NOT NULL DEFAULT '',
  `Address1` VARCHAR(255) NOT NULL DEFAULT '',
  `address2` VARCHAR(255) NOT NULL DEFAULT '',
  `City` VARCHAR(255) NOT NULL DEFAULT '',
  `State` VARCHAR(255) NOT NULL DEFAULT '',
  `Zip` VARCHAR(255) NOT NULL DEFAULT '',
  `Phone` VARCHAR(255) NOT NULL DEFAULT '',
  `cell` VARCHAR(255) NOT NULL DEFAULT '',
  `Fax` VARCHAR(255) NOT NULL DEFAULT '',
  `Pager` VARCHAR(255) NOT NULL DEFAULT '',
  `Email` VARCHAR(255) NOT NULL DEFAULT '',
  `aim` VARCHAR(255) NOT NULL DEFAULT '',
  `ContactFlags` INT NOT NULL DEFAULT 0,
  `emailpassword` VARCHAR(255) NOT NULL DEFAULT '',
  `ExternalID` INT NOT NULL DEFAULT 0,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `icq` VARCHAR(255) NOT NULL DEFAULT '',
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `msn` VARCHAR(255) NOT NULL DEFAULT '',
  `NetBiosName` VARCHAR(255) NOT NULL DEFAULT '',
  `password` VARCHAR(255) NOT NULL DEFAULT '',
  `WebSecurity` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ContactID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- controlcenterconfig: 001_MireVia/src/modNavigation.vb (R/W, 7 SQL refs in 6 files)
CREATE TABLE IF NOT EXISTS `controlcenterconfig` (
  `AgentFail` INT NOT NULL DEFAULT 0,
  `AgentOK` INT NOT NULL DEFAULT 0,
  `AgentWarning` INT NOT NULL DEFAULT 0,
  `Alert1` INT NOT NULL DEFAULT 0,
  `Alert2` INT NOT NULL DEFAULT 0,
  `Alert3` INT NOT NULL DEFAULT 0,
  `Alert4` INT NOT NULL DEFAULT 0,
  `AutoFastTalk` INT NOT NULL DEFAULT 0,
  `CPUBar` VARCHAR(255) NOT NULL DEFAULT '',
  `DriveFree` INT NOT NULL DEFAULT 0,
  `DriveUsed` INT NOT NULL DEFAULT 0,
  `GlobalRedirector` INT NOT NULL DEFAULT 0,
  `HighPriority` INT NOT NULL DEFAULT 0,
  `ICON` LONGBLOB NULL,
  `LinkDirectory` VARCHAR(255) NOT NULL DEFAULT '',
  `LoadWord` INT NOT NULL DEFAULT 0,
  `LoginTitle` VARCHAR(255) NOT NULL DEFAULT '',
  `MasterMenu` VARCHAR(255) NOT NULL DEFAULT '',
  `MEMBar` VARCHAR(255) NOT NULL DEFAULT '',
  `MissingDrive` VARCHAR(255) NOT NULL DEFAULT '',
  `NavigationMenu` MEDIUMTEXT NOT NULL DEFAULT '',
  `NavOffline` INT NOT NULL DEFAULT 0,
  `NoNetworkTree` VARCHAR(255) NOT NULL DEFAULT '',
  `NoUpdate` INT NOT NULL DEFAULT 0,
  `NoWebCheck` INT NOT NULL DEFAULT 0,
  `OpenTicket` INT NOT NULL DEFAULT 0,
  `PassEmailMSG` VARCHAR(255) NOT NULL DEFAULT '',
  `PopupMSG` VARCHAR(255) NOT NULL DEFAULT '',
  `Reserved2` VARCHAR(255) NOT NULL DEFAULT '',
  `SavePass` VARCHAR(255) NOT NULL DEFAULT '',
  `SaveWarning` INT NOT NULL DEFAULT 0,
  `ShowFastTalk` TINYINT NOT NULL DEFAULT 0,
  `ShowPasswords` TINYINT NOT NULL DEFAULT 0,
  `ShowToolTips` TINYINT NOT NULL DEFAULT 0,
  `TechCenterWaste` INT NOT NULL DEFAULT 0,
  `TechCenterWork` INT NOT NULL DEFAULT 0,
  `TicketOld` VARCHAR(255) NOT NULL DEFAULT '',
  `TicketOverDue` VARCHAR(255) NOT NULL DEFAULT '',
  `TicketUpdated` VARCHAR(255) NOT NULL DEFAULT '',
  `TimerActive` INT NOT NULL DEFAULT 0,
  `TipFile` LONGTEXT NULL,
  `Title` VARCHAR(255) NOT NULL DEFAULT '',
  `UpdateStatus` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- customcommands: 001_MireVia/src/frmCustomCommands.vb (R/W, 19 SQL refs in 11 files)
CREATE TABLE IF NOT EXISTS `customcommands` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `AppID` INT NOT NULL DEFAULT 0,
  `Command` TEXT NULL,
  `DataToSend` VARCHAR(255) NOT NULL DEFAULT '',
  `ExtraField` INT NOT NULL DEFAULT 0,
  `Local` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `OutPutFile` LONGTEXT NULL,
  `Parameters` TEXT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB AUTO_INCREMENT=501 DEFAULT CHARSET=utf8;

-- custommenus: 001_MireVia/src/modExpansion.vb (R, 7 SQL refs in 4 files)
CREATE TABLE IF NOT EXISTS `custommenus` (
  `MenuID` INT NOT NULL AUTO_INCREMENT,
  `Args` VARCHAR(255) NOT NULL DEFAULT '',
  `Filename` VARCHAR(255) NOT NULL DEFAULT '',
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `MenuLocation` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`MenuID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- databasealerts: 001_MireVia/src/frmDAgents.Load.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `databasealerts` (
  `AlertId` INT NOT NULL AUTO_INCREMENT,
  `AgentID` INT NOT NULL DEFAULT 0,
  `AlertTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ComputerID` INT NOT NULL DEFAULT 0,
  `FieldName` VARCHAR(255) NOT NULL DEFAULT '',
  `Result` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AlertId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- databasealertsignored: 001_MireVia/src/frmViewAlert.vb (R/W, 2 SQL refs in 2 files, EF IgnoredAlert)
CREATE TABLE IF NOT EXISTS `databasealertsignored` (
  `AlertId` INT NOT NULL AUTO_INCREMENT,
  `AgentID` INT NOT NULL DEFAULT 0,
  `AlertTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ComputerID` INT NOT NULL DEFAULT 0,
  `FieldName` VARCHAR(255) NOT NULL DEFAULT '',
  `Result` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AlertId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- databasefails: 001_MireVia/src/frmAgentsList.vb (R/W, 5 SQL refs in 4 files)
CREATE TABLE IF NOT EXISTS `databasefails` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- datacache: 001_MireVia/src/frmRegEdit.vb (R/W, 4 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `datacache` (
  `CacheType` INT NOT NULL DEFAULT 0,
  `computerID` INT NOT NULL DEFAULT 0,
  `Data` LONGTEXT NULL,
  `DateAdded` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- datacollectors: 001_MireVia/src/ucGraph.vb (R, 5 SQL refs in 4 files)
CREATE TABLE IF NOT EXISTS `datacollectors` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `MaxValue` TEXT NULL,
  `UnitName` VARCHAR(255) NOT NULL DEFAULT '',
  `ValueName` VARCHAR(255) NOT NULL DEFAULT '',
  `YValueID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- dataviewfolders: 001_MireVia/src/frmDataviewCreator.SaveAndLoad.vb (R/W, 5 SQL refs in 4 files)
CREATE TABLE IF NOT EXISTS `dataviewfolders` (
  `FolderID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`FolderID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- dataviews: 001_MireVia/src/frmDataView.vb (R/W, 17 SQL refs in 10 files)
CREATE TABLE IF NOT EXISTS `dataviews` (
  `ClientLink` VARCHAR(255) NOT NULL DEFAULT '',
  `ColumnList` TEXT NULL,
  `ComputerLink` VARCHAR(255) NOT NULL DEFAULT '',
  `DataViewID` INT NOT NULL AUTO_INCREMENT,
  `FieldList` TEXT NULL,
  `FilterControl` VARCHAR(255) NOT NULL DEFAULT '',
  `FolderID` INT NOT NULL DEFAULT 0,
  `FormatControl` VARCHAR(255) NOT NULL DEFAULT '',
  `GroupField` VARCHAR(255) NOT NULL DEFAULT '',
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `HiddenList` TEXT NULL,
  `IconControl` VARCHAR(255) NOT NULL DEFAULT '',
  `ID` INT NOT NULL DEFAULT 0,
  `IDColumn` VARCHAR(255) NOT NULL DEFAULT '',
  `LocationLink` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `SortField` VARCHAR(255) NOT NULL DEFAULT '',
  `SortOrder` INT NOT NULL DEFAULT 0,
  `SQLBody` TEXT NULL,
  `SQLWhere` VARCHAR(255) NOT NULL DEFAULT '',
  `SystemPermission` BIGINT NOT NULL DEFAULT 0,
  `SystemPermissionHigh` BIGINT NOT NULL DEFAULT 0,
  `UserClassName` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`DataViewID`)
) ENGINE=InnoDB AUTO_INCREMENT=500 DEFAULT CHARSET=utf8;

-- dbaseagentcontrol: 001_MireVia/src/frmMain.GroupsDragDrop.vb (R/W, 32 SQL refs in 20 files)
CREATE TABLE IF NOT EXISTS `dbaseagentcontrol` (
  `Command` INT NOT NULL DEFAULT 0,
  `Parameters` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- dbaseagentstats: 001_MireVia/src/frmServerStatus.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `dbaseagentstats` (
  `name` VARCHAR(255) NOT NULL DEFAULT '',
  `Source` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- defragmentation: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/HardwareMaximizedDataTileViewModel.vb (R, 1 SQL refs in 1 files, EF Defragmentation)
CREATE TABLE IF NOT EXISTS `defragmentation` (
  `driveid` INT NOT NULL AUTO_INCREMENT,
  `AvgFileSize` INT NOT NULL DEFAULT 0,
  `AvgFragFile` INT NOT NULL DEFAULT 0,
  `ClusterSize` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `ExcessFileFrag` INT NOT NULL DEFAULT 0,
  `ExcessFolderFrag` INT NOT NULL DEFAULT 0,
  `FileFrag` INT NOT NULL DEFAULT 0,
  `FragFolders` INT NOT NULL DEFAULT 0,
  `FreeFrag` INT NOT NULL DEFAULT 0,
  `FreePercent` INT NOT NULL DEFAULT 0,
  `FreeSpace` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `MFTFrag` INT NOT NULL DEFAULT 0,
  `MFTPercent` INT NOT NULL DEFAULT 0,
  `MFTrecords` INT NOT NULL DEFAULT 0,
  `MFTSize` INT NOT NULL DEFAULT 0,
  `PageFileFrag` INT NOT NULL DEFAULT 0,
  `PageFileSize` INT NOT NULL DEFAULT 0,
  `TotalFiles` INT NOT NULL DEFAULT 0,
  `TotalFolders` INT NOT NULL DEFAULT 0,
  `TotalFrag` INT NOT NULL DEFAULT 0,
  `TotalFragFiles` INT NOT NULL DEFAULT 0,
  `UsedSpace` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `Volumesize` DECIMAL(18,4) NOT NULL DEFAULT 0,
  PRIMARY KEY (`driveid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- dependancy: 003_EvvaLinData/src/Models/Dependency.vb (R, EF model Dependency)
CREATE TABLE IF NOT EXISTS `dependancy` (
  `DependancyID` INT NOT NULL AUTO_INCREMENT,
  `AltURL` VARCHAR(255) NOT NULL DEFAULT '',
  `Bit3264` INT NOT NULL DEFAULT 0,
  `DepType` INT NOT NULL DEFAULT 0,
  `Filename` VARCHAR(255) NOT NULL DEFAULT '',
  `FileSource` LONGBLOB NULL,
  `GUID` CHAR(36) NOT NULL DEFAULT '',
  `Location` VARCHAR(255) NOT NULL DEFAULT '',
  `MaxOS` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `MD5Hash` VARCHAR(255) NOT NULL DEFAULT '',
  `MinOS` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `OS` VARCHAR(255) NOT NULL DEFAULT '',
  `Process` VARCHAR(255) NOT NULL DEFAULT '',
  `Service` VARCHAR(255) NOT NULL DEFAULT '',
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`DependancyID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- devicelibrary: 001_MireVia/src/frmProbeControlCenter.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `devicelibrary` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `ParentGuid` VARCHAR(64) NOT NULL DEFAULT '',
  `DeviceName` VARCHAR(255) NOT NULL DEFAULT '',
  `ManufacturerId` VARCHAR(64) NOT NULL DEFAULT '',
  `DeviceCode` VARCHAR(64) NOT NULL DEFAULT '',
  `CustomTable` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- documents: 001_MireVia/src/frmLocation.LoadData.vb (R, 14 SQL refs in 5 files)
CREATE TABLE IF NOT EXISTS `documents` (
  `DocumentID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `Data` LONGTEXT NULL,
  `Filename` VARCHAR(255) NOT NULL DEFAULT '',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `lastedit` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`DocumentID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- drives: 001_MireVia/src/modCommands.ProcessCommandArgs.vb (R/W, 9 SQL refs in 5 files, EF Drive)
CREATE TABLE IF NOT EXISTS `drives` (
  `DriveID` INT NOT NULL AUTO_INCREMENT,
  `BackupFlag` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `FileSystem` VARCHAR(255) NOT NULL DEFAULT '',
  `Free` INT NOT NULL DEFAULT 0,
  `Internal` TINYINT(1) NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Letter` VARCHAR(255) NOT NULL DEFAULT '',
  `Missing` TINYINT(1) NOT NULL DEFAULT 0,
  `Model` VARCHAR(255) NOT NULL DEFAULT '',
  `Size` INT NOT NULL DEFAULT 0,
  `SmartStatus` VARCHAR(255) NOT NULL DEFAULT '',
  `SSD` TINYINT(1) NOT NULL DEFAULT 0,
  `VolumeName` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`DriveID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- eventblacklist: 001_MireVia/src/modCommands.ProcessCommandArgs.vb (R/W, 1 SQL refs in 1 files)
-- The INSERT IGNORE of modCommands.ProcessCommandArgs.vb leaves an existing equal entry (message cut to 99 chars + "%").
CREATE TABLE IF NOT EXISTS `eventblacklist` (
  `Category` INT NOT NULL DEFAULT 0,
  `EventID` INT NOT NULL DEFAULT 0,
  `EventType` INT NOT NULL DEFAULT 0,
  `LogName` VARCHAR(255) NOT NULL DEFAULT '',
  `Message` VARCHAR(255) NOT NULL DEFAULT '',
  `Source` VARCHAR(255) NOT NULL DEFAULT '',
  UNIQUE KEY `EventEntry` (`EventID`, `Source`, `LogName`, `EventType`, `Category`, `Message`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- eventlogs: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Normal/LogsNormalDataTileViewModel.vb (R, 7 SQL refs in 4 files, EF EventLog)
CREATE TABLE IF NOT EXISTS `eventlogs` (
  `BlackListId` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `EventID` INT NOT NULL DEFAULT 0,
  `EventType` INT NOT NULL DEFAULT 0,
  `Last_date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LogName` VARCHAR(255) NOT NULL DEFAULT '',
  `Message` VARCHAR(255) NOT NULL DEFAULT '',
  `Source` VARCHAR(255) NOT NULL DEFAULT '',
  `TimeGen` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00'
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- extrafield: 001_MireVia/src/modExpansion.vb (R, 33 SQL refs in 9 files, EF ExtraField)
CREATE TABLE IF NOT EXISTS `extrafield` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Collapsed` INT NOT NULL DEFAULT 0,
  `EditPermissions` VARCHAR(255) NOT NULL DEFAULT '',
  `Fill` VARCHAR(255) NOT NULL DEFAULT '',
  `Form` INT NOT NULL DEFAULT 0,
  `FType` INT NOT NULL DEFAULT 0,
  `IsEncrypted` TINYINT(1) NOT NULL DEFAULT 0,
  `IsHidden` TINYINT(1) NOT NULL DEFAULT 0,
  `IsPassword` TINYINT(1) NOT NULL DEFAULT 0,
  `IsRestricted` TINYINT(1) NOT NULL DEFAULT 0,
  `LtGuid` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `NoBreak` INT NOT NULL DEFAULT 0,
  `Section` VARCHAR(255) NOT NULL DEFAULT '',
  `Sort` INT NOT NULL DEFAULT 0,
  `UnEditable` INT NOT NULL DEFAULT 0,
  `ViewPermissions` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- extrafielddata: 001_MireVia/src/ucExtraDataFields.vb (R/W, 10 SQL refs in 4 files, EF ExtraFieldData)
CREATE TABLE IF NOT EXISTS `extrafielddata` (
  `ExtraFieldID` INT NOT NULL DEFAULT 0,
  `ID` INT NOT NULL DEFAULT 0,
  `Value` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- favoritecategoryitems: 001_MireVia/src/ControlCenterDAL.vb (R/W, 6 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `favoritecategoryitems` (
  `AdditionalIdentifier` VARCHAR(255) NOT NULL DEFAULT '',
  `ItemGuid` VARCHAR(64) NOT NULL DEFAULT '',
  `Order` INT NOT NULL DEFAULT 0,
  `UserId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- filelibrary: 001_MireVia/src/ControlCenterDAL.vb (R/W, 6 SQL refs in 2 files, EF FileLibraryFile)
CREATE TABLE IF NOT EXISTS `filelibrary` (
  `FileId` INT NOT NULL AUTO_INCREMENT,
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `FileData` LONGBLOB NULL,
  `FileName` VARCHAR(255) NOT NULL DEFAULT '',
  `FileType` VARCHAR(255) NOT NULL DEFAULT '',
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `MD5` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`FileId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- founddevice: 001_MireVia/src/frmMain.LocationNodes.vb (R/W, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `founddevice` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `IpAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `LastUpdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LocationId` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- functions: 001_MireVia/src/ucScriptManager.ScriptLists.vb (R, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `functions` (
  `functionid` INT NOT NULL AUTO_INCREMENT,
  `Description` TEXT NULL,
  `FunctionFlag` INT NOT NULL DEFAULT 0,
  `FunctionType` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Parameters` INT NOT NULL DEFAULT 0,
  `ParamNames` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`functionid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- groupagents: 001_MireVia/src/modExpansion.vb (R/W, 30 SQL refs in 14 files)
-- AgentID is the group monitor's id: GroupMonitorData.vb inserts without it and reads LAST_INSERT_ID().
CREATE TABLE IF NOT EXISTS `groupagents` (
  `AgentID` INT NOT NULL AUTO_INCREMENT,
  `AlertAction` INT NOT NULL DEFAULT 0,
  `AlertMessage` TEXT NULL,
  `AlertStyle` INT NOT NULL DEFAULT 0,
  `Category` INT NOT NULL DEFAULT 0,
  `CheckAction` INT NOT NULL DEFAULT 0,
  `Comparor` INT NOT NULL DEFAULT 0,
  `ContactID` INT NOT NULL DEFAULT 0,
  `DataCollector` VARCHAR(255) NOT NULL DEFAULT '',
  `DataIn` TEXT NULL,
  `DataOut` TEXT NULL,
  `GroupID` INT NOT NULL DEFAULT 0,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `IDField` VARCHAR(255) NOT NULL DEFAULT '',
  `interval` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ScriptID` INT NOT NULL DEFAULT 0,
  `ScriptTarget` INT NOT NULL DEFAULT 0,
  `SearchID` INT NOT NULL DEFAULT 0,
  `TicketCategory` INT NOT NULL DEFAULT 0,
  `What` VARCHAR(255) NOT NULL DEFAULT '',
  `Where` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AgentID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- groupagentscontrol: 001_MireVia/src/frmAgentsList.vb (R, 8 SQL refs in 6 files)
CREATE TABLE IF NOT EXISTS `groupagentscontrol` (
  `GroupAgentID` INT NOT NULL AUTO_INCREMENT,
  `AgentID` INT NOT NULL DEFAULT 0,
  `NotGroupMaintained` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`GroupAgentID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- groupagentscontroldevices: 001_MireVia/src/GroupMonitorData.vb (R, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `groupagentscontroldevices` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `GroupAgentID` INT NOT NULL DEFAULT 0,
  `NotGroupMaintained` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- groupbackupjobs: 001_MireVia/src/Commands/Searches/DeleteSearchCommand.vb (R/W, 3 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `groupbackupjobs` (
  `GroupId` INT NOT NULL DEFAULT 0,
  `GroupJobID` INT NOT NULL DEFAULT 0,
  `SearchID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- groupdagents: 001_MireVia/src/modExpansion.vb (R/W, 18 SQL refs in 7 files)
CREATE TABLE IF NOT EXISTS `groupdagents` (
  `GroupDAgentID` INT NOT NULL AUTO_INCREMENT,
  `AgentID` INT NOT NULL DEFAULT 0,
  `AlertAction` INT NOT NULL DEFAULT 0,
  `ContactID` INT NOT NULL DEFAULT 0,
  `GroupID` INT NOT NULL DEFAULT 0,
  `ScriptID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`GroupDAgentID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- groupscripts: 001_MireVia/src/modExpansion.vb (R/W, 19 SQL refs in 7 files)
CREATE TABLE IF NOT EXISTS `groupscripts` (
  `DisableTimeZone` INT NOT NULL DEFAULT 0,
  `DistributionWindowAmount` VARCHAR(255) NOT NULL DEFAULT '',
  `DistributionWindowType` INT NOT NULL DEFAULT 0,
  `EffectiveStartDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ExcludeTimeEnd` DATETIME NULL,
  `ExcludeTimeStart` DATETIME NULL,
  `GroupID` INT NOT NULL DEFAULT 0,
  `GroupScriptGuid` VARCHAR(64) NOT NULL DEFAULT '',
  `GScriptID` INT NOT NULL AUTO_INCREMENT,
  `IncludeSubGroups` VARCHAR(255) NOT NULL DEFAULT '',
  `Interval` INT NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `OfflineOnly` INT NOT NULL DEFAULT 0,
  `Parameters` VARCHAR(255) NOT NULL DEFAULT '',
  `Priority` INT NOT NULL DEFAULT 0,
  `Repeat` INT NOT NULL DEFAULT 0,
  `RepeatAmount` INT NOT NULL DEFAULT 0,
  `RepeatStopAfter` INT NOT NULL DEFAULT 0,
  `RepeatType` INT NOT NULL DEFAULT 0,
  `RunScriptOnProbe` VARCHAR(255) NOT NULL DEFAULT '',
  `RunTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ScheduleDayofWeek` INT NOT NULL DEFAULT 0,
  `ScheduleType` INT NOT NULL DEFAULT 0,
  `ScheduleWeekofMonth` INT NOT NULL DEFAULT 0,
  `ScriptID` INT NOT NULL DEFAULT 0,
  `ScriptTarget` INT NOT NULL DEFAULT 0,
  `ScriptType` INT NOT NULL DEFAULT 0,
  `SearchID` INT NOT NULL DEFAULT 0,
  `SkipOffline` INT NOT NULL DEFAULT 0,
  `WakeOffline` INT NOT NULL DEFAULT 0,
  `WakeScript` TEXT NULL,
  PRIMARY KEY (`GScriptID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_agentdata: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_agentdata` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `EventDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `VALUE` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_agentdatadaily: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_agentdatadaily` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `EventDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `VALUE` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_agentdatamonthly: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_agentdatamonthly` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `YEAR` INT NOT NULL DEFAULT 0,
  `MONTH` INT NOT NULL DEFAULT 0,
  `VALUE` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_agentdataweekly: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_agentdataweekly` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `YEAR` INT NOT NULL DEFAULT 0,
  `WEEK` INT NOT NULL DEFAULT 0,
  `VALUE` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_agentdatayearly: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_agentdatayearly` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `YEAR` INT NOT NULL DEFAULT 0,
  `VALUE` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_agenthistory: 001_MireVia/src/frmAgents.LoadData.vb (R/W, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `h_agenthistory` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `EventDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `failed` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_agents: 001_MireVia/src/frmAgentsList.vb (R, 8 SQL refs in 5 files, EF MonitorHistory)
CREATE TABLE IF NOT EXISTS `h_agents` (
  `AgentID` INT NOT NULL AUTO_INCREMENT,
  `AgentStarted` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Checks` INT NOT NULL DEFAULT 0,
  `Fails` INT NOT NULL DEFAULT 0,
  `FailureRate` DOUBLE NOT NULL DEFAULT 0,
  `LastComputerID` INT NOT NULL DEFAULT 0,
  `LastFailData` VARCHAR(255) NOT NULL DEFAULT '',
  `LastFailDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LastSuccessData` VARCHAR(255) NOT NULL DEFAULT '',
  `LastSuccessDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LastWarningData` VARCHAR(255) NOT NULL DEFAULT '',
  `LastWarningDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`AgentID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_commands: 001_MireVia/src/ucScriptManager.StatsAndToolbar.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_commands` (
  `cmdID` INT NOT NULL DEFAULT 0,
  `Command` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  -- EF: MySQLDBContext maps Command.History (optional, Command the principal) as an independent
  -- association, whose key column EF names Command_CmdID on the history table.
  `Command_CmdID` INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_computerstatsdaily: 001_MireVia/src/ucGraph.vb (R, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_computerstatsdaily` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `CPU` INT NOT NULL DEFAULT 0,
  `DataIn` INT NOT NULL DEFAULT 0,
  `DataOut` INT NOT NULL DEFAULT 0,
  `EventDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `MEM` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_computerstatsmonthly: 001_MireVia/src/ucGraph.vb (R, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_computerstatsmonthly` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `CPU` INT NOT NULL DEFAULT 0,
  `DataIn` INT NOT NULL DEFAULT 0,
  `DataOut` INT NOT NULL DEFAULT 0,
  `MEM` VARCHAR(255) NOT NULL DEFAULT '',
  `YEAR` INT NOT NULL DEFAULT 0,
  `MONTH` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_computerstatsweekly: 001_MireVia/src/ucGraph.vb (R, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_computerstatsweekly` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `CPU` INT NOT NULL DEFAULT 0,
  `DataIn` INT NOT NULL DEFAULT 0,
  `DataOut` INT NOT NULL DEFAULT 0,
  `MEM` VARCHAR(255) NOT NULL DEFAULT '',
  `YEAR` INT NOT NULL DEFAULT 0,
  `WEEK` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_computerstatsyearly: 001_MireVia/src/ucGraph.vb (R, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_computerstatsyearly` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `CPU` INT NOT NULL DEFAULT 0,
  `DataIn` INT NOT NULL DEFAULT 0,
  `DataOut` INT NOT NULL DEFAULT 0,
  `MEM` VARCHAR(255) NOT NULL DEFAULT '',
  `YEAR` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_drivestatsdaily: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_drivestatsdaily` (
  `DriveID` INT NOT NULL DEFAULT 0,
  `EventDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Frag` VARCHAR(255) NOT NULL DEFAULT '',
  `Free` BIGINT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_drivestatsmonthly: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_drivestatsmonthly` (
  `DriveID` INT NOT NULL DEFAULT 0,
  `Frag` VARCHAR(255) NOT NULL DEFAULT '',
  `Free` BIGINT NOT NULL DEFAULT 0,
  `YEAR` INT NOT NULL DEFAULT 0,
  `MONTH` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_drivestatsweekly: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_drivestatsweekly` (
  `DriveID` INT NOT NULL DEFAULT 0,
  `Frag` VARCHAR(255) NOT NULL DEFAULT '',
  `Free` BIGINT NOT NULL DEFAULT 0,
  `YEAR` INT NOT NULL DEFAULT 0,
  `WEEK` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_drivestatsyearly: 001_MireVia/src/ucGraph.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_drivestatsyearly` (
  `DriveID` INT NOT NULL DEFAULT 0,
  `Frag` VARCHAR(255) NOT NULL DEFAULT '',
  `Free` BIGINT NOT NULL DEFAULT 0,
  `YEAR` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_eventlogs: 001_MireVia/src/frmOutput.ProbeTabs.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_eventlogs` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `EventID` INT NOT NULL DEFAULT 0,
  `LogName` VARCHAR(255) NOT NULL DEFAULT '',
  `Source` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_locationstats: 001_MireVia/src/Commands/Location/LocationDeleteCommand.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_locationstats` (
  `LocationID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_patching: 001_MireVia/src/modPatch.vb (R/W, 2 SQL refs in 2 files, EF HotfixHistory)
CREATE TABLE IF NOT EXISTS `h_patching` (
  `HisId` INT NOT NULL AUTO_INCREMENT,
  `CmdID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `FinishedDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Install` INT NOT NULL DEFAULT 0,
  `Patches` VARCHAR(255) NOT NULL DEFAULT '',
  `QueuedDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Result` VARCHAR(255) NOT NULL DEFAULT '',
  `Status` INT NOT NULL DEFAULT 0,
  `Success` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`HisId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probecollectedsnmp: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probecollectedsnmp` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probecommands: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/NetworkProbeMaximizedDataTileViewModel.DataQueries.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probecommands` (
  `CmdID` INT NOT NULL DEFAULT 0,
  `DateExecuted` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DateFinished` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `OutPut` TEXT NULL,
  `User` TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probehistory: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probehistory` (
  `DeviceID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_datainterfaces: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_datainterfaces` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_hcsampledinterface: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_hcsampledinterface` (
  `DeviceId` INT NOT NULL DEFAULT 0,
  `InterfaceIndex` INT NOT NULL DEFAULT 0,
  `ifInOctects` BIGINT NOT NULL DEFAULT 0,
  `ifOutOctects` BIGINT NOT NULL DEFAULT 0,
  `LastUpdate` DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_hostedresources: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_hostedresources` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_ifmib: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_ifmib` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_printererrors: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_printererrors` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_printermarkers: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_printermarkers` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_printermarkersupplies: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_printermarkersupplies` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_sampledinterface: 001_MireVia/src/ucGraph.vb (R/W, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_sampledinterface` (
  `DeviceID` INT NOT NULL DEFAULT 0,
  `ifInOctects` VARCHAR(255) NOT NULL DEFAULT '',
  `ifOutOctects` VARCHAR(255) NOT NULL DEFAULT '',
  `InterfaceIndex` INT NOT NULL DEFAULT 0,
  `LastUpdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00'
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_storageareas: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_storageareas` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_probeinternal_systeminfo: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_probeinternal_systeminfo` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_redirector: 001_MireVia/src/modTunnels.vb (R/W, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `h_redirector` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Duration` INT NOT NULL DEFAULT 0,
  `EndTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Reason` VARCHAR(255) NOT NULL DEFAULT '',
  `RedirName` VARCHAR(255) NOT NULL DEFAULT '',
  `RemoteIP` VARCHAR(255) NOT NULL DEFAULT '',
  `StartTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `UserID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_scripts: 001_MireVia/src/ucScriptDebug.vb (R, 12 SQL refs in 7 files, EF h_scripts)
CREATE TABLE IF NOT EXISTS `h_scripts` (
  `HisID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `FinishStatus` INT NOT NULL DEFAULT 0,
  `HistoryDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Message` VARCHAR(255) NOT NULL DEFAULT '',
  `RunByUser` VARCHAR(255) NOT NULL DEFAULT '',
  `ScriptID` INT NOT NULL DEFAULT 0,
  `ScriptStatus` INT NOT NULL DEFAULT 0,
  `StartedDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `StepID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`HisID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- h_users: 001_MireVia/src/clsAuditing.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `h_users` (
  `AuditAction` INT NOT NULL DEFAULT 0,
  `ID` INT NOT NULL DEFAULT 0,
  `Message` TEXT NULL,
  `Undo` TEXT NULL,
  `UserID` INT NOT NULL DEFAULT 0,
  `ObjectGuid` VARCHAR(64) NOT NULL DEFAULT '',
  `ObjectName` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- heartbeatcomputers: 001_MireVia/src/ComputerScreen/Classes/GeneralComputerInfo.vb (R, 3 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `heartbeatcomputers` (
  `ComputerID` INT NOT NULL AUTO_INCREMENT,
  `LastHeartbeatTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `RunLevel` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- hotfix: 001_MireVia/src/modCommands.ProcessCommandArgs.vb (R/W, 27 SQL refs in 11 files, EF Hotfix)
CREATE TABLE IF NOT EXISTS `hotfix` (
  `HotFixID` VARCHAR(255) NOT NULL DEFAULT '',
  `Approved` INT NOT NULL DEFAULT 0,
  `CmdID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Failed` INT NOT NULL DEFAULT 0,
  `FinishedDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `InstallDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Installed` INT NOT NULL DEFAULT 0,
  `InstallType` INT NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `os` VARCHAR(255) NOT NULL DEFAULT '',
  `Pushed` INT NOT NULL DEFAULT 0,
  `QueuedDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `stage` INT NOT NULL DEFAULT 0,
  `Success` INT NOT NULL DEFAULT 0,
  `version` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ComputerID`, `HotFixID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- hotfixcompliancedata: 001_MireVia/src/PatchManagerDevicesListSource.vb (R, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `hotfixcompliancedata` (
  `Compliance` VARCHAR(255) NOT NULL DEFAULT '',
  `ComputerID` INT NOT NULL DEFAULT 0,
  `FailedCount` INT NOT NULL DEFAULT 0,
  `Last_Updated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `NotAttemptedCount` INT NOT NULL DEFAULT 0,
  `SuccessCount` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- hotfixdata: 001_MireVia/src/frmScripts.FunctionDescriptions.vb (R/W, 15 SQL refs in 9 files, EF HotfixData)
CREATE TABLE IF NOT EXISTS `hotfixdata` (
  `ApprovalPolicyCount` INT NOT NULL DEFAULT 0,
  `Bulletin` VARCHAR(255) NOT NULL DEFAULT '',
  `Category` INT NOT NULL DEFAULT 0,
  `CategoryName` VARCHAR(255) NOT NULL DEFAULT '',
  `CommunityApproved` INT NOT NULL DEFAULT 0,
  `CVSS` DOUBLE NOT NULL DEFAULT 0,
  `Date_Added` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Discovered` INT NOT NULL DEFAULT 0,
  `DownloadURL` VARCHAR(255) NOT NULL DEFAULT '',
  `EvvaLinApproved` INT NOT NULL DEFAULT 0,
  `FileName` VARCHAR(255) NOT NULL DEFAULT '',
  `HotFixID` VARCHAR(255) NOT NULL DEFAULT '',
  `Ignore` INT NOT NULL DEFAULT 0,
  `IsThirdParty` TINYINT NOT NULL DEFAULT 0,
  `kbID` VARCHAR(255) NOT NULL DEFAULT '',
  `LTProductKey` VARCHAR(255) NOT NULL DEFAULT '',
  `Manufacturer` VARCHAR(255) NOT NULL DEFAULT '',
  `Missing` INT NOT NULL DEFAULT 0,
  `OS` VARCHAR(255) NOT NULL DEFAULT '',
  `PatchType` VARCHAR(255) NOT NULL DEFAULT '',
  `Restart` INT NOT NULL DEFAULT 0,
  `Severity` VARCHAR(255) NOT NULL DEFAULT '',
  `SupportURL` VARCHAR(255) NOT NULL DEFAULT '',
  `Switches` VARCHAR(255) NOT NULL DEFAULT '',
  `Title` VARCHAR(255) NOT NULL DEFAULT '',
  `Uninstall` INT NOT NULL DEFAULT 0,
  `UserApproved` INT NOT NULL DEFAULT 0,
  `Version` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- hotfixgroups: 001_MireVia/src/modCommands.ProcessCommandArgs.vb (R/W, 6 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `hotfixgroups` (
  `Approved` TINYINT NOT NULL DEFAULT 0,
  `GroupID` INT NOT NULL DEFAULT 0,
  `HotFixID` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- hotfixscripts: 001_MireVia/src/modCommands.ProcessCommandArgs.vb (R, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `hotfixscripts` (
  `HotfixID` INT NOT NULL DEFAULT 0,
  `ScriptGUID` VARCHAR(64) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- hudmain: 001_MireVia/src/ControlCenterDAL.vb (R/W, 13 SQL refs in 5 files)
CREATE TABLE IF NOT EXISTS `hudmain` (
  `HudID` INT NOT NULL AUTO_INCREMENT,
  `Enabled` TINYINT NOT NULL DEFAULT 0,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `Icon` LONGBLOB NULL,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ReadPermission` VARCHAR(255) NOT NULL DEFAULT '',
  `Section1HW` VARCHAR(255) NOT NULL DEFAULT '',
  `Section2HW` VARCHAR(255) NOT NULL DEFAULT '',
  `SectionType` INT NOT NULL DEFAULT 0,
  `ShowInToolbar` TINYINT NOT NULL DEFAULT 0,
  `WindowTitle` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`HudID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- huduser: 001_MireVia/src/ControlCenterDAL.vb (R/W, 2 SQL refs in 2 files): the items of a HUD
-- (deleted with it), each a query whose rows frmHUD shows in the HUD's section 1 or 2, in Position order.
CREATE TABLE IF NOT EXISTS `huduser` (
  `HUDUserID` INT NOT NULL AUTO_INCREMENT,
  `HUDID` INT NOT NULL DEFAULT 0,
  `Section` INT NOT NULL DEFAULT 1,
  `Position` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `SQL` TEXT NULL,
  PRIMARY KEY (`HUDUserID`),
  KEY `HUDID` (`HUDID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- igniteguids: 001_MireVia/src/ucExtraDataFields.vb (R, 1 SQL refs in 1 files, EF IgniteGuid)
CREATE TABLE IF NOT EXISTS `igniteguids` (
  `GUID` VARCHAR(255) NOT NULL DEFAULT '',
  `Type` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`GUID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ind_config: 001_MireVia/src/IndicatorService.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `ind_config` (
  `ConfigID` INT NOT NULL AUTO_INCREMENT,
  `ComputerIdentifier` VARCHAR(255) NOT NULL DEFAULT '',
  `ControlCenterVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `UserID` INT NOT NULL DEFAULT 0,
  `WPFRenderScore` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ConfigID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ind_connection: 001_MireVia/src/IndicatorService.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `ind_connection` (
  `ConnectionID` INT NOT NULL AUTO_INCREMENT,
  `ConfigID` INT NOT NULL DEFAULT 0,
  `ExternalIP` VARCHAR(255) NOT NULL DEFAULT '',
  `LocalIP` VARCHAR(255) NOT NULL DEFAULT '',
  `SessionIdentifier` VARCHAR(255) NOT NULL DEFAULT '',
  `TZOffset` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ConnectionID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ind_data: 001_MireVia/src/IndicatorService.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `ind_data` (
  `ActivityId` INT NOT NULL DEFAULT 0,
  `ConnectionId` INT NOT NULL DEFAULT 0,
  `SessionIdentifier` VARCHAR(255) NOT NULL DEFAULT '',
  `What` INT NOT NULL DEFAULT 0,
  `Initiated` BIGINT NULL,
  `Open` BIGINT NULL,
  `LoadComplete` BIGINT NULL,
  `Tag` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- infocategories: 003_EvvaLinData/src/Models/DataModels.vb (R, EF model InfoCategory)
CREATE TABLE IF NOT EXISTS `infocategories` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `CategoryName` VARCHAR(255) NOT NULL DEFAULT '',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Image` VARCHAR(255) NOT NULL DEFAULT '',
  `Keywords` VARCHAR(255) NOT NULL DEFAULT '',
  `ListHide` INT NOT NULL DEFAULT 0,
  `Related` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- infocategory: 001_MireVia/src/frmLocation.FormLoad.vb (R, 13 SQL refs in 10 files)
CREATE TABLE IF NOT EXISTS `infocategory` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Action` INT NOT NULL DEFAULT 0,
  `Category` INT NOT NULL DEFAULT 0,
  `CategoryName` VARCHAR(255) NOT NULL DEFAULT '',
  `Description` TEXT NULL,
  `Finish` VARCHAR(255) NOT NULL DEFAULT '',
  `Infobase` VARCHAR(255) NOT NULL DEFAULT '',
  `Keywords` VARCHAR(255) NOT NULL DEFAULT '',
  `Last` VARCHAR(255) NOT NULL DEFAULT '',
  `ListHide` VARCHAR(255) NOT NULL DEFAULT '',
  `Priority` INT NOT NULL DEFAULT 0,
  `Project` VARCHAR(255) NOT NULL DEFAULT '',
  `Request` VARCHAR(255) NOT NULL DEFAULT '',
  `Ticket` TINYINT NOT NULL DEFAULT 0,
  `Time` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Total` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- informationbase: 001_MireVia/src/frmTicket.PublishAndCategory.vb (R/W, 9 SQL refs in 7 files)
CREATE TABLE IF NOT EXISTS `informationbase` (
  `Article` INT NOT NULL DEFAULT 0,
  `Author` VARCHAR(255) NOT NULL DEFAULT '',
  `Category` INT NOT NULL DEFAULT 0,
  `ClientLimited` INT NOT NULL DEFAULT 0,
  `Data` LONGTEXT NULL,
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ID` INT NOT NULL DEFAULT 0,
  `Importance` INT NOT NULL DEFAULT 0,
  `Keywords` VARCHAR(255) NOT NULL DEFAULT '',
  `Rating` VARCHAR(255) NOT NULL DEFAULT '',
  `SubCategory` INT NOT NULL DEFAULT 0,
  `Title` VARCHAR(255) NOT NULL DEFAULT '',
  `Views` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- internalcommands: 001_MireVia/src/MessagingService/InternalCommands/InternalCommandDispatcher.vb (W): the
-- internal command messages of the bus, read by the server (Status 0 new; the server sets it when done)
CREATE TABLE IF NOT EXISTS `internalcommands` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `InternalCommandID` INT NOT NULL DEFAULT 0,
  `CommandName` VARCHAR(255) NOT NULL DEFAULT '',
  `Data` LONGTEXT NULL,
  `Tags` TEXT NULL,
  `UserID` INT NOT NULL DEFAULT 0,
  `DateAdded` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Status` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_bios: 001_MireVia/src/frmOutput.SelfProbing.vb (R, 2 SQL refs in 2 files, EF InventoryBios)
CREATE TABLE IF NOT EXISTS `inv_bios` (
  `ComputerID` INT NOT NULL AUTO_INCREMENT,
  `ACPISupport` INT NOT NULL DEFAULT 0,
  `AGPSupport` INT NOT NULL DEFAULT 0,
  `APMSupport` INT NOT NULL DEFAULT 0,
  `BIOSChar` INT NOT NULL DEFAULT 0,
  `BIOSDate` VARCHAR(255) NOT NULL DEFAULT '',
  `BIOSSize` INT NOT NULL DEFAULT 0,
  `BIOSVendor` VARCHAR(255) NOT NULL DEFAULT '',
  `BIOSVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DMIVersion` INT NOT NULL DEFAULT 0,
  `EMBCTLVersion` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `ESCDSupport` INT NOT NULL DEFAULT 0,
  `I2OBootSupport` INT NOT NULL DEFAULT 0,
  `NetBootSupport` INT NOT NULL DEFAULT 0,
  `PCISupport` INT NOT NULL DEFAULT 0,
  `PCMCIASupport` INT NOT NULL DEFAULT 0,
  `Portable` INT NOT NULL DEFAULT 0,
  `PowerOnReason` INT NOT NULL DEFAULT 0,
  `SmartBattery` INT NOT NULL DEFAULT 0,
  `SMBiosVersion` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `SYSBIOSVersion` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `UEFISupport` INT NOT NULL DEFAULT 0,
  `USBLegacySupport` INT NOT NULL DEFAULT 0,
  `VirtualMachine` INT NOT NULL DEFAULT 0,
  `VLVESASupport` INT NOT NULL DEFAULT 0,
  `VMhost` VARCHAR(255) NOT NULL DEFAULT '',
  `VMName` VARCHAR(255) NOT NULL DEFAULT '',
  `VMType` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_chassis: 001_MireVia/src/frmOutput.TabHandlers.vb (R, 5 SQL refs in 4 files, EF InventoryChassis)
CREATE TABLE IF NOT EXISTS `inv_chassis` (
  `ComputerID` INT NOT NULL AUTO_INCREMENT,
  `AssetTag` VARCHAR(255) NOT NULL DEFAULT '',
  `ChassisLock` INT NOT NULL DEFAULT 0,
  `ChassisType` VARCHAR(255) NOT NULL DEFAULT '',
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Family` VARCHAR(255) NOT NULL DEFAULT '',
  `HeightUnits` INT NOT NULL DEFAULT 0,
  `Manufacturer` VARCHAR(255) NOT NULL DEFAULT '',
  `MBManufacturer` VARCHAR(255) NOT NULL DEFAULT '',
  `MBProduct` VARCHAR(255) NOT NULL DEFAULT '',
  `MBSerialNumber` VARCHAR(255) NOT NULL DEFAULT '',
  `MBVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `PowerSupplyBootState` INT NOT NULL DEFAULT 0,
  `ProductName` VARCHAR(255) NOT NULL DEFAULT '',
  `SerialNumber` VARCHAR(255) NOT NULL DEFAULT '',
  `SKUNumber` VARCHAR(255) NOT NULL DEFAULT '',
  `SystemBootState` INT NOT NULL DEFAULT 0,
  `ThermalBootState` INT NOT NULL DEFAULT 0,
  `UUID` VARCHAR(255) NOT NULL DEFAULT '',
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_devices: 001_MireVia/src/frmOutput.TabClicks.vb (R, 9 SQL refs in 3 files, EF InventoryDevice)
CREATE TABLE IF NOT EXISTS `inv_devices` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DeviceType` VARCHAR(255) NOT NULL DEFAULT '',
  `DriverDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DriverFile` VARCHAR(255) NOT NULL DEFAULT '',
  `DriverName` VARCHAR(255) NOT NULL DEFAULT '',
  `DriverVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `Manufacturer` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `PNPDeviceID` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_memoryslots: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Normal/HardwareNormalDataTileViewModel.vb (R, 5 SQL refs in 3 files, EF InventoryMemorySlot)
CREATE TABLE IF NOT EXISTS `inv_memoryslots` (
  `SlotHandle` INT NOT NULL AUTO_INCREMENT,
  `AssetTag` VARCHAR(255) NOT NULL DEFAULT '',
  `Bank` VARCHAR(255) NOT NULL DEFAULT '',
  `ComputerID` INT NOT NULL DEFAULT 0,
  `DataWidth` INT NOT NULL DEFAULT 0,
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `FormFactor` INT NOT NULL DEFAULT 0,
  `Manufacturer` VARCHAR(255) NOT NULL DEFAULT '',
  `MemoryType` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `PartNumber` VARCHAR(255) NOT NULL DEFAULT '',
  `SerialNumber` VARCHAR(255) NOT NULL DEFAULT '',
  `Size` INT NOT NULL DEFAULT 0,
  `Speed` INT NOT NULL DEFAULT 0,
  `TotalWidth` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`SlotHandle`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_networkcard: 001_MireVia/src/frmOutput.TabClicks.vb (R, 4 SQL refs in 3 files, EF InventoryNetworkCard)
CREATE TABLE IF NOT EXISTS `inv_networkcard` (
  `AdapterType` VARCHAR(255) NOT NULL DEFAULT '',
  `BytesRec` BIGINT NOT NULL DEFAULT 0,
  `BytesSent` BIGINT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `DHCPEnabled` INT NOT NULL DEFAULT 0,
  `Gateway` VARCHAR(255) NOT NULL DEFAULT '',
  `IPAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `IPv6` VARCHAR(255) NOT NULL DEFAULT '',
  `MAC` VARCHAR(255) NOT NULL DEFAULT '',
  `MTU` INT NOT NULL DEFAULT 0,
  `NetMask` VARCHAR(255) NOT NULL DEFAULT '',
  `PNPDeviceID` VARCHAR(255) NOT NULL DEFAULT '',
  `RoutingEnabled` INT NOT NULL DEFAULT 0,
  `Speed` INT NOT NULL DEFAULT 0,
  `Status` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_operatingsystem: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/SystemMaximizedDataTileViewModel.vb (R, 2 SQL refs in 2 files, EF InventoryOperatingSystem)
CREATE TABLE IF NOT EXISTS `inv_operatingsystem` (
  `computerid` INT NOT NULL AUTO_INCREMENT,
  `BaseFolder` VARCHAR(255) NOT NULL DEFAULT '',
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Domain` VARCHAR(255) NOT NULL DEFAULT '',
  `DomainController` INT NOT NULL DEFAULT 0,
  `InstallDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Licensed` INT NOT NULL DEFAULT 0,
  `MajorVersion` INT NOT NULL DEFAULT 0,
  `MediaCenter` INT NOT NULL DEFAULT 0,
  `MiniorVersion` INT NOT NULL DEFAULT 0,
  `MinorVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `NET_Version` VARCHAR(255) NOT NULL DEFAULT '',
  `NoGUI` INT NOT NULL DEFAULT 0,
  `ProductInfo` INT NOT NULL DEFAULT 0,
  `ProductType` INT NOT NULL DEFAULT 0,
  `Server` INT NOT NULL DEFAULT 0,
  `ServicePack` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `ServicePackName` VARCHAR(255) NOT NULL DEFAULT '',
  `Starter` INT NOT NULL DEFAULT 0,
  `Suite` INT NOT NULL DEFAULT 0,
  `SystemDrive` VARCHAR(255) NOT NULL DEFAULT '',
  `Tablet` INT NOT NULL DEFAULT 0,
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  `64Bit` TINYINT NOT NULL DEFAULT 0,
  PRIMARY KEY (`computerid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_probefansensor: 001_MireVia/src/frmOutput.TabClicks.vb (R, 2 SQL refs in 2 files, EF InventoryProbeFanSensor)
CREATE TABLE IF NOT EXISTS `inv_probefansensor` (
  `ComputerId` INT NOT NULL DEFAULT 0,
  `DeviceType` INT NOT NULL DEFAULT 0,
  `MaxValue` DECIMAL(18,4) NOT NULL DEFAULT 0,
  `Monitor` VARCHAR(255) NOT NULL DEFAULT '',
  `Sensor` VARCHAR(255) NOT NULL DEFAULT '',
  `SensorID` INT NOT NULL DEFAULT 0,
  `Value` DECIMAL(18,4) NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_processor: 001_MireVia/src/frmOutput.SelfProbing.vb (R, 3 SQL refs in 3 files, EF InventoryProcessor)
CREATE TABLE IF NOT EXISTS `inv_processor` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Cores` INT NOT NULL DEFAULT 0,
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DEP` INT NOT NULL DEFAULT 0,
  `Enabled` INT NOT NULL DEFAULT 0,
  `family` INT NOT NULL DEFAULT 0,
  `HardwareThread` INT NOT NULL DEFAULT 0,
  `L1Cache` INT NOT NULL DEFAULT 0,
  `L2Cache` INT NOT NULL DEFAULT 0,
  `L3Cache` INT NOT NULL DEFAULT 0,
  `Manufacturer` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `PartNumber` VARCHAR(255) NOT NULL DEFAULT '',
  `PowerControl` INT NOT NULL DEFAULT 0,
  `ProcessorHandle` INT NOT NULL DEFAULT 0,
  `SerialNumber` VARCHAR(255) NOT NULL DEFAULT '',
  `SixityFourBit` INT NOT NULL DEFAULT 0,
  `Socket` VARCHAR(255) NOT NULL DEFAULT '',
  `Speed` INT NOT NULL DEFAULT 0,
  `Threads` INT NOT NULL DEFAULT 0,
  `Virutalization` INT NOT NULL DEFAULT 0,
  `64bit` TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_systemslots: 001_MireVia/src/frmOutput.TabClicks.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `inv_systemslots` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Computerid` INT NOT NULL DEFAULT 0,
  `HotPlug` INT NOT NULL DEFAULT 0,
  `InUse` VARCHAR(255) NOT NULL DEFAULT '',
  `Length` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `PowerMgmt` INT NOT NULL DEFAULT 0,
  `Type` INT NOT NULL DEFAULT 0,
  `BusWidth` VARCHAR(255) NOT NULL DEFAULT '',
  `3.3Volts` INT NOT NULL DEFAULT 0,
  `5.0Volts` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- inv_videocard: 001_MireVia/src/frmOutput.TabClicks.vb (R, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `inv_videocard` (
  `AdapterDAC` VARCHAR(255) NOT NULL DEFAULT '',
  `Architecture` VARCHAR(255) NOT NULL DEFAULT '',
  `BitsPerPixel` VARCHAR(255) NOT NULL DEFAULT '',
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Memory` INT NOT NULL DEFAULT 0,
  `MemoryType` INT NOT NULL DEFAULT 0,
  `Mode` INT NOT NULL DEFAULT 0,
  `PNPDeviceID` INT NOT NULL DEFAULT 0,
  `VideoProcessor` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ipservices: 001_MireVia/src/frmOutput.RsopTree.vb (R, 5 SQL refs in 3 files, EF IPServices)
CREATE TABLE IF NOT EXISTS `ipservices` (
  `description` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `port` INT NOT NULL DEFAULT 0,
  `protocol` INT NOT NULL DEFAULT 0,
  `What` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- licensemanagement: 001_MireVia/src/frmLicense.vb (R/W, 5 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `licensemanagement` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `LicenseCount` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ProductKeyID` INT NOT NULL DEFAULT 0,
  `SearchString` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- links: 001_MireVia/src/frmMain.TreeEdit.vb (R/W, 7 SQL refs in 5 files)
CREATE TABLE IF NOT EXISTS `links` (
  `LinkID` INT NOT NULL AUTO_INCREMENT,
  `Category` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `URL` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`LinkID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- languagepacks: 003_EvvaLinData EF model LanguagePack (requested by F: LocalizationService and the
-- login window's language list)
CREATE TABLE IF NOT EXISTS `languagepacks` (
  `CultureCode` VARCHAR(20) NOT NULL,
  `ReadControl` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`CultureCode`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- localizationresources: 003_EvvaLinData/src/Models/Localization.vb (R, EF model LocalizationResource)
CREATE TABLE IF NOT EXISTS `localizationresources` (
  `Category` VARCHAR(100) NOT NULL DEFAULT '',
  `CultureCode` VARCHAR(20) NOT NULL DEFAULT '',
  `Key` VARCHAR(255) NOT NULL DEFAULT '',
  `Value` TEXT NULL,
  PRIMARY KEY (`Category`, `Key`, `CultureCode`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- localizations: 003_EvvaLinData/src/Models/Localization.vb (R, EF model Localization)
CREATE TABLE IF NOT EXISTS `localizations` (
  `Category` VARCHAR(255) NOT NULL DEFAULT '',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Key` VARCHAR(255) NOT NULL DEFAULT '',
  `Note` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- locationbookmarks: 001_MireVia/src/ucInterfaceSampledDataGraph.vb (R/W, 5 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `locationbookmarks` (
  `BookmarkId` INT NOT NULL AUTO_INCREMENT,
  `BookmarkData` LONGTEXT NULL,
  `BookmarkName` VARCHAR(255) NOT NULL DEFAULT '',
  `BookmarkType` INT NOT NULL DEFAULT 0,
  `LocationID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`BookmarkId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- locations: 001_MireVia/src/ControlCenterDAL.vb (R/W, 120 SQL refs in 66 files, EF Location)
CREATE TABLE IF NOT EXISTS `locations` (
  `LocationID` INT NOT NULL AUTO_INCREMENT,
  `Address` VARCHAR(255) NOT NULL DEFAULT '',
  `Address2` VARCHAR(255) NOT NULL DEFAULT '',
  `AlertAction` INT NOT NULL DEFAULT 0,
  `AlertMessage` VARCHAR(255) NOT NULL DEFAULT '',
  `City` VARCHAR(255) NOT NULL DEFAULT '',
  `ClientID` INT NOT NULL DEFAULT 0,
  `Comments` VARCHAR(255) NOT NULL DEFAULT '',
  `ContactID` INT NOT NULL DEFAULT 0,
  `Country` VARCHAR(255) NOT NULL DEFAULT '',
  `Data1` INT NOT NULL DEFAULT 0,
  `Data2` INT NOT NULL DEFAULT 0,
  `DestinationID` INT NOT NULL DEFAULT 0,
  `Fax` VARCHAR(255) NOT NULL DEFAULT '',
  `GroupID` INT NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `MaintenanceID` INT NOT NULL DEFAULT 0,
  `MaintWindowApplied` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `PasswordID` INT NOT NULL DEFAULT 0,
  `Phone` VARCHAR(255) NOT NULL DEFAULT '',
  `ProbeID` INT NOT NULL DEFAULT 0,
  `Router` VARCHAR(255) NOT NULL DEFAULT '',
  `RouterPort` INT NOT NULL DEFAULT 0,
  `SCDrive` VARCHAR(255) NOT NULL DEFAULT '',
  `SCExtra1` VARCHAR(255) NOT NULL DEFAULT '',
  `SCExtra2` VARCHAR(255) NOT NULL DEFAULT '',
  `Schedule` INT NOT NULL DEFAULT 0,
  `SCPassword` VARCHAR(255) NOT NULL DEFAULT '',
  `SCRouterAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `SCUsername` VARCHAR(255) NOT NULL DEFAULT '',
  `SNMPCommunity` VARCHAR(255) NOT NULL DEFAULT '',
  `State` VARCHAR(255) NOT NULL DEFAULT '',
  `TemplateID` INT NOT NULL DEFAULT 0,
  `TrayTicketCategory` INT NOT NULL DEFAULT 0,
  `Zip` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`LocationID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- lookupdevicecode: 001_MireVia/src/frmProbeControlCenter.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `lookupdevicecode` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `DeviceCode` VARCHAR(64) NOT NULL DEFAULT '',
  `DeviceType` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- lookupiananumbers: 001_MireVia/src/frmProbeControlCenter.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `lookupiananumbers` (
  `Number` VARCHAR(64) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- lt_loadedoids: 001_MireVia/src/frmProbeControlCenter.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `lt_loadedoids` (
  `OID` INT NOT NULL DEFAULT 0,
  `OIDAccessType` INT NOT NULL DEFAULT 0,
  `OIDDescription` TEXT NULL,
  `OIDFullName` VARCHAR(255) NOT NULL DEFAULT '',
  `OIDModules` VARCHAR(255) NOT NULL DEFAULT '',
  `OIDName` VARCHAR(255) NOT NULL DEFAULT '',
  `OIDSyntax` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- lt_newsusers: 001_MireVia/src/ucLTNewsItem.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `lt_newsusers` (
  `NewsID` INT NOT NULL DEFAULT 0,
  `NewsPostDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `UserID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- lt_patchinformation: 001_MireVia/src/clsCache.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `lt_patchinformation` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- lt_scriptdebugging: 001_MireVia/src/frmScripts.DebugSession.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `lt_scriptdebugging` (
  `DebuggingInformation` MEDIUMTEXT NOT NULL DEFAULT '',
  `ScriptId` INT NOT NULL DEFAULT 0,
  `UserId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- lt_scripts: 001_MireVia/src/modExpansion.vb (R, 43 SQL refs in 22 files, EF LT_Script)
CREATE TABLE IF NOT EXISTS `lt_scripts` (
  `ScriptID` INT NOT NULL AUTO_INCREMENT,
  `ComputerScript` INT NOT NULL DEFAULT 0,
  `EditPermission` VARCHAR(255) NOT NULL DEFAULT '',
  `FolderID` INT NOT NULL DEFAULT 0,
  `FunctionScript` INT NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `LicenseData` LONGBLOB NULL,
  `LocationScript` INT NOT NULL DEFAULT 0,
  `MaintenanceScript` INT NOT NULL DEFAULT 0,
  `Parameters` VARCHAR(255) NOT NULL DEFAULT '',
  `Permission` VARCHAR(255) NOT NULL DEFAULT '',
  `ScriptData` LONGBLOB NULL,
  `ScriptFlags` INT NOT NULL DEFAULT 0,
  `ScriptGuid` VARCHAR(255) NOT NULL DEFAULT '',
  `ScriptName` VARCHAR(255) NOT NULL DEFAULT '',
  `ScriptNotes` TEXT NULL,
  `ScriptVersion` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ScriptID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- mactable: 001_MireVia/src/modMessageParser.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `mactable` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Company` VARCHAR(255) NOT NULL DEFAULT '',
  `MAC` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- maintenancemode: 001_MireVia/src/modMessageParser.vb (R/W, 9 SQL refs in 6 files)
-- One row per computer: modCommands.ProcessCommandArgs.vb merges a new mode ON DUPLICATE KEY (EF key ComputerID).
CREATE TABLE IF NOT EXISTS `maintenancemode` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Durration` INT NOT NULL DEFAULT 0,
  `Mode` INT NOT NULL DEFAULT 0,
  `TimeStart` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `UserID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- maintenancemodequeue: 003_EvvaLinData/src/Access/Models/PatchPolicies.vb (EF ComputerMaintenanceQueue): maintenance windows queued for a device
CREATE TABLE IF NOT EXISTS `maintenancemodequeue` (
  `QueueID` INT NOT NULL AUTO_INCREMENT,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `TimeStart` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Duration` INT NOT NULL DEFAULT 0,
  `Mode` INT NOT NULL DEFAULT 0,
  `Comments` TEXT NULL,
  `UserID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`QueueID`),
  KEY `ComputerID` (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- maintenancewindow: 001_MireVia/src/modMaintenanceWindows.vb (R/W, 9 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `maintenancewindow` (
  `Comment` TEXT NULL,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `MaintenanceID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Permission` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- maintenancewindows: 001_MireVia/src/modMaintenanceWindows.vb (R/W, 9 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `maintenancewindows` (
  `DayOfWeek` INT NOT NULL DEFAULT 0,
  `Duration` INT NOT NULL DEFAULT 0,
  `MaintenanceID` INT NOT NULL DEFAULT 0,
  `Mode` INT NOT NULL DEFAULT 0,
  `TimeStart` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `WindowID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- managedservicedefinitions: 001_MireVia/src/ManagedServiceRepository.vb (R/W; the managed service catalog)
CREATE TABLE IF NOT EXISTS `managedservicedefinitions` (
  `ServiceDefinitionID` INT NOT NULL AUTO_INCREMENT,
  `ServiceDefinitionGuid` VARCHAR(36) NOT NULL DEFAULT '',
  `SKU` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Description` TEXT NULL,
  `ServiceType` INT NOT NULL DEFAULT 0,
  `IsDeployed` TINYINT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ServiceDefinitionID`),
  KEY `SKU` (`SKU`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- managedservicexref: 001_MireVia/src/ManagedServiceRepository.vb (R/W; a definition applied to a client (TargetTypeFlags 256), location (2) or group (32))
CREATE TABLE IF NOT EXISTS `managedservicexref` (
  `ServiceDefinitionID` INT NOT NULL DEFAULT 0,
  `TargetID` INT NOT NULL DEFAULT 0,
  `TargetTypeFlags` INT NOT NULL DEFAULT 0,
  `SearchID` INT NOT NULL DEFAULT 0,
  `ApplyCount` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ServiceDefinitionID`, `TargetID`, `TargetTypeFlags`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- mastergroups: 001_MireVia/src/frmMain.GroupsDragDrop.vb (R/W, 185 SQL refs in 32 files, EF MasterGroup)
CREATE TABLE IF NOT EXISTS `mastergroups` (
  `GroupID` INT NOT NULL AUTO_INCREMENT,
  `AutoJoinScript` INT NOT NULL DEFAULT 0,
  `Children` VARCHAR(255) NOT NULL DEFAULT '',
  `ContactJoin` VARCHAR(255) NOT NULL DEFAULT '',
  `Control` INT NOT NULL DEFAULT 0,
  `ControlID` INT NOT NULL DEFAULT 0,
  `Depth` INT NOT NULL DEFAULT 0,
  `FullName` VARCHAR(255) NOT NULL DEFAULT '',
  `GroupType` INT NOT NULL DEFAULT 0,
  `GUID` VARCHAR(255) NOT NULL DEFAULT '',
  `LimitToParent` INT NOT NULL DEFAULT 0,
  `MaintenanceID` INT NOT NULL DEFAULT 0,
  `MaintWindowApplied` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Master` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `NetworkJoin` VARCHAR(255) NOT NULL DEFAULT '',
  `Notes` VARCHAR(255) NOT NULL DEFAULT '',
  `ParentID` INT NOT NULL DEFAULT 0,
  `Parents` VARCHAR(255) NOT NULL DEFAULT '',
  `Permissions` INT NOT NULL DEFAULT 0,
  `Priority` INT NOT NULL DEFAULT 0,
  `Template` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`GroupID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- monitortrendingdata: 001_MireVia/src/frmAgents.TrendChart.vb (R, TrendChart.vb TrendingData): a monitor's
-- trending samples, one row per period (PeriodId = 1 + day*24 + hour, day 0 = continuous)
CREATE TABLE IF NOT EXISTS `monitortrendingdata` (
  `AgentID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `PeriodId` INT NOT NULL DEFAULT 0,
  `SampleDateZero` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateOne` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateTwo` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateThree` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateFour` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateFive` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateSix` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateSeven` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateEight` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SampleDateNine` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DataPointZero` DOUBLE NOT NULL DEFAULT 0,
  `DataPointOne` DOUBLE NOT NULL DEFAULT 0,
  `DataPointTwo` DOUBLE NOT NULL DEFAULT 0,
  `DataPointThree` DOUBLE NOT NULL DEFAULT 0,
  `DataPointFour` DOUBLE NOT NULL DEFAULT 0,
  `DataPointFive` DOUBLE NOT NULL DEFAULT 0,
  `DataPointSix` DOUBLE NOT NULL DEFAULT 0,
  `DataPointSeven` DOUBLE NOT NULL DEFAULT 0,
  `DataPointEight` DOUBLE NOT NULL DEFAULT 0,
  `DataPointNine` DOUBLE NOT NULL DEFAULT 0,
  `SmoothedValue` DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (`AgentID`, `ComputerID`, `PeriodId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;
-- mobileconfig: 003_EvvaLinData/src/Models/MobileConfig.vb (R, EF model MobileConfig)
CREATE TABLE IF NOT EXISTS `mobileconfig` (
  `APNSCert` VARCHAR(255) NOT NULL DEFAULT '',
  `ClientFrontPageSignup` INT NOT NULL DEFAULT 0,
  `IosIdentifier` VARCHAR(255) NOT NULL DEFAULT '',
  `IosOrganization` VARCHAR(255) NOT NULL DEFAULT '',
  `KeyPair` LONGBLOB NULL,
  `KeyPass` VARCHAR(255) NOT NULL DEFAULT '',
  `MajorVersion` INT NOT NULL DEFAULT 0,
  `MinorVersion` INT NOT NULL DEFAULT 0,
  `ServerCert` VARCHAR(255) NOT NULL DEFAULT '',
  `SignUpPreCode` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- mobiledeviceinfo: 001_MireVia/src/frmScripts.DebugBreakpoints.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `mobiledeviceinfo` (
  `deviceName` VARCHAR(255) NOT NULL DEFAULT '',
  `mobileid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- mobiledevices: 001_MireVia/src/modMessageParser.vb (R, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `mobiledevices` (
  `MobileId` INT NOT NULL AUTO_INCREMENT,
  `ClientId` INT NOT NULL DEFAULT 0,
  `ContactId` INT NOT NULL DEFAULT 0,
  `DeviceType` INT NOT NULL DEFAULT 0,
  `LocationId` INT NOT NULL DEFAULT 0,
  `OsType` INT NOT NULL DEFAULT 0,
  `UDID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`MobileId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- mobilerunningconfig: 001_MireVia/src/modMessageParser.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `mobilerunningconfig` (
  `AutoLostAction` INT NOT NULL DEFAULT 0,
  `AutoStolenAction` INT NOT NULL DEFAULT 0,
  `mobileId` INT NOT NULL DEFAULT 0,
  `NagInterval` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- msg_messages: 001_MireVia/src/modMessage.vb (R/W, also frmScripts.FunctionDescriptions.vb, ucScriptManager.StatsAndToolbar.vb): messages sent to computers
CREATE TABLE IF NOT EXISTS `msg_messages` (
  `MessageID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Subject` VARCHAR(255) NOT NULL DEFAULT '',
  `From` VARCHAR(255) NOT NULL DEFAULT '',
  `Body` LONGTEXT NULL,
  `ImageUrl` VARCHAR(255) NOT NULL DEFAULT '',
  `ScriptID` INT NOT NULL DEFAULT 0,
  `Parameters` TEXT NULL,
  `Urgent` INT NOT NULL DEFAULT 0,
  `RootOnly` INT NOT NULL DEFAULT 0,
  `StartTime` DATETIME NULL,
  `EndTime` DATETIME NULL,
  PRIMARY KEY (`MessageID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- msg_questions: 001_MireVia/src/modMessage.vb (R/W): the questions of a message (Type: modEnums.QuestionType)
CREATE TABLE IF NOT EXISTS `msg_questions` (
  `QuestionID` INT NOT NULL AUTO_INCREMENT,
  `MessageID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Body` TEXT NULL,
  `ImageUrl` VARCHAR(255) NOT NULL DEFAULT '',
  `Type` INT NOT NULL DEFAULT 0,
  `TypeData` TEXT NULL,
  PRIMARY KEY (`QuestionID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- msg_responses: 001_MireVia/src/modMessage.vb (R/W): one row per computer a message went to,
-- filled in by the agent (Status 0 waiting, 1 answered, 2 viewed)
CREATE TABLE IF NOT EXISTS `msg_responses` (
  `ResponseID` INT NOT NULL AUTO_INCREMENT,
  `MessageID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `UserName` VARCHAR(255) NOT NULL DEFAULT '',
  `TimeReceived` DATETIME NULL,
  `Status` INT NOT NULL DEFAULT 0,
  `Answer1` TEXT NULL,
  `Answer2` TEXT NULL,
  `Answer3` TEXT NULL,
  `Answer4` TEXT NULL,
  `Answer5` TEXT NULL,
  PRIMARY KEY (`ResponseID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- networkdevices: 001_MireVia/src/frmScripts.DebugBreakpoints.vb (R/W, 48 SQL refs in 33 files)
CREATE TABLE IF NOT EXISTS `networkdevices` (
  `DeviceID` INT NOT NULL AUTO_INCREMENT,
  `AccessPasswordId` INT NOT NULL DEFAULT 0,
  `Alert` INT NOT NULL DEFAULT 0,
  `AlertAction` INT NOT NULL DEFAULT 0,
  `AlertMessage` TEXT NULL,
  `Assetdate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `CollectionTemplate` TEXT NULL,
  `CommunitySet` VARCHAR(255) NOT NULL DEFAULT '',
  `ComputerID` INT NOT NULL DEFAULT 0,
  `ContactID` INT NOT NULL DEFAULT 0,
  `CreationDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `datain` INT NOT NULL DEFAULT 0,
  `dataout` INT NOT NULL DEFAULT 0,
  `Description` TEXT NULL,
  `deviceType` INT NOT NULL DEFAULT 0,
  `Dynamic` INT NOT NULL DEFAULT 0,
  `Identity` VARCHAR(255) NOT NULL DEFAULT '',
  `Interfaces` VARCHAR(255) NOT NULL DEFAULT '',
  `internalFlags` INT NOT NULL DEFAULT 0,
  `IPAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `LastContact` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LastDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LastInventory` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LocationID` INT NOT NULL DEFAULT 0,
  `MAC` VARCHAR(255) NOT NULL DEFAULT '',
  `ManufacturerName` VARCHAR(255) NOT NULL DEFAULT '',
  `ModelName` VARCHAR(255) NOT NULL DEFAULT '',
  `MonitorInterface` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `NETBIOS` VARCHAR(255) NOT NULL DEFAULT '',
  `OpenPorts` VARCHAR(255) NOT NULL DEFAULT '',
  `OS` VARCHAR(255) NOT NULL DEFAULT '',
  `SNMP` INT NOT NULL DEFAULT 0,
  `SNMPComm` VARCHAR(255) NOT NULL DEFAULT '',
  `SnmpTree` VARCHAR(255) NOT NULL DEFAULT '',
  `SnmpV3AuthMethod` INT NOT NULL DEFAULT 0,
  `SnmpV3AuthPassword` VARCHAR(255) NOT NULL DEFAULT '',
  `SnmpV3EncryptMethod` INT NOT NULL DEFAULT 0,
  `SnmpV3EncryptPassword` VARCHAR(255) NOT NULL DEFAULT '',
  `SnmpV3User` VARCHAR(255) NOT NULL DEFAULT '',
  `SnmpVersions` INT NOT NULL DEFAULT 0,
  `Status` INT NOT NULL DEFAULT 0,
  `Sync` INT NOT NULL DEFAULT 0,
  `SysName` VARCHAR(255) NOT NULL DEFAULT '',
  `uptime` BIGINT NOT NULL DEFAULT 0,
  PRIMARY KEY (`DeviceID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- networkdrives: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/HardwareMaximizedDataTileViewModel.vb (R, 1 SQL refs in 1 files, EF NetworkDrive)
CREATE TABLE IF NOT EXISTS `networkdrives` (
  `DriveID` INT NOT NULL AUTO_INCREMENT,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Letter` VARCHAR(255) NOT NULL DEFAULT '',
  `Model` VARCHAR(255) NOT NULL DEFAULT '',
  `User` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`DriveID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- orderparts: 001_MireVia/src/frmQuoteParts.vb (R/W, 6 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `orderparts` (
  `OrderPartID` INT NOT NULL AUTO_INCREMENT,
  `Distributor` VARCHAR(255) NOT NULL DEFAULT '',
  `OrderNo` VARCHAR(255) NOT NULL DEFAULT '',
  `Status` INT NOT NULL DEFAULT 0,
  `TrackingNo` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`OrderPartID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- outgoingemails: 001_MireVia/src/modReports.vb (R/W, 3 SQL refs in 2 files, EF OutGoingEmail)
CREATE TABLE IF NOT EXISTS `outgoingemails` (
  `EmailID` INT NOT NULL AUTO_INCREMENT,
  `Attachment` LONGBLOB NULL,
  `AttachName` VARCHAR(255) NOT NULL DEFAULT '',
  `Body` VARCHAR(255) NOT NULL DEFAULT '',
  `CC` VARCHAR(255) NOT NULL DEFAULT '',
  `DateAdded` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `From` VARCHAR(255) NOT NULL DEFAULT '',
  `Subject` VARCHAR(255) NOT NULL DEFAULT '',
  `To` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`EmailID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- passwords: 001_MireVia/src/Commands/Location/LocationDeleteCommand.vb (R/W, 23 SQL refs in 14 files, EF Password)
CREATE TABLE IF NOT EXISTS `passwords` (
  `PasswordID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `LocationID` INT NOT NULL DEFAULT 0,
  `Notes` TEXT NULL,
  `ExpireDate` DATETIME NULL,
  `Password` LONGBLOB NULL,
  `Title` VARCHAR(255) NOT NULL DEFAULT '',
  `URL` VARCHAR(255) NOT NULL DEFAULT '',
  `Username` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`PasswordID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- patchapprovalsettings: 001_MireVia/src/ViewModels/PatchManagerApprovalsViewModel.vb (R/W, 10 SQL refs in 5 files)
CREATE TABLE IF NOT EXISTS `patchapprovalsettings` (
  `hotfixid` VARCHAR(255) NOT NULL DEFAULT '',
  `os` VARCHAR(255) NOT NULL DEFAULT '',
  `ApprovalPolicyID` INT NOT NULL DEFAULT 0,
  `Approval` INT NOT NULL DEFAULT 0,
  `Stage` INT NOT NULL DEFAULT 0,
  `Action` INT NOT NULL DEFAULT 0,
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  `setby` VARCHAR(255) NOT NULL DEFAULT '',
  `SetTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`hotfixid`, `os`, `ApprovalPolicyID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- patchgroupapprovalpolicies: 001_MireVia/src/ViewModels/PatchManagerGroupsViewModel.vb (R/W, 4 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `patchgroupapprovalpolicies` (
  `GroupID` INT NOT NULL DEFAULT 0,
  `approvalpolicyID` INT NOT NULL DEFAULT 0,
  `ComputerLevelOverride` INT NOT NULL DEFAULT 0,
  `GroupName` VARCHAR(255) NOT NULL DEFAULT '',
  `PolicyName` VARCHAR(255) NOT NULL DEFAULT '',
  `SetBy` VARCHAR(255) NOT NULL DEFAULT '',
  `SetTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`GroupID`, `approvalpolicyID`, `ComputerLevelOverride`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- patchgrouppolicies: 001_MireVia/src/ViewModels/PatchDashboardDevicesViewModel.FiltersAndGrids.vb (R/W, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `patchgrouppolicies` (
  `GroupID` INT NOT NULL DEFAULT 0,
  `computerLeveloverride` INT NOT NULL DEFAULT 0,
  `GroupName` VARCHAR(255) NOT NULL DEFAULT '',
  `Membership` INT NOT NULL DEFAULT 0,
  `Priority` INT NOT NULL DEFAULT 0,
  `InstallPolicy` INT NOT NULL DEFAULT -1,
  `SoftwarePolicy` INT NOT NULL DEFAULT -1,
  `RebootPolicy` INT NOT NULL DEFAULT -1,
  PRIMARY KEY (`GroupID`, `computerLeveloverride`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- patchmanagersettings: 001_MireVia/src/PatchManagerSettingsRepository.vb (R/W, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `patchmanagersettings` (
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `UserId` INT NOT NULL DEFAULT 0,
  `Value` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- pendingscripts: 001_MireVia/src/modExpansion.vb (R/W, 5 SQL refs in 4 files, EF PendingScript)
CREATE TABLE IF NOT EXISTS `pendingscripts` (
  `PendingScriptId` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `NextRun` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Offset` INT NOT NULL DEFAULT 0,
  `Parameters` VARCHAR(255) NOT NULL DEFAULT '',
  `Priority` INT NOT NULL DEFAULT 0,
  `RepeatCount` INT NOT NULL DEFAULT 0,
  `ScheduledID` INT NOT NULL DEFAULT 0,
  `ScriptID` INT NOT NULL DEFAULT 0,
  `TargetComputerID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`PendingScriptId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- permissions: 001_MireVia/src/frmClients.SaveAndMenus.vb (R/W, 36 SQL refs in 13 files, EF Permission)
CREATE TABLE IF NOT EXISTS `permissions` (
  `ClassID` INT NOT NULL DEFAULT 0,
  `PermID` INT NOT NULL DEFAULT 0,
  `Permission` BIGINT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- pluginalerts: 001_MireVia/src/clsPluginHost.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `pluginalerts` (
  `clientid` INT NOT NULL DEFAULT 0,
  `contactid` INT NOT NULL DEFAULT 0,
  `DeviceId` INT NOT NULL DEFAULT 0,
  `DeviceType` INT NOT NULL DEFAULT 0,
  `locationid` INT NOT NULL DEFAULT 0,
  `message` TEXT NULL,
  `replacements` VARCHAR(255) NOT NULL DEFAULT '',
  `TemplateId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- plugins: 001_MireVia/src/frmScripts.FunctionDescriptions.vb (R, 5 SQL refs in 2 files, EF Plugin)
CREATE TABLE IF NOT EXISTS `plugins` (
  `PluginID` INT NOT NULL AUTO_INCREMENT,
  `AgentLoaded` INT NOT NULL DEFAULT 0,
  `Author` VARCHAR(255) NOT NULL DEFAULT '',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Enable` INT NOT NULL DEFAULT 0,
  `Exclusive` INT NOT NULL DEFAULT 0,
  `Filename` VARCHAR(255) NOT NULL DEFAULT '',
  `GUID` VARCHAR(255) NOT NULL DEFAULT '',
  `Icon` VARCHAR(255) NOT NULL DEFAULT '',
  `IISLoaded` INT NOT NULL DEFAULT 0,
  `MD5` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ReleaseDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `RemoteAgent` INT NOT NULL DEFAULT 0,
  `source` LONGBLOB NULL,
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`PluginID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- printers: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/HardwareMaximizedDataTileViewModel.vb (R, 1 SQL refs in 1 files, EF Printer)
CREATE TABLE IF NOT EXISTS `printers` (
  `PrinterID` INT NOT NULL AUTO_INCREMENT,
  `Attributes` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `PaperTypes` VARCHAR(255) NOT NULL DEFAULT '',
  `PortName` VARCHAR(255) NOT NULL DEFAULT '',
  `Resolution` VARCHAR(255) NOT NULL DEFAULT '',
  `ShareName` VARCHAR(255) NOT NULL DEFAULT '',
  `User` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`PrinterID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probe_events: 001_MireVia/src/frmOutput.ProbeTabs.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `probe_events` (
  `EventLevel` INT NOT NULL DEFAULT 0,
  `EventMessage` TEXT NULL,
  `EventTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ProbeId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probe_receivedsnmptraps: 001_MireVia/src/frmOutput.SelfProbing.vb (R/W, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `probe_receivedsnmptraps` (
  `Oid` VARCHAR(255) NOT NULL DEFAULT '',
  `ProbeId` INT NOT NULL DEFAULT 0,
  `RecTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `TrapOid` VARCHAR(255) NOT NULL DEFAULT '',
  `TrapValue` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probe_snmptrapacceptancecriteria: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/NetworkProbeMaximizedDataTileViewModel.DataQueries.vb (R, 003 Access model SnmpTrapAcceptanceCriteria)
CREATE TABLE IF NOT EXISTS `probe_snmptrapacceptancecriteria` (
  `SnmpTrapAcceptanceCriteriaID` INT NOT NULL AUTO_INCREMENT,
  `NetworkProbeID` INT NOT NULL DEFAULT 0,
  `AcceptanceType` INT NOT NULL DEFAULT 0,
  `Value` VARCHAR(255) NOT NULL DEFAULT '',
  `IgnoreCase` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`SnmpTrapAcceptanceCriteriaID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probe_syslogmonitors: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/NetworkProbeMaximizedDataTileViewModel.DataQueries.vb (R, 003 Access model SyslogMonitor)
CREATE TABLE IF NOT EXISTS `probe_syslogmonitors` (
  `SyslogMonitorID` INT NOT NULL AUTO_INCREMENT,
  `NetworkProbeID` INT NOT NULL DEFAULT 0,
  `Level` INT NOT NULL DEFAULT 0,
  `Keyword` VARCHAR(255) NOT NULL DEFAULT '',
  `Facility` INT NOT NULL DEFAULT 0,
  `ExcludeConfiguredActionsOnMatch` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`SyslogMonitorID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probealerts: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probealerts` (
  `DeviceID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probecollectedsnmp: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probecollectedsnmp` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `DeviceId` INT NOT NULL DEFAULT 0,
  `Oid` VARCHAR(255) NOT NULL DEFAULT '',
  `OidName` VARCHAR(255) NOT NULL DEFAULT '',
  `Value` VARCHAR(255) NOT NULL DEFAULT '',
  `ValueAverage` DOUBLE NOT NULL DEFAULT 0,
  `ValueCount` INT NOT NULL DEFAULT 0,
  `ValueMin` DOUBLE NOT NULL DEFAULT 0,
  `ValueMax` DOUBLE NOT NULL DEFAULT 0,
  `ValueLast` VARCHAR(255) NOT NULL DEFAULT '',
  `InterpretAs` INT NOT NULL DEFAULT 0,
  `LastUpdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probecollectionrules: 001_MireVia/src/frmProbeControlCenter.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probecollectionrules` (
  `TemplateId` INT NOT NULL DEFAULT 0,
  `RuleNumber` INT NOT NULL DEFAULT 0,
  `GetName` VARCHAR(255) NOT NULL DEFAULT '',
  `IsActive` INT NOT NULL DEFAULT 0,
  `SNMPVersion` INT NOT NULL DEFAULT 0,
  `CollectionType` INT NOT NULL DEFAULT 0,
  `MonitorInterval` INT NOT NULL DEFAULT 0,
  `CollectionInterval` INT NOT NULL DEFAULT 0,
  `HistoricalInterval` INT NOT NULL DEFAULT 0,
  `ComparisonOperator` INT NOT NULL DEFAULT 0,
  `ComparisonValue` TEXT NULL,
  `UseExpression` INT NOT NULL DEFAULT 0,
  `AlertTemplateId` INT NOT NULL DEFAULT 0,
  `AlertStyleId` INT NOT NULL DEFAULT 0,
  `ReportCategoryId` INT NOT NULL DEFAULT 0,
  `TicketCategoryId` INT NOT NULL DEFAULT 0,
  `ScriptId` INT NOT NULL DEFAULT 0,
  `Arg1` TEXT NULL,
  `Arg2` TEXT NULL,
  `Arg3` TEXT NULL,
  `ParseAs` INT NOT NULL DEFAULT 0,
  `ParseSupport` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probecollectiontemplates: 001_MireVia/src/frmProbeControlCenter.vb (R/W, 4 SQL refs in 3 files, EF ProbeCollectionTemplate)
CREATE TABLE IF NOT EXISTS `probecollectiontemplates` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `CustomTable` VARCHAR(255) NOT NULL DEFAULT '',
  `DeviceGuid` VARCHAR(255) NOT NULL DEFAULT '',
  `GUID` VARCHAR(255) NOT NULL DEFAULT '',
  `Indexes` VARCHAR(255) NOT NULL DEFAULT '',
  `IsSubLevel` INT NOT NULL DEFAULT 0,
  `LevelStop` INT NOT NULL DEFAULT 0,
  `RetrievalMethod` INT NOT NULL DEFAULT 0,
  `targets` INT NOT NULL DEFAULT 0,
  `TemplateName` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probecommands: 001_MireVia/src/frmOutput.SelfProbing.vb (R/W, 4 SQL refs in 4 files, EF ProbeCommand): modCommands.SendProbeCommand
-- inserts a row and polls it by its LAST_INSERT_ID(); the probe writes Status and Output back.
CREATE TABLE IF NOT EXISTS `probecommands` (
  `CmdId` INT NOT NULL AUTO_INCREMENT,
  `Command` INT NOT NULL DEFAULT 0,
  `DateUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Parameters` TEXT NULL,
  `ProbeId` INT NOT NULL DEFAULT 0,
  `Status` INT NOT NULL DEFAULT 0,
  `FastTalk` INT NOT NULL DEFAULT 0,
  `Output` TEXT NULL,
  PRIMARY KEY (`CmdId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeconfig: 001_MireVia/src/frmProbeSetupWizard.vb (R/W, 13 SQL refs in 9 files)
CREATE TABLE IF NOT EXISTS `probeconfig` (
  `AlertAction` INT NOT NULL DEFAULT 0,
  `CheckInFrequency` INT NOT NULL DEFAULT 0,
  `CollectionOn` INT NOT NULL DEFAULT 0,
  `CollectionPorts` VARCHAR(255) NOT NULL DEFAULT '',
  `CollectPortData` LONGTEXT NULL,
  `CommunityStrings` VARCHAR(255) NOT NULL DEFAULT '',
  `Comment` TEXT NULL,
  `DisabledFeatures` TINYINT NOT NULL DEFAULT 0,
  `EvvalinPush` INT NOT NULL DEFAULT 0,
  `IpPorts` VARCHAR(255) NOT NULL DEFAULT '',
  `IpScanWaitTime` INT NOT NULL DEFAULT 0,
  `MaxIpScans` INT NOT NULL DEFAULT 0,
  `PortScanWaitTime` INT NOT NULL DEFAULT 0,
  `ProbeID` INT NOT NULL DEFAULT 0,
  `ResourceUsage` VARCHAR(255) NOT NULL DEFAULT '',
  `ScanFrequency` INT NOT NULL DEFAULT 0,
  `StatusFlags` INT NOT NULL DEFAULT 0,
  `Subnets` TEXT NULL,
  `Usernames` VARCHAR(255) NOT NULL DEFAULT '',
  `SyslogFilter` TEXT NULL,
  `TFTPFilter` TEXT NULL,
  `AlertActions` INT NOT NULL DEFAULT 0,
  `NetflowInPort` VARCHAR(255) NOT NULL DEFAULT '',
  `ScanWindow` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeconfiguration: 001_MireVia/src/ComputerScreen/Classes/GeneralComputerInfo.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeconfiguration` (
  `ProbeConfigurationID` INT NOT NULL AUTO_INCREMENT,
  `LocationID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ProbeConfigurationID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probedetectionrules: 001_MireVia/src/frmProbeControlCenter.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probedetectionrules` (
  `Id` INT NOT NULL DEFAULT 0,
  `RuleName` VARCHAR(255) NOT NULL DEFAULT '',
  `RuleCode` INT NOT NULL DEFAULT 0,
  `Arg1` TEXT NULL,
  `Arg2` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probedetectiontemplates: 001_MireVia/src/frmProbeControlCenter.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probedetectiontemplates` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `TemplateName` VARCHAR(255) NOT NULL DEFAULT '',
  `AppliesToGuid` VARCHAR(64) NOT NULL DEFAULT '',
  `ResultsInGuid` VARCHAR(64) NOT NULL DEFAULT '',
  `ProtocolType` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_datainterfaces: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_datainterfaces` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_hcsampledinterface: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_hcsampledinterface` (
  `DeviceId` INT NOT NULL DEFAULT 0,
  `InterfaceIndex` INT NOT NULL DEFAULT 0,
  `HcInOctects` BIGINT NOT NULL DEFAULT 0,
  `HcOutOctects` BIGINT NOT NULL DEFAULT 0,
  `LastUpdate` DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_hostedresources: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_hostedresources` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_ifmib: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_ifmib` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_interfacedelta: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_interfacedelta` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_pingresults: 001_MireVia/src/frmNetDevice.LoadData.vb (R/W, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `probeinternal_pingresults` (
  `DeviceId` INT NOT NULL DEFAULT 0,
  `LastUpdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LatencyLast` VARCHAR(255) NOT NULL DEFAULT '',
  `LatencyLastTen` VARCHAR(255) NOT NULL DEFAULT '',
  `PingAttempts` INT NOT NULL DEFAULT 0,
  `PingLatency` DOUBLE NOT NULL DEFAULT 0,
  `PingSuccesses` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_printererrors: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_printererrors` (
  `DeviceId` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `State` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_printermarkers: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_printermarkers` (
  `DeviceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_printermarkersupplies: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_printermarkersupplies` (
  `DeviceId` INT NOT NULL DEFAULT 0,
  `SupplyIndex` INT NOT NULL DEFAULT 0,
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Level` INT NOT NULL DEFAULT 0,
  `MaxCapacity` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_sampledinterface: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_sampledinterface` (
  `DeviceId` INT NOT NULL DEFAULT 0,
  `InterfaceIndex` INT NOT NULL DEFAULT 0,
  `ifInOctects` BIGINT NOT NULL DEFAULT 0,
  `ifOutOctects` BIGINT NOT NULL DEFAULT 0,
  `LastUpdate` DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_storageareas: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probeinternal_storageareas` (
  `DeviceId` INT NOT NULL DEFAULT 0,
  `StorageIndex` INT NOT NULL DEFAULT 0,
  `StorageType` VARCHAR(255) NOT NULL DEFAULT '',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `AllocationUnits` INT NOT NULL DEFAULT 0,
  `Size` BIGINT NOT NULL DEFAULT 0,
  `Used` BIGINT NOT NULL DEFAULT 0,
  `AllocationFailures` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probeinternal_systeminfo: 001_MireVia/src/modMessageParser.vb (R/W, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `probeinternal_systeminfo` (
  `DeviceID` INT NOT NULL DEFAULT 0,
  `LastUpdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SysContact` VARCHAR(255) NOT NULL DEFAULT '',
  `SysDescr` VARCHAR(255) NOT NULL DEFAULT '',
  `SysLocation` VARCHAR(255) NOT NULL DEFAULT '',
  `SysName` VARCHAR(255) NOT NULL DEFAULT '',
  `SysObjectId` INT NOT NULL DEFAULT 0,
  `SysServices` INT NOT NULL DEFAULT 0,
  `SysUpTime` DOUBLE NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- proberemotecommands: 001_MireVia/src/frmOutput.ProbeTabs.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `proberemotecommands` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- probewalkresults: 001_MireVia/src/frmMain.PluginsAndMenus.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `probewalkresults` (
  `DeviceId` INT NOT NULL DEFAULT 0,
  `Oid` VARCHAR(255) NOT NULL DEFAULT '',
  `Value` TEXT NULL,
  `ValueType` VARCHAR(64) NOT NULL DEFAULT '',
  `UpdateDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00'
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- processes: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Normal/ProcessesNormalDataTileViewModel.vb (R, 4 SQL refs in 2 files, EF Process)
CREATE TABLE IF NOT EXISTS `processes` (
  `ProcessID` BIGINT NOT NULL AUTO_INCREMENT,
  `Args` VARCHAR(255) NOT NULL DEFAULT '',
  `ComputerID` INT NOT NULL DEFAULT 0,
  `CPUTime` INT NOT NULL DEFAULT 0,
  `CreationDate` VARCHAR(255) NOT NULL DEFAULT '',
  `Last_date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `MemSize` BIGINT NOT NULL DEFAULT 0,
  `Modules` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Priority` INT NOT NULL DEFAULT 0,
  `ProcID` INT NOT NULL DEFAULT 0,
  `procpath` VARCHAR(255) NOT NULL DEFAULT '',
  `temp_processNames` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ProcessID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- processlist: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Normal/ProcessesNormalDataTileViewModel.vb (R, 2 SQL refs in 1 files, EF ProcessDefinition)
CREATE TABLE IF NOT EXISTS `processlist` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `ExeName` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ProcName` VARCHAR(255) NOT NULL DEFAULT '',
  `Status` INT NOT NULL DEFAULT 0,
  `temp_wildcardProcesses` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- processlists: 003_EvvaLinData/src/Models/Process.vb (R, EF model ProcessList)
CREATE TABLE IF NOT EXISTS `processlists` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Exename` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ProcName` VARCHAR(255) NOT NULL DEFAULT '',
  `Status` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- productkeys: 001_MireVia/src/frmProductKey.vb (R/W, 12 SQL refs in 8 files, EF ProductKey)
CREATE TABLE IF NOT EXISTS `productkeys` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `ExpireDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `License` VARCHAR(255) NOT NULL DEFAULT '',
  `LicenseType` INT NOT NULL DEFAULT 0,
  `Notes` VARCHAR(255) NOT NULL DEFAULT '',
  `ProductName` VARCHAR(255) NOT NULL DEFAULT '',
  `Serial` VARCHAR(255) NOT NULL DEFAULT '',
  `UseExpire` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- productversioncontrol: 001_MireVia/src/ViewModels/PatchDashboardStatsViewModel.DeploymentStats.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `productversioncontrol` (
  `LatestVersion` VARCHAR(255) NOT NULL DEFAULT '',
  `ltproductkey` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- projects: 001_MireVia/src/frmUserDash.vb (R/W, 28 SQL refs in 17 files, EF Project)
CREATE TABLE IF NOT EXISTS `projects` (
  `ProjectID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `DateDue` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Finished` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `Leader` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Started` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `TicketID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ProjectID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- properties: 001_MireVia/src/frmLocation.FormLoad.vb (R, 4 SQL refs in 3 files, EF LtProperty)
CREATE TABLE IF NOT EXISTS `properties` (
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `i2` VARCHAR(255) NOT NULL DEFAULT '',
  `i3` VARCHAR(255) NOT NULL DEFAULT '',
  `infocategory` INT NOT NULL DEFAULT 0,
  `Value` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`Name`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- quickconnect: 001_MireVia/src/frmQuickConnect.vb (R/W, 7 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `quickconnect` (
  `QuickID` INT NOT NULL AUTO_INCREMENT,
  `Control` INT NOT NULL DEFAULT 0,
  `FromID` VARCHAR(255) NOT NULL DEFAULT '',
  `requestdate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Status` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Message` TEXT NULL,
  `IP` VARCHAR(255) NOT NULL DEFAULT '',
  `Port` INT NOT NULL DEFAULT 0,
  `SecurityCode` VARCHAR(255) NOT NULL DEFAULT '',
  `Pass` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`QuickID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- quotes: 001_MireVia/src/frmQuoteParts.vb (R/W, 6 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `quotes` (
  `QuoteID` INT NOT NULL AUTO_INCREMENT,
  `DocumentID` INT NOT NULL DEFAULT 0,
  `Status` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`QuoteID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- redirectorports: 001_MireVia/src/modTunnels.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `redirectorports` (
  `PortID` INT NOT NULL AUTO_INCREMENT,
  `LocalIP` VARCHAR(255) NOT NULL DEFAULT '',
  `LocalPort` INT NOT NULL DEFAULT 0,
  `RedirectorID` INT NOT NULL DEFAULT 0,
  `RemoteIP` VARCHAR(255) NOT NULL DEFAULT '',
  `RemotePort` INT NOT NULL DEFAULT 0,
  `SocketType` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`PortID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- redirectors: 001_MireVia/src/frmOptions.vb (R, 8 SQL refs in 8 files)
CREATE TABLE IF NOT EXISTS `redirectors` (
  `RedirectorID` INT NOT NULL AUTO_INCREMENT,
  `Basic` INT NOT NULL DEFAULT 0,
  `ClientRunAfter` VARCHAR(255) NOT NULL DEFAULT '',
  `ClientRunBefore` VARCHAR(255) NOT NULL DEFAULT '',
  `Computer` VARCHAR(255) NOT NULL DEFAULT '',
  `Console` VARCHAR(255) NOT NULL DEFAULT '',
  `Device` VARCHAR(255) NOT NULL DEFAULT '',
  `Group` VARCHAR(255) NOT NULL DEFAULT '',
  `Mac` VARCHAR(255) NOT NULL DEFAULT '',
  `Mobile` VARCHAR(255) NOT NULL DEFAULT '',
  `name` VARCHAR(255) NOT NULL DEFAULT '',
  `Probe` VARCHAR(255) NOT NULL DEFAULT '',
  `Program` VARCHAR(255) NOT NULL DEFAULT '',
  `ProgramArgs` VARCHAR(255) NOT NULL DEFAULT '',
  `RunAfter` VARCHAR(255) NOT NULL DEFAULT '',
  `RunBefore` VARCHAR(255) NOT NULL DEFAULT '',
  `Unix` VARCHAR(255) NOT NULL DEFAULT '',
  `UseProbe` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`RedirectorID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- regions: 001_MireVia/src/frmUsers.LoadAndSave.vb (R, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `regions` (
  `id` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Port` INT NOT NULL DEFAULT 0,
  `Redirector` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- remotecommands: 001_MireVia/src/clsCache.vb (R, 3 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `remotecommands` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Level` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- remotepluginschedule: 001_MireVia/src/frmSchedule.Load.vb (R/W, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `remotepluginschedule` (
  `Schedule` VARCHAR(255) NOT NULL DEFAULT '',
  `ScheduleGUID` VARCHAR(64) NOT NULL DEFAULT '',
  `ScheduleId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- reportcategory: 001_MireVia/src/GroupMonitorData.vb (R, 5 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `reportcategory` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `TitleText` TEXT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- reportfilters: 001_MireVia/src/frmReport.ReportFilters.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `reportfilters` (
  `AdvancedFilter` TEXT NULL,
  `FormulaFilter` TEXT NULL,
  `MainFilter` TEXT NULL,
  `ReportID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- reportfolders: 001_MireVia/src/frmMain.TreeEdit.vb (R/W, 6 SQL refs in 5 files, EF ReportFolder)
CREATE TABLE IF NOT EXISTS `reportfolders` (
  `FolderID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`FolderID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- reports: 001_MireVia/src/frmReports.vb (R/W, 7 SQL refs in 4 files, EF Report)
CREATE TABLE IF NOT EXISTS `reports` (
  `ReportID` INT NOT NULL AUTO_INCREMENT,
  `Column1` VARCHAR(255) NOT NULL DEFAULT '',
  `Column2` VARCHAR(255) NOT NULL DEFAULT '',
  `Column3` VARCHAR(255) NOT NULL DEFAULT '',
  `Column4` VARCHAR(255) NOT NULL DEFAULT '',
  `Column5` VARCHAR(255) NOT NULL DEFAULT '',
  `FolderID` INT NOT NULL DEFAULT 0,
  `Guid` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `SearchID` INT NOT NULL DEFAULT 0,
  `Title` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ReportID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- reportscheduler: 001_MireVia/src/frmReportSchedule.vb (R/W, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `reportscheduler` (
  `Body` TEXT NULL,
  `ClientID` INT NOT NULL DEFAULT 0,
  `ContactID` INT NOT NULL DEFAULT 0,
  `Interval` INT NOT NULL DEFAULT 0,
  `ReportID` INT NOT NULL DEFAULT 0,
  `ScheduleID` INT NOT NULL AUTO_INCREMENT,
  `Selection` VARCHAR(255) NOT NULL DEFAULT '',
  `Subject` VARCHAR(255) NOT NULL DEFAULT '',
  `TimeToSend` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ScheduleID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- retiredassets: 001_MireVia/src/ControlCenterDAL.AssetQueries.vb (R/W, 8 SQL refs in 4 files)
CREATE TABLE IF NOT EXISTS `retiredassets` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `AssetDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `AssetTag` VARCHAR(255) NOT NULL DEFAULT '',
  `BiosFlash` VARCHAR(255) NOT NULL DEFAULT '',
  `BiosMFG` VARCHAR(255) NOT NULL DEFAULT '',
  `BiosName` VARCHAR(255) NOT NULL DEFAULT '',
  `BiosVer` VARCHAR(255) NOT NULL DEFAULT '',
  `ClientID` INT NOT NULL DEFAULT 0,
  `Comment` TEXT NULL,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `DNSInfo` TEXT NULL,
  `LocalAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `LocationID` INT NOT NULL DEFAULT 0,
  `Memory` INT NOT NULL DEFAULT 0,
  `Modems` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Nic` VARCHAR(255) NOT NULL DEFAULT '',
  `OS` VARCHAR(255) NOT NULL DEFAULT '',
  `Parallel` VARCHAR(255) NOT NULL DEFAULT '',
  `Password` VARCHAR(255) NOT NULL DEFAULT '',
  `Processors` VARCHAR(255) NOT NULL DEFAULT '',
  `RetiredDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `RouterAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `SCSI` VARCHAR(255) NOT NULL DEFAULT '',
  `Serial` VARCHAR(255) NOT NULL DEFAULT '',
  `Sound` VARCHAR(255) NOT NULL DEFAULT '',
  `Tape` VARCHAR(255) NOT NULL DEFAULT '',
  `USB` VARCHAR(255) NOT NULL DEFAULT '',
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  `Video` VARCHAR(255) NOT NULL DEFAULT '',
  `WinDir` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- roledefinitions: 001_MireVia/src/DatabaseImplementation.vb (R/W, 3 SQL refs in 1 files, EF RoleDefinition)
CREATE TABLE IF NOT EXISTS `roledefinitions` (
  `RoleDefinitionId` INT NOT NULL AUTO_INCREMENT,
  `ComparisonOperator` VARCHAR(255) NOT NULL DEFAULT '',
  `ComparisonResult` VARCHAR(255) NOT NULL DEFAULT '',
  `DetectionString` VARCHAR(255) NOT NULL DEFAULT '',
  `IsRemote` INT NOT NULL DEFAULT 0,
  `IsSupport` INT NOT NULL DEFAULT 0,
  `ParentRoleDefinitionGUID` VARCHAR(255) NOT NULL DEFAULT '',
  `ProductKeyString` VARCHAR(255) NOT NULL DEFAULT '',
  `RoleDetectionGUID` VARCHAR(255) NOT NULL DEFAULT '',
  `RoleName` VARCHAR(255) NOT NULL DEFAULT '',
  `RoleSubType` VARCHAR(255) NOT NULL DEFAULT '',
  `RoleType` VARCHAR(255) NOT NULL DEFAULT '',
  `SearchId` INT NOT NULL DEFAULT 0,
  `SerialKeyString` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`RoleDefinitionId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- routers: 001_MireVia/src/frmRouterDialog.vb (R/W, 9 SQL refs in 6 files)
CREATE TABLE IF NOT EXISTS `routers` (
  `RouterID` INT NOT NULL AUTO_INCREMENT,
  `MFG` VARCHAR(255) NOT NULL DEFAULT '',
  `Model` VARCHAR(255) NOT NULL DEFAULT '',
  `Pass` VARCHAR(255) NOT NULL DEFAULT '',
  `Port` VARCHAR(255) NOT NULL DEFAULT '',
  `UserID` VARCHAR(255) NOT NULL DEFAULT '',
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`RouterID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- runningscripts: 001_MireVia/src/ucScriptManager.ScriptLists.vb (R, 12 SQL refs in 7 files, EF RunningScript)
CREATE TABLE IF NOT EXISTS `runningscripts` (
  `ThreadID` INT NOT NULL AUTO_INCREMENT,
  `Step` INT NOT NULL DEFAULT 0,
  `ClientID` INT NOT NULL DEFAULT 0,
  `ClientScript` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `ComputerScript` INT NOT NULL DEFAULT 0,
  `Control` INT NOT NULL DEFAULT 0,
  `Executed` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LastCheck` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Params` VARCHAR(255) NOT NULL DEFAULT '',
  `Priority` INT NOT NULL DEFAULT 0,
  `Running` INT NOT NULL DEFAULT 0,
  `ScriptID` INT NOT NULL DEFAULT 0,
  `Start` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `TimeOnly` INT NOT NULL DEFAULT 0,
  `UserScript` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ThreadID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- scheduledcommands: 001_MireVia/src/frmAgentWizard.Finish.vb (R/W, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `scheduledcommands` (
  `ClientID` INT NOT NULL DEFAULT 0,
  `Command` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `GroupID` INT NOT NULL DEFAULT 0,
  `Interval` INT NOT NULL DEFAULT 0,
  `LocationID` INT NOT NULL DEFAULT 0,
  `NextRun` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Parameters` INT NOT NULL DEFAULT 0,
  `Repeat` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- scheduledscripts: 001_MireVia/src/clsPluginHost.vb (R/W, 25 SQL refs in 11 files, EF ScheduledScript)
CREATE TABLE IF NOT EXISTS `scheduledscripts` (
  `scheduledID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Disabled` INT NOT NULL DEFAULT 0,
  `DisableTimezone` INT NOT NULL DEFAULT 0,
  `DistributionWindowAmount` INT NOT NULL DEFAULT 0,
  `DistributionWindowType` INT NOT NULL DEFAULT 0,
  `EffectiveEndDate` DATETIME NULL,
  `EffectiveOccurrences` INT NOT NULL DEFAULT 0,
  `EffectiveStartDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ExcludeTimeEnd` DATETIME NULL,
  `ExcludeTimeStart` DATETIME NULL,
  `Exclusions` VARCHAR(255) NOT NULL DEFAULT '',
  `GroupID` VARCHAR(255) NOT NULL DEFAULT '0',
  `Groupscriptid` INT NOT NULL DEFAULT 0,
  `IncludeSubGroups` TINYINT(1) NOT NULL DEFAULT 0,
  `Interval` INT NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `LastSchedule` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LocationID` INT NOT NULL DEFAULT 0,
  `NextRun` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `NextSchedule` DATETIME NULL,
  `Occurrences` INT NOT NULL DEFAULT 0,
  `OfflineOnly` INT NOT NULL DEFAULT 0,
  `Parameters` VARCHAR(255) NOT NULL DEFAULT '',
  `Priority` INT NOT NULL DEFAULT 0,
  `Repeat` INT NOT NULL DEFAULT 0,
  `RepeatAmount` INT NOT NULL DEFAULT 0,
  `RepeatStopAfter` INT NOT NULL DEFAULT 0,
  `RepeatType` INT NOT NULL DEFAULT 0,
  `RunScriptonProbe` TINYINT(1) NOT NULL DEFAULT 0,
  `ScheduleDayofWeek` INT NOT NULL DEFAULT 0,
  `ScheduleType` INT NOT NULL DEFAULT 0,
  `ScheduleWeekofMonth` INT NOT NULL DEFAULT 0,
  `ScriptID` INT NOT NULL DEFAULT 0,
  `SearchID` INT NOT NULL DEFAULT 0,
  `SkipOffline` INT NOT NULL DEFAULT 0,
  `TimeZoneAdd` TINYINT(1) NOT NULL DEFAULT 0,
  `WakeOffline` INT NOT NULL DEFAULT 0,
  `WakeScript` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`scheduledID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- scheduledtasks: 001_MireVia/src/frmOutput.HotfixAndUploads.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `scheduledtasks` (
  `TaskID` INT NOT NULL AUTO_INCREMENT,
  `Command` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `DaysOfWeek` INT NOT NULL DEFAULT 0,
  `Interactive` INT NOT NULL DEFAULT 0,
  `JobID` INT NOT NULL DEFAULT 0,
  `RunRepeatedly` INT NOT NULL DEFAULT 0,
  `StartTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`TaskID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- schedules: 001_MireVia/src/ControlCenterDAL.AssetQueries.vb (R/W, 16 SQL refs in 13 files)
CREATE TABLE IF NOT EXISTS `schedules` (
  `ScheduleID` INT NOT NULL AUTO_INCREMENT,
  `DriveScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `EventScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `HotFixScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `NetAnalisys` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `NetworkScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `PrinterScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ProbeScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ProcessScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Propagate` VARCHAR(255) NOT NULL DEFAULT '',
  `ServicesScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SoftwareInv` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SpywareScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SysInfoScan` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `SystemInv` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `UpdateConfig` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  PRIMARY KEY (`ScheduleID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- scriptfolders: 001_MireVia/src/modExpansion.vb (R/W, 33 SQL refs in 12 files, EF ScriptFolder)
CREATE TABLE IF NOT EXISTS `scriptfolders` (
  `FolderID` INT NOT NULL AUTO_INCREMENT,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `ParentID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`FolderID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- scripts: 001_MireVia/src/modExpansion.vb (R/W, 23 SQL refs in 10 files)
CREATE TABLE IF NOT EXISTS `scripts` (
  `ScriptID` INT NOT NULL AUTO_INCREMENT,
  `ComputerScript` INT NOT NULL DEFAULT 0,
  `EditPermission` VARCHAR(255) NOT NULL DEFAULT '',
  `ExtraDataFields` TEXT NOT NULL DEFAULT '',
  `FolderID` INT NOT NULL DEFAULT 0,
  `Globals` VARCHAR(255) NOT NULL DEFAULT '',
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Notes` TEXT NULL,
  `Parameters` TEXT NULL,
  `Permission` VARCHAR(255) NOT NULL DEFAULT '',
  `Version` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ScriptID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- scriptstate: 001_MireVia/src/clsPluginHost.vb (R/W, 5 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `scriptstate` (
  `ScriptID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Variable` VARCHAR(255) NOT NULL DEFAULT '',
  `Value` TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;
-- clsPluginHost.vb inserts VALUES(ScriptID, ComputerID, variable, value) without a column list: keep this order.

-- scriptstates: 003_EvvaLinData/src/Models/ScriptStat.vb (R, EF model ScriptState)
CREATE TABLE IF NOT EXISTS `scriptstates` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `ScriptID` INT NOT NULL DEFAULT 0,
  `Value` VARCHAR(255) NOT NULL DEFAULT '',
  `Variable` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- scriptstats: 001_MireVia/src/clsPluginHost.vb (R/W, 4 SQL refs in 3 files, EF ScriptStat)
CREATE TABLE IF NOT EXISTS `scriptstats` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Count` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ComputerID`, `Name`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- scriptsteps: 001_MireVia/src/modExpansion.vb (R/W, 15 SQL refs in 6 files)
CREATE TABLE IF NOT EXISTS `scriptsteps` (
  `Action` INT NOT NULL DEFAULT 0,
  `Continue` VARCHAR(255) NOT NULL DEFAULT '',
  `FunctionID` INT NOT NULL DEFAULT 0,
  `OSLimit` INT NOT NULL DEFAULT 0,
  `Param1` TEXT NULL,
  `Param2` TEXT NULL,
  `Param3` TEXT NULL,
  `PAram4` TEXT NULL,
  `Param5` TEXT NULL,
  `ScriptID` INT NOT NULL DEFAULT 0,
  `Sort` INT NOT NULL DEFAULT 0,
  `StepID` INT NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (`StepID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- searches: 001_MireVia/src/ucStatusItem.vb (R, 12 SQL refs in 8 files)
CREATE TABLE IF NOT EXISTS `searches` (
  `SearchID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`SearchID`, `ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- searchfolders: 001_MireVia/src/frmMain.TreeEdit.vb (R/W, 6 SQL refs in 5 files)
CREATE TABLE IF NOT EXISTS `searchfolders` (
  `FolderID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`FolderID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- sensorchecks: 001_MireVia/src/ucTrends.vb (R/W, 32 SQL refs in 19 files)
CREATE TABLE IF NOT EXISTS `sensorchecks` (
  `SensID` INT NOT NULL AUTO_INCREMENT,
  `FolderID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `QueryType` INT NOT NULL DEFAULT 0,
  `Searches` VARCHAR(255) NOT NULL DEFAULT '',
  `SearchXML` TEXT NULL,
  `SQL` TEXT NULL,
  `SubGroupwChildren` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`SensID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- serverfiles: 001_MireVia/src/frmDeployWizard.vb (R, 2 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `serverfiles` (
  `Name` VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- services: 001_MireVia/src/frmAgentWizard.LoadAndSelection.vb (R, 3 SQL refs in 3 files, EF Service)
CREATE TABLE IF NOT EXISTS `services` (
  `ServiceID` BIGINT NOT NULL AUTO_INCREMENT,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Display` VARCHAR(255) NOT NULL DEFAULT '',
  `Driver` INT NOT NULL DEFAULT 0,
  `Last_date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `PathName` VARCHAR(255) NOT NULL DEFAULT '',
  `RunLevels` VARCHAR(255) NOT NULL DEFAULT '',
  `ServiceType` VARCHAR(255) NOT NULL DEFAULT '',
  `Startup` VARCHAR(255) NOT NULL DEFAULT '',
  `State` VARCHAR(255) NOT NULL DEFAULT '',
  `UserName` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ServiceID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- smartattributenames: 001_MireVia/src/frmScripts.FunctionDescriptions.vb (R, 4 SQL refs in 2 files, EF SmartAttributeName)
CREATE TABLE IF NOT EXISTS `smartattributenames` (
  `AttributeID` INT NOT NULL AUTO_INCREMENT,
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AttributeID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- smartattributes: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/HardwareMaximizedDataTileViewModel.vb (R, 1 SQL refs in 1 files, EF SmartAttribute)
CREATE TABLE IF NOT EXISTS `smartattributes` (
  `attributeID` INT NOT NULL DEFAULT 0,
  `ComputerId` INT NOT NULL DEFAULT 0,
  `DriveId` INT NOT NULL DEFAULT 0,
  `RawValue` INT NOT NULL DEFAULT 0,
  `Threshold` INT NOT NULL DEFAULT 0,
  `Value` INT NOT NULL DEFAULT 0,
  `Worst` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- snmpchecks: 001_MireVia/src/NewDeviceMonitorWizard.Pages.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `snmpchecks` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Check` VARCHAR(255) NOT NULL DEFAULT '',
  `Comparor` INT NOT NULL DEFAULT 0,
  `Group` VARCHAR(255) NOT NULL DEFAULT '',
  `Manufacturer` VARCHAR(255) NOT NULL DEFAULT '',
  `Model` VARCHAR(255) NOT NULL DEFAULT '',
  `OID` INT NOT NULL DEFAULT 0,
  `Result` TEXT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- snmptraps: 001_MireVia/src/frmOutput.FillDisplay.vb (R/W, 8 SQL refs in 4 files)
CREATE TABLE IF NOT EXISTS `snmptraps` (
  `TrapID` INT NOT NULL AUTO_INCREMENT,
  `AlertActionID` INT NOT NULL DEFAULT 0,
  `AlertMessage` TEXT NULL,
  `Comparor` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `EvaluationOrder` INT NOT NULL DEFAULT 0,
  `GenericCompare` INT NOT NULL DEFAULT 0,
  `GenericResult` TEXT NULL,
  `IPAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `OID` VARCHAR(255) NOT NULL DEFAULT '',
  `Result` TEXT NULL,
  `SpecificCompare` INT NOT NULL DEFAULT 0,
  `SpecificResult` TEXT NULL,
  PRIMARY KEY (`TrapID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- software: 001_MireVia/src/ComputerScreen/ViewModels/Tiles/Data/Maximized/SoftwareMaximizedDataTileViewModel.vb (R, 6 SQL refs in 5 files, EF Software)
CREATE TABLE IF NOT EXISTS `software` (
  `AppId` BIGINT NOT NULL AUTO_INCREMENT,
  `computerid` INT NOT NULL DEFAULT 0,
  `DateInstalled` VARCHAR(255) NOT NULL DEFAULT '',
  `Last_date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Location` VARCHAR(255) NOT NULL DEFAULT '',
  `name` VARCHAR(255) NOT NULL DEFAULT '',
  `Size` INT NOT NULL DEFAULT 0,
  `Uninstall` VARCHAR(255) NOT NULL DEFAULT '',
  `Version` VARCHAR(255) NOT NULL DEFAULT '',
  `InstallType` INT NOT NULL DEFAULT 0,
  `UninstallDateTime` DATETIME NULL,
  `Language` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`AppId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- sphistory: 001_MireVia/src/frmOutput.StatusTimer.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `sphistory` (
  `BackupType` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Destination` VARCHAR(255) NOT NULL DEFAULT '',
  `EndTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Events` VARCHAR(255) NOT NULL DEFAULT '',
  `JobID` INT NOT NULL DEFAULT 0,
  `Source` VARCHAR(255) NOT NULL DEFAULT '',
  `StartTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Status` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- spjobs: 001_MireVia/src/frmOutput.StatusTimer.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `spjobs` (
  `JobID` INT NOT NULL AUTO_INCREMENT,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `LastStatus` INT NOT NULL DEFAULT 0,
  `NextRunTime` VARCHAR(255) NOT NULL DEFAULT '',
  `Status` INT NOT NULL DEFAULT 0,
  `TaskID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`JobID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- statusitems: 001_MireVia/src/ucStatus.vb (R, 4 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `statusitems` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `BaseSQL` TEXT NULL,
  `ComputerColumn` VARCHAR(255) NOT NULL DEFAULT '',
  `DataViewID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Title` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- subgroups: 001_MireVia/src/frmMain.GroupsDragDrop.vb (R/W, 38 SQL refs in 18 files)
CREATE TABLE IF NOT EXISTS `subgroups` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `GroupID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`GroupID`, `ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- subgroupscontacts: 001_MireVia/src/frmMain.GroupsDragDrop.vb (R/W, 5 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `subgroupscontacts` (
  `contactID` INT NOT NULL DEFAULT 0,
  `groupID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`groupID`, `contactID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- subgroupsnetworkdevices: 001_MireVia/src/frmMain.GroupsDragDrop.vb (R/W, 5 SQL refs in 3 files)
CREATE TABLE IF NOT EXISTS `subgroupsnetworkdevices` (
  `deviceID` INT NOT NULL DEFAULT 0,
  `groupID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`groupID`, `deviceID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- subgroupwchildren: 001_MireVia/src/ucStatusItem.vb (R/W, 23 SQL refs in 14 files)
CREATE TABLE IF NOT EXISTS `subgroupwchildren` (
  `ComputerID` INT NOT NULL DEFAULT 0,
  `GroupID` INT NOT NULL DEFAULT 0,
  `PilotNotAttemptedCountPilotFailedCountPilotSuccessCount` INT NOT NULL DEFAULT 0,
  `TestNotAttemptedCountTestFailedCountTestSuccessCount` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`GroupID`, `ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- syslogtraps: 001_MireVia/src/frmProbeSyslogTrapDialog.vb (R/W, 11 SQL refs in 6 files)
CREATE TABLE IF NOT EXISTS `syslogtraps` (
  `TrapID` INT NOT NULL AUTO_INCREMENT,
  `AlertActionID` INT NOT NULL DEFAULT 0,
  `AlertMessage` TEXT NULL,
  `Comparor` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `EvaluationOrder` INT NOT NULL DEFAULT 0,
  `Facility` INT NOT NULL DEFAULT 0,
  `IPAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Result` TEXT NULL,
  `Severity` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TrapID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- templateavailableproperties: 001_MireVia/src/frmTemplatePropertyManagement.vb (R/W, 6 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `templateavailableproperties` (
  `PropertyId` INT NOT NULL AUTO_INCREMENT,
  `PropertyDescription` TEXT NULL,
  `PropertyGuid` VARCHAR(255) NOT NULL DEFAULT '',
  `PropertyName` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`PropertyId`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- templateproperties: 001_MireVia/src/frmOutput.TemplateNodes.vb (R, 2 SQL refs in 2 files)
CREATE TABLE IF NOT EXISTS `templateproperties` (
  `PropertyName` VARCHAR(255) NOT NULL DEFAULT '',
  `PropertyValue` TEXT NULL,
  `TemplateId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- templates: 001_MireVia/src/modExpansion.vb (R/W, 25 SQL refs in 17 files)
CREATE TABLE IF NOT EXISTS `templates` (
  `TemplateID` INT NOT NULL AUTO_INCREMENT,
  `AddRemDesc` VARCHAR(255) NULL,
  `AllowVNCDisable` INT NULL,
  `AvPolicyTemplateId` INT NOT NULL DEFAULT 0,
  `AvTemplatePolicyId` INT NULL,
  `BackupTime` DATETIME NULL,
  `BackupUser` VARCHAR(255) NULL,
  `BalloonTipTitleText` TEXT NULL,
  `CacheSoftware` INT NULL,
  `CacheUsername` VARCHAR(255) NULL,
  `ChatTitle` VARCHAR(255) NULL,
  `Debuging` INT NULL,
  `DefaultCultureCode` VARCHAR(255) NULL,
  `DisablePoweredBy` INT NULL,
  `EnableRSS` INT NULL,
  `FileExpMessage` TEXT NULL,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `HeartbeatEnable` TINYINT NULL,
  `HelpURL` VARCHAR(255) NULL,
  `InterruptUserWithChat` INT NULL,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `NewMessageText` TEXT NULL,
  `PatchTime` DATETIME NULL,
  `ProxyUsername` VARCHAR(255) NULL,
  `RebootMode` INT NULL,
  `RegEditMode` INT NULL,
  `ReportFreq` INT NULL,
  `RestartLogoffMessage` TEXT NULL,
  `RSSFeedAddress2` VARCHAR(255) NULL,
  `RSSFeedAddress4` VARCHAR(255) NULL,
  `ScheduleID` INT NOT NULL DEFAULT 0,
  `ScreenShotMessage` TEXT NULL,
  `ScreenShotMode` INT NULL,
  `ServerAddress` VARCHAR(255) NULL,
  `ShowCustom` INT NULL,
  `ShowHelp` TINYINT NULL,
  `ShowTicket` INT NULL,
  `SoftwareTime` DATETIME NULL,
  `SSLPolicy` INT NULL,
  `SystemMessageTitle` VARCHAR(255) NULL,
  `TempDir` VARCHAR(255) NULL,
  `TicketSubjectName` VARCHAR(255) NULL,
  `TrayIcon` LONGBLOB NULL,
  `TrayText` TEXT NULL,
  `UpdateTime` DATETIME NULL,
  `VerifyLookupEmail` INT NULL,
  `BackupPass` VARCHAR(255) NULL,
  `BackupServer` VARCHAR(255) NULL,
  `CacheDir` VARCHAR(255) NULL,
  `CachePassword` VARCHAR(255) NULL,
  `CachePatch` INT NULL,
  `CacheUpdate` INT NULL,
  `CustomURL` VARCHAR(255) NULL,
  `EventLogMode` INT NULL,
  `FileExMode` INT NULL,
  `HeartbeatFrequency` INT NULL,
  `Menus` TEXT NULL,
  `NASDrive` VARCHAR(255) NULL,
  `NewRSSFeedText` TEXT NULL,
  `NewTechChatMessage` TEXT NULL,
  `NoExit` INT NULL,
  `ProxyPassword` VARCHAR(255) NULL,
  `ProxyServer` VARCHAR(255) NULL,
  `RegExpMessage` TEXT NULL,
  `RSSFeedAddress1` VARCHAR(255) NULL,
  `RSSFeedAddress3` VARCHAR(255) NULL,
  `ServiceTicketTitle` VARCHAR(255) NULL,
  `ShowTicketStatus` INT NULL,
  `ShowTray` INT NULL,
  `ShutdownMessage` TEXT NULL,
  `SupportURL` VARCHAR(255) NULL,
  `TechConnectedTitle` VARCHAR(255) NULL,
  `TicketFromName` VARCHAR(255) NULL,
  `VNCConnectMessage` TEXT NULL,
  `VNCMode` INT NULL,
  `WindowsUpdateMode` INT NULL,
  PRIMARY KEY (`TemplateID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ticketdata: 001_MireVia/src/frmQuoteParts.vb (R/W, 72 SQL refs in 25 files, EF TicketData); an item
-- added without attachment has an empty one (frmNTicket.FillAndAssets.vb reads LENGTH(Attachment) as a number),
-- Data holds whole messages.
CREATE TABLE IF NOT EXISTS `ticketdata` (
  `TicketDataID` INT NOT NULL AUTO_INCREMENT,
  `Address` VARCHAR(255) NOT NULL DEFAULT '',
  `Attachment` LONGBLOB NULL DEFAULT '',
  `Data` TEXT NULL,
  `DataType` INT NOT NULL DEFAULT 0,
  `ticketdatadate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `TicketID` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TicketDataID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ticketdatatypes: 001_MireVia/src/frmUserDash.vb (R, 13 SQL refs in 10 files, EF TicketDataType)
CREATE TABLE IF NOT EXISTS `ticketdatatypes` (
  `TicketDataID` INT NOT NULL AUTO_INCREMENT,
  `TicketDataType` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`TicketDataID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ticketpriority: 001_MireVia/src/frmUserDash.vb (R, 10 SQL refs in 9 files, EF TicketPriority)
CREATE TABLE IF NOT EXISTS `ticketpriority` (
  `Priority` INT NOT NULL DEFAULT 0,
  `name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`Priority`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- tickets: 001_MireVia/src/frmNTicket.TicketActions.vb (R/W, 132 SQL refs in 37 files, EF Ticket)
CREATE TABLE IF NOT EXISTS `tickets` (
  `TicketID` INT NOT NULL AUTO_INCREMENT,
  `Category` INT NOT NULL DEFAULT 0,
  `CCEmail` VARCHAR(255) NOT NULL DEFAULT '',
  `ClientID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `ContactDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `DeviceID` INT NOT NULL DEFAULT 0,
  `DueDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `ExternalID` INT NOT NULL DEFAULT 0,
  `GroupId` INT NOT NULL DEFAULT 0,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `Level` INT NOT NULL DEFAULT 0,
  `LocationID` INT NOT NULL DEFAULT 0,
  `MobileDeviceId` INT NOT NULL DEFAULT 0,
  `MonitorId` INT NOT NULL DEFAULT 0,
  `Priority` INT NOT NULL DEFAULT 0,
  `ProjectID` INT NOT NULL DEFAULT 0,
  `RequestorEmail` VARCHAR(255) NOT NULL DEFAULT '',
  `StartedDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Status` INT NOT NULL DEFAULT 1,
  `Subject` VARCHAR(255) NOT NULL DEFAULT '',
  `time` INT NOT NULL DEFAULT 0,
  `UpdateDate` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `UserID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TicketID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ticketstatus: 003_EvvaLinData/src/Repositories/OutGoingEmailsRepository.vb (R, 12 SQL refs in 12 files, EF TicketStatus)
CREATE TABLE IF NOT EXISTS `ticketstatus` (
  `TicketStatusID` INT NOT NULL AUTO_INCREMENT,
  `TicketStatus` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`TicketStatusID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- timecategory: 001_MireVia/src/frmTimeSheet.vb (R, 14 SQL refs in 9 files, EF TimeCategory)
CREATE TABLE IF NOT EXISTS `timecategory` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Extra1` VARCHAR(255) NULL,
  `Extra2` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- timers: 001_MireVia/src/frmMain.MenuHandlers.vb (R/W, 16 SQL refs in 9 files, EF Timer)
CREATE TABLE IF NOT EXISTS `timers` (
  `TimerID` INT NOT NULL AUTO_INCREMENT,
  `Minutes` INT NOT NULL DEFAULT 0,
  `Notes` VARCHAR(255) NOT NULL DEFAULT '',
  `Running` INT NOT NULL DEFAULT 0,
  `StartTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `TicketID` INT NOT NULL DEFAULT 0,
  `TimerStart` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `UserID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TimerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- timeslips: 001_MireVia/src/ucSummary.vb (R/W, 30 SQL refs in 16 files, EF TimeSlip)
CREATE TABLE IF NOT EXISTS `timeslips` (
  `TimeSlipID` INT NOT NULL AUTO_INCREMENT,
  `billed` INT NOT NULL DEFAULT 0,
  `Category` INT NOT NULL DEFAULT 0,
  `ClientID` INT NOT NULL DEFAULT 0,
  `Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Done` TINYINT(1) NOT NULL DEFAULT 0,
  `Hours` INT NOT NULL DEFAULT 0,
  `Mins` INT NOT NULL DEFAULT 0,
  `ProjectID` INT NOT NULL DEFAULT 0,
  `TicketID` INT NOT NULL DEFAULT 0,
  `UserID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TimeSlipID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- traymenus: 001_MireVia/src/modMenus.vb (R/W): the agent tray menus templates put on the tray icon
-- (Action: EXE, SVCEXE, URL, SCRIPT, MESSAGE or MENU)
CREATE TABLE IF NOT EXISTS `traymenus` (
  `MenuID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Description` VARCHAR(255) NOT NULL DEFAULT '',
  `Text` VARCHAR(255) NOT NULL DEFAULT '',
  `ImageURL` VARCHAR(255) NOT NULL DEFAULT '',
  `Action` VARCHAR(255) NOT NULL DEFAULT '',
  `URLorEXE` VARCHAR(255) NOT NULL DEFAULT '',
  `Parameters` TEXT NULL,
  `RootOnly` INT NOT NULL DEFAULT 0,
  `ScriptID` INT NOT NULL DEFAULT 0,
  `MsgTitle` VARCHAR(255) NOT NULL DEFAULT '',
  `MsgBody` LONGTEXT NULL,
  `MsgWidth` INT NOT NULL DEFAULT 50,
  `MsgHeight` INT NOT NULL DEFAULT 50,
  PRIMARY KEY (`MenuID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- userclasspluginpermissions: 004 EvvaLinCommon.PermissionRepository (requested by A): a user
-- class's rights on a plug-in (read 1, add 2, update 4, delete 8; IControlCenter6.UserPluginAccess)
CREATE TABLE IF NOT EXISTS `userclasspluginpermissions` (
  `ClassID` INT NOT NULL,
  `PluginGUID` VARCHAR(64) NOT NULL,
  `Permission` BIGINT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ClassID`, `PluginGUID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- userclasses: 001_MireVia/src/frmUsers.LoadAndSave.vb (R, 7 SQL refs in 5 files, EF Userclass)
CREATE TABLE IF NOT EXISTS `userclasses` (
  `ClassID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Permissions` BIGINT NOT NULL DEFAULT 0,
  `PermissionsHigh` BIGINT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ClassID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- userd: 001_MireVia/src/UserInfoImplementation.vb (R, 1 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `userd` (
  `UserID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- userfolders: 001_MireVia/src/frmUserPerm.vb (R/W, 12 SQL refs in 6 files)
CREATE TABLE IF NOT EXISTS `userfolders` (
  `FolderID` INT NOT NULL AUTO_INCREMENT,
  `are` VARCHAR(255) NOT NULL DEFAULT '',
  `Client` VARCHAR(255) NOT NULL DEFAULT '',
  `Disabled` INT NOT NULL DEFAULT 0,
  `Limits` VARCHAR(255) NOT NULL DEFAULT '',
  `name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`FolderID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- userproperties: 001_MireVia/src/clsCache.vb (R, 1 SQL refs in 1 files, EF UserProperty)
CREATE TABLE IF NOT EXISTS `userproperties` (
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Value` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`Name`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- users: 001_MireVia/src/frmQuoteParts.vb (R/W, 91 SQL refs in 41 files, EF User)
CREATE TABLE IF NOT EXISTS `users` (
  `UserID` INT NOT NULL AUTO_INCREMENT,
  `AuditLevel` INT NOT NULL DEFAULT 0,
  `ClientID` VARCHAR(255) NOT NULL DEFAULT '',
  `CommandLevel` INT NOT NULL DEFAULT 0,
  `Email` VARCHAR(255) NOT NULL DEFAULT '',
  `Flags` INT NOT NULL DEFAULT 0,
  `FolderID` INT NOT NULL DEFAULT 0,
  `GroupSecurity` INT NOT NULL DEFAULT 0,
  `ImageId` INT NOT NULL DEFAULT 0,
  `Last_Date` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Last_User` VARCHAR(255) NOT NULL DEFAULT '',
  `LimitAddress` VARCHAR(255) NOT NULL DEFAULT '',
  `LoginFailCount` INT NOT NULL DEFAULT 0,
  `LoginLockTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `LoginReport` INT NOT NULL DEFAULT 0,
  `LogoutReport` INT NOT NULL DEFAULT 0,
  `Manager` INT NOT NULL DEFAULT 0,
  `MapiProfile` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `NameAll` VARCHAR(255) NOT NULL DEFAULT '',
  `NewTickets` INT NOT NULL DEFAULT 0,
  `OpenTickets` INT NOT NULL DEFAULT 0,
  `Password` LONGBLOB NULL,
  `Permissions` VARCHAR(255) NOT NULL DEFAULT '',
  `RegionID` INT NOT NULL DEFAULT 0,
  `Secondary` VARCHAR(255) NOT NULL DEFAULT '',
  `TicketLevel` INT NOT NULL DEFAULT 0,
  `TicketRouter` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`UserID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- users_extend: 001_MireVia/src/frmMain.MenuHandlers.vb (R/W, 25 SQL refs in 8 files)
CREATE TABLE IF NOT EXISTS `users_extend` (
  `UserID` INT NOT NULL AUTO_INCREMENT,
  `ClientID` INT NOT NULL DEFAULT 0,
  `controlcenterconfig` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `HostName` VARCHAR(255) NOT NULL DEFAULT '',
  `Login` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Logout` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  `Messages` VARCHAR(255) NOT NULL DEFAULT '',
  `NavigationMenu` MEDIUMTEXT NOT NULL DEFAULT '',
  `Online` TINYINT NOT NULL DEFAULT 0,
  `Status` INT NOT NULL DEFAULT 0,
  `StatusMSG` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`UserID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- usersec: 001_MireVia/src/ucStatusItem.vb (R/W, 58 SQL refs in 28 files, EF UserSecEntry)
CREATE TABLE IF NOT EXISTS `usersec` (
  `ClientID` INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  `Permission` BIGINT NOT NULL DEFAULT 0,
  `UserID` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- usersettings: 001_MireVia/src/ControlCenterDAL.vb (R/W, 6 SQL refs in 1 files)
CREATE TABLE IF NOT EXISTS `usersettings` (
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `UserID` INT NOT NULL DEFAULT 0,
  -- numbers (GlobalTheme, ControlCenterDAL.vb) and "True"/"False" (ControlCenterREST.SearchesAndSettings.vb)
  `Value` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`UserID`, `Name`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- virusscanners: 001_MireVia/src/Commands/Computer/SystemTools/UpdateVirusDefinitionsCommand.vb (R, 14 SQL refs in 6 files, EF VirusScanner)
CREATE TABLE IF NOT EXISTS `virusscanners` (
  `VScanID` INT NOT NULL AUTO_INCREMENT,
  `AutoProtect` VARCHAR(255) NOT NULL DEFAULT '',
  `DefFileName` VARCHAR(255) NOT NULL DEFAULT '',
  `DefLocation` VARCHAR(255) NOT NULL DEFAULT '',
  `InfectionCheck` VARCHAR(255) NOT NULL DEFAULT '',
  `InfectionMatch` VARCHAR(255) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `OSType` INT NOT NULL DEFAULT 0,
  `ProgLocation` VARCHAR(255) NOT NULL DEFAULT '',
  `ScanTemplate` VARCHAR(255) NOT NULL DEFAULT '',
  `UpdateCMD` VARCHAR(255) NOT NULL DEFAULT '',
  `VersionCheck` VARCHAR(255) NOT NULL DEFAULT '',
  `VersionMask` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`VScanID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- webcontrolcenteroptions: 003_EvvaLinData/src/Models/WebControlCenterProperty.vb (R, EF model WebControlCenterProperty)
CREATE TABLE IF NOT EXISTS `webcontrolcenteroptions` (
  `PropertyName` VARCHAR(255) NOT NULL DEFAULT '',
  `PropertyValue` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`PropertyName`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- workspacedatatilerelations: 001_MireVia/src/ComputerScreen/ViewModels/ComputerScreenViewModel.WorkspaceSwitch.vb (R/W, 6 SQL refs in 4 files, EF WorkspaceDataTileRelation)
CREATE TABLE IF NOT EXISTS `workspacedatatilerelations` (
  `DatatileGUID` VARCHAR(255) NOT NULL DEFAULT '',
  `Order` INT NOT NULL DEFAULT 0,
  `WorkspaceGUID` VARCHAR(64) NOT NULL DEFAULT '',
  `WorkspaceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- workspacepermissions: 001_MireVia/src/ComputerScreen/ViewModels/ComputerScreenViewModel.CustomWorkspaces.vb (R/W, 7 SQL refs in 4 files, EF WorkspacePermission)
CREATE TABLE IF NOT EXISTS `workspacepermissions` (
  `ClassId` INT NOT NULL DEFAULT 0,
  `IsDefault` TINYINT(1) NOT NULL DEFAULT 0,
  `IsGlobal` TINYINT NOT NULL DEFAULT 0,
  `UserId` INT NOT NULL DEFAULT 0,
  `WorkspaceGUID` VARCHAR(64) NOT NULL DEFAULT '',
  `WorkspaceId` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- workspaces: 001_MireVia/src/ComputerScreen/ViewModels/ComputerScreenViewModel.CustomWorkspaces.vb (R/W, 5 SQL refs in 4 files)
CREATE TABLE IF NOT EXISTS `workspaces` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `GUID` VARCHAR(64) NOT NULL DEFAULT '',
  `IconId` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`Id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;


-- ---------------------------------------------------------------------------------------------
-- Keys the code's INSERT IGNORE / REPLACE / ON DUPLICATE KEY UPDATE statements rely on (without
-- them a repeat insert makes a second row instead of being ignored or updated).
-- ---------------------------------------------------------------------------------------------
ALTER TABLE `dbaseagentcontrol` ADD UNIQUE KEY `CommandParameters` (`Command`, `Parameters`);
ALTER TABLE `authpendingusers` ADD PRIMARY KEY (`UserId`, `ServiceId`);
ALTER TABLE `favoritecategoryitems` ADD PRIMARY KEY (`UserId`, `ItemGuid`, `AdditionalIdentifier`);
ALTER TABLE `extrafielddata` ADD PRIMARY KEY (`ID`, `ExtraFieldID`);
ALTER TABLE `remotepluginschedule` ADD PRIMARY KEY (`ScheduleGUID`);
ALTER TABLE `probeconfig` ADD PRIMARY KEY (`ProbeID`);
-- 003 EvvaLin.Data.Access.Models.ProbeConfig (network probe settings of the computer screen; from J).
ALTER TABLE `probeconfig`
  MODIFY `Usernames` TEXT NULL,
  MODIFY `EvvalinPush` INT NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS `PingTimeout` INT NULL,
  ADD COLUMN IF NOT EXISTS `PortScanTimeout` INT NULL,
  ADD COLUMN IF NOT EXISTS `CollectionEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS `ScanWindowEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS `ScanWindowStartTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  ADD COLUMN IF NOT EXISTS `ScanWindowEndTime` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00',
  ADD COLUMN IF NOT EXISTS `CommunitySetStrings` VARCHAR(255) NULL,
  ADD COLUMN IF NOT EXISTS `SnmpTrapPort` INT NULL,
  ADD COLUMN IF NOT EXISTS `SnmpTimeout` INT NULL,
  ADD COLUMN IF NOT EXISTS `SnmpV3User` VARCHAR(255) NULL,
  ADD COLUMN IF NOT EXISTS `SnmpV3AuthPassword` VARCHAR(255) NULL,
  ADD COLUMN IF NOT EXISTS `SnmpV3EncryptPassword` VARCHAR(255) NULL,
  ADD COLUMN IF NOT EXISTS `SnmpV3AuthMethod` INT NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS `SnmpV3EncryptMethod` INT NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS `TftpPort` INT NOT NULL DEFAULT 69,
  ADD COLUMN IF NOT EXISTS `TftpIpFilter` VARCHAR(255) NULL,
  ADD COLUMN IF NOT EXISTS `TFTPUpload` INT NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS `TFTPFiles` TEXT NULL,
  ADD COLUMN IF NOT EXISTS `SyslogPort` INT NULL,
  ADD COLUMN IF NOT EXISTS `SyslogIpFilter` VARCHAR(255) NULL;
ALTER TABLE `patchmanagersettings` MODIFY `Value` VARCHAR(255) NOT NULL DEFAULT '', ADD PRIMARY KEY (`UserId`, `Name`);
ALTER TABLE `lt_newsusers` ADD PRIMARY KEY (`NewsID`, `UserID`);
ALTER TABLE `lt_loadedoids` MODIFY `OID` VARCHAR(255) NOT NULL DEFAULT '', ADD PRIMARY KEY (`OID`);
ALTER TABLE `hotfixgroups` ADD PRIMARY KEY (`HotFixID`, `GroupID`);
ALTER TABLE `applicationblacklist` ADD PRIMARY KEY (`Name`);
-- Alert and maintenance templates: the code passes the id only to update an existing row (ON
-- DUPLICATE KEY UPDATE), else the database assigns it; start and end times are TimeSpans.
ALTER TABLE `alerttemplate` MODIFY `AlertActionID` INT NOT NULL AUTO_INCREMENT, ADD PRIMARY KEY (`AlertActionID`);
ALTER TABLE `alerttemplates` MODIFY `AlertID` INT NOT NULL AUTO_INCREMENT, ADD PRIMARY KEY (`AlertID`),
  MODIFY `TimeStart` TIME NOT NULL DEFAULT '00:00:00', MODIFY `TimeEnd` TIME NOT NULL DEFAULT '00:00:00';
ALTER TABLE `maintenancewindow` MODIFY `MaintenanceID` INT NOT NULL AUTO_INCREMENT, ADD PRIMARY KEY (`MaintenanceID`);
ALTER TABLE `maintenancewindows` MODIFY `WindowID` INT NOT NULL AUTO_INCREMENT, ADD PRIMARY KEY (`WindowID`),
  MODIFY `TimeStart` TIME NOT NULL DEFAULT '00:00:00';

-- ---------------------------------------------------------------------------------------------
-- Views the code reads (v_*), over the tables that hold their data.
-- ---------------------------------------------------------------------------------------------
-- ucScheduledScripts.vb: the scheduled scripts with the names of script, client, location and
-- computer ("agent"); an unset target id is NULL.
CREATE OR REPLACE VIEW `v_scheduledscripts` AS
  SELECT ss.`scheduledID` AS `ScheduleID`, s.`ScriptName` AS `Script Name`, ss.`NextRun` AS `Next Run`,
         ss.`Interval`, ss.`Repeat`, ss.`Last_User` AS `Last User`, ss.`Exclusions`, ss.`Parameters`, ss.`GroupID`,
         NULLIF(ss.`ClientID`, 0) AS `ClientID`, NULLIF(ss.`LocationID`, 0) AS `LocationID`,
         NULLIF(ss.`ComputerID`, 0) AS `AgentID`, cl.`Name` AS `Client Name`, lo.`Name` AS `Location Name`,
         co.`Name` AS `Agent Name`, ss.`ScriptID`, ss.`SearchID`
    FROM `scheduledscripts` ss
    LEFT JOIN `lt_scripts` s ON s.`ScriptID` = ss.`ScriptID`
    LEFT JOIN `clients` cl ON cl.`ClientID` = ss.`ClientID`
    LEFT JOIN `locations` lo ON lo.`LocationID` = ss.`LocationID`
    LEFT JOIN `computers` co ON co.`ComputerID` = ss.`ComputerID`;
-- frmLocation.SaveAndMenus.vb, frmAsset/frmOutput boxes: processors and network adapters of the inventory.
CREATE OR REPLACE VIEW `v_processors` AS
  SELECT `ComputerID` AS `computerid`, `Name` AS `CPU` FROM `inv_processor`;
CREATE OR REPLACE VIEW `v_networkadapters` AS
  SELECT `ComputerID` AS `computerid`, `Description` AS `adaptername`, `IPAddress`, `MAC` AS `mac` FROM `inv_networkcard`;
-- ucClientSummary.vb: fragmentation per drive with its letter.
CREATE OR REPLACE VIEW `v_defragmentation` AS
  SELECT d.`ComputerID`, d.`driveid` AS `DriveID`, d.`FileFrag`, dr.`Letter` AS `letter`
    FROM `defragmentation` d LEFT JOIN `drives` dr ON dr.`DriveID` = d.`driveid`;
-- frmReport.Load.vb / frmReport.FilterPanels.vb: mobile devices with their names and locations.
CREATE OR REPLACE VIEW `v_mobiledevices` AS
  SELECT md.`MobileId` AS `mobileid`, mi.`deviceName` AS `DeviceName`, md.`LocationId` AS `locationID`
    FROM `mobiledevices` md LEFT JOIN `mobiledeviceinfo` mi ON mi.`mobileid` = md.`MobileId`;
-- modMessageParser.vb: "Select * From v_extradata<kind> Where <id>=..." reads the extra data
-- fields of one object for script variables. The fields are rows of extrafielddata (ID,
-- ExtraFieldID, Value); these views give the object's id, and the rows stay in extrafielddata.
CREATE OR REPLACE VIEW `v_extradatacomputers` AS SELECT `ComputerID` AS `computerid` FROM `computers`;
CREATE OR REPLACE VIEW `v_extradataclients` AS SELECT `ClientID` AS `clientid` FROM `clients`;
CREATE OR REPLACE VIEW `v_extradatalocations` AS SELECT `LocationID` AS `locationid` FROM `locations`;
CREATE OR REPLACE VIEW `v_extradatanetdevice` AS SELECT `DeviceID` AS `id` FROM `networkdevices`;
CREATE OR REPLACE VIEW `v_extradataprobe` AS SELECT `ComputerID` AS `computerid` FROM `computers`;
-- 003 Access model V_PatchDeploymentInfo (patch dashboard filter): each patch of a computer with
-- the approval policy (id as text) set on the computer's patching groups, the first by priority.
CREATE OR REPLACE VIEW `v_patchdeploymentinfo` AS
  SELECT h.`ComputerID`, h.`HotFixID`,
         IFNULL((SELECT CAST(pga.`approvalpolicyID` AS CHAR) FROM `subgroupwchildren` sg
                   JOIN `patchgrouppolicies` pgp ON pgp.`GroupID` = sg.`GroupID` AND pgp.`computerLeveloverride` = 0
                   JOIN `patchgroupapprovalpolicies` pga ON pga.`GroupID` = sg.`GroupID` AND pga.`ComputerLevelOverride` = 0
                  WHERE sg.`ComputerID` = h.`ComputerID` ORDER BY pgp.`Priority` LIMIT 1), '') AS `ApprovalPolicy`
    FROM `hotfix` h;
-- 003 Access model V_PatchGroupInfo (patch manager groups): each patching group with its
-- policies by ID and by name and the number of approval policies set on it.
CREATE OR REPLACE VIEW `v_patchgroupinfo` AS
  SELECT pgp.`GroupID`, pgp.`GroupName`, IFNULL(mg.`FullName`, pgp.`GroupName`) AS `FullName`,
         pgp.`Membership`, pgp.`Priority`,
         pgp.`InstallPolicy`, IFNULL(ip.`Name`, '') AS `InstallPolicyName`,
         pgp.`SoftwarePolicy`, IFNULL(sp.`Name`, '') AS `SoftWarePolicyName`,
         pgp.`RebootPolicy`, IFNULL(rp.`Name`, '') AS `RebootPolicyName`,
         (SELECT COUNT(*) FROM `patchgroupapprovalpolicies` pga
           WHERE pga.`GroupID` = pgp.`GroupID` AND pga.`ComputerLevelOverride` = 0) AS `ApprovalPolicies`
    FROM `patchgrouppolicies` pgp
    LEFT JOIN `mastergroups` mg ON mg.`GroupID` = pgp.`GroupID`
    LEFT JOIN `installsoftwarepolicies` ip ON ip.`ID` = pgp.`InstallPolicy`
    LEFT JOIN `installsoftwarepolicies` sp ON sp.`ID` = pgp.`SoftwarePolicy`
    LEFT JOIN `rebootpolicies` rp ON rp.`ID` = pgp.`RebootPolicy`
   WHERE pgp.`computerLeveloverride` = 0;
-- 003 Access models V_PMComputerPatchingGroup / V_PMComputerLevelOverride (patch manager device
-- view): the patching groups of each computer and the computer-level overrides, with the names of
-- their install, software (third-party install) and reboot policies (-1 = none) and the number of
-- approval policies set on them.
CREATE OR REPLACE VIEW `v_pmcomputerpatchinggroups` AS
  SELECT sgwc.`ComputerID`, pgp.`GroupID`, pgp.`GroupName`, pgp.`Priority`,
         pgp.`InstallPolicy` AS `InstallPolicyID`, IFNULL(ip.`Name`, '') AS `InstallPolicy`,
         pgp.`SoftwarePolicy` AS `SoftwarePolicyID`, IFNULL(sp.`Name`, '') AS `SoftwarePolicy`,
         pgp.`RebootPolicy` AS `RebootPolicyID`, IFNULL(rp.`Name`, '') AS `RebootPolicy`,
         (SELECT COUNT(*) FROM `patchgroupapprovalpolicies` pga
           WHERE pga.`GroupID` = pgp.`GroupID` AND pga.`ComputerLevelOverride` = 0) AS `ApprovalPolicies`
    FROM `patchgrouppolicies` pgp
    JOIN `subgroupwchildren` sgwc ON sgwc.`GroupID` = pgp.`GroupID`
    LEFT JOIN `installsoftwarepolicies` ip ON ip.`ID` = pgp.`InstallPolicy`
    LEFT JOIN `installsoftwarepolicies` sp ON sp.`ID` = pgp.`SoftwarePolicy`
    LEFT JOIN `rebootpolicies` rp ON rp.`ID` = pgp.`RebootPolicy`
   WHERE pgp.`computerLeveloverride` = 0;
CREATE OR REPLACE VIEW `v_pmcomputerleveloverrides` AS
  SELECT pgp.`computerLeveloverride` AS `ComputerLevelOverride`, pgp.`GroupName`, pgp.`Priority`,
         pgp.`InstallPolicy` AS `InstallPolicyID`, IFNULL(ip.`Name`, '') AS `InstallPolicy`,
         pgp.`SoftwarePolicy` AS `SoftwarePolicyID`, IFNULL(sp.`Name`, '') AS `SoftwarePolicy`,
         pgp.`RebootPolicy` AS `RebootPolicyID`, IFNULL(rp.`Name`, '') AS `RebootPolicy`,
         (SELECT COUNT(*) FROM `patchgroupapprovalpolicies` pga
           WHERE pga.`ComputerLevelOverride` = pgp.`computerLeveloverride`) AS `ApprovalPolicies`
    FROM `patchgrouppolicies` pgp
    LEFT JOIN `installsoftwarepolicies` ip ON ip.`ID` = pgp.`InstallPolicy`
    LEFT JOIN `installsoftwarepolicies` sp ON sp.`ID` = pgp.`SoftwarePolicy`
    LEFT JOIN `rebootpolicies` rp ON rp.`ID` = pgp.`RebootPolicy`
   WHERE pgp.`computerLeveloverride` <> 0;
