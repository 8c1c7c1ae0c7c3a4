-- ---------------------------------------------------------------------------------------------
-- The rows the program needs to start and sign in on an empty database, nothing more.
-- Sign in with user admin, password admin (the same pair is the MySQL account setup.sh makes,
-- which the connection string uses).
-- ---------------------------------------------------------------------------------------------

-- The one config row StartMe and clsCache read (objConfig.Main: versions, ElnoLin, redirector,
-- mail). ClientVersion is the console version the server wants, "MMMmmm" (modMain.vb makes
-- "MMM.mmm.0.0" of it): 000000 is 0.0, the version the console is built with (no assembly
-- version), so no client update is asked for.
-- License stays empty: the licence check keeps telling so.
INSERT INTO `config` (`MajorVersion`, `MinorVersion`, `ClientVersion`, `LinuxClientVersion`, `MacClientVersion`,
                      `License`, `ElnoLin`, `LocalElnoLin`, `SiteName`, `RedirHostName`, `RedirPort`, `RedirPasscode`)
VALUES (1, 0, '000000', '', '', '', '', '', 'EvvaLin', '', 0, 0);

-- The first user, made as frmGetStarted.FillAndSave.vb makes one: the class list in ClientID, the primary
-- client list in Permissions, and the password AES_ENCRYPT(password, UserID), which
-- frmUsers.LoadAndSave.vb decrypts with the UserID. clsCache.vb rebuilds cachecontrol against UserID 1.
INSERT INTO `users` (`UserID`, `ClientID`, `Name`, `Password`, `Email`, `Flags`, `Permissions`, `TicketLevel`,
                     `OpenTickets`, `NewTickets`, `Secondary`, `MapiProfile`, `CommandLevel`, `Manager`,
                     `LoginReport`, `LogoutReport`, `AuditLevel`, `TicketRouter`, `RegionID`, `GroupSecurity`,
                     `Last_Date`, `Last_User`)
VALUES (1, '1,2,4,9', 'admin', AES_ENCRYPT('admin', 1), '', 1, '', 1, 0, 0, '1,', 'Default', 4, 0,
        0, 0, 5, 0, 0, 0, NOW(), 'admin');

-- Class 1 of the first user's classes (as frmGetStarted.FillAndSave.vb gives them) holds the super-admin
-- right (UserPermissions.SuperAdmin, bit 0), so that the first user may set up everything else.
INSERT INTO `userclasses` (`ClassID`, `Name`, `Permissions`, `PermissionsHigh`) VALUES (1, 'Super Admin', 1, 0);

-- modMain.StartMe sets Online/Status/Login/HostName here after sign-in.
INSERT INTO `users_extend` (`UserID`) VALUES (1);

-- The rows the getting-started wizard fills in (frmGetStarted.Navigation.vb and frmGetStarted.FillAndSave.vb): client 1 is the company
-- that runs the console (frmClients.SaveAndMenus.vb and frmLocation.SaveAndMenus.vb start map directions at its
-- address), with locations 1 and 2 (the wizard names 2 "Main Office") and contact 2 its company
-- contact; contact 1, of no client, is the administrator; template 1 takes the branding. Client 1's
-- permissions are the ones a client made later copies (frmGetStarted.Import.vb; frmClients.SaveAndMenus.vb by
-- ImportedClientPermissionID, 1 unless set): PermID 1 gives class 1 every box of the client
-- window (bits 0-32).
INSERT INTO `clients` (`ClientID`, `Name`, `Permissions`) VALUES (1, 'My Company', 1);
INSERT INTO `permissions` (`PermID`, `ClassID`, `Permission`) VALUES (1, 1, 8589934591);
INSERT INTO `locations` (`LocationID`, `ClientID`, `Name`) VALUES (1, 1, 'Default Location'), (2, 1, 'Main Office');
INSERT INTO `contacts` (`ContactID`, `ClientID`, `LocationID`) VALUES (1, 0, 0), (2, 1, 0);
INSERT INTO `templates` (`TemplateID`, `Name`) VALUES (1, 'Default');

-- StartMe stops a user with no usersec row ("no access to any computers"): one row for no client
-- and no computer lets the first user in; the user sees client 1 through the row
-- sp_UpdateUserSec makes of its permissions, and the procedure rebuilds the rows as clients come.
INSERT INTO `usersec` (`UserID`, `ClientID`, `ComputerID`, `Permission`) VALUES (1, 0, 0, 0), (1, 1, 0, 8589934591);

-- The console's defaults (clsConfig.LoadConfig: the status colours as signed ARGB, tool tips):
-- red for failures and old tickets, green for OK and work, orange for warnings.
INSERT INTO `controlcenterconfig` (`AgentFail`, `AgentOK`, `AgentWarning`, `Alert1`, `Alert2`, `Alert3`, `Alert4`,
                                   `HighPriority`, `NavOffline`, `TechCenterWaste`, `TechCenterWork`, `TimerActive`,
                                   `DriveFree`, `DriveUsed`, `MissingDrive`, `TicketOld`, `TicketOverDue`, `TicketUpdated`, `ShowToolTips`)
VALUES (-65536, -16744448, -23296, -256, -23296, -65536, -7667712,
        -65536, -8355712, -65536, -16744448, -16744448,
        -16744448, -16776961, '-8355712', '-65536', '-7667712', '-16776961', 1);

-- The ticket priorities: a ticket's Priority is the index in this list (frmNTicket.LoadAndDisplay.vb,
-- frmTicketWizard.vb: 10, Normal, is the default; above 15 counts as high), named as the ticket
-- windows' designers list them.
INSERT INTO `ticketpriority` (`Priority`, `name`) VALUES (0, 'Lowest'), (1, '1'), (2, '2'), (3, 'Very Low'), (4, 'Low'),
  (5, '5'), (6, '6'), (7, '7'), (8, '8'), (9, 'Below Normal'), (10, 'Normal'), (11, 'Above Normal'), (12, 'Important'),
  (13, 'Very Important'), (14, 'High'), (15, 'Very High'), (16, 'Urgent'), (17, 'Critical'), (18, 'Super Critical'), (19, 'Emergency');

-- The ticket statuses as the ticket windows treat them (frmNTicket.LoadAndDisplay.vb, frmNTicket.TicketActions.vb, frmNTicket.AttachAndUsers.vb):
-- 1 a new ticket, 2 taken, 3 stalled, 4 closed, 5 resolved, 6 combined into another ticket.
INSERT INTO `ticketstatus` (`TicketStatusID`, `TicketStatus`) VALUES (1, 'New'), (2, 'Open'), (3, 'Stalled'), (4, 'Closed'),
  (5, 'Resolved'), (6, 'Combined');

-- The time category of a time entry (clsPluginHost.CreateTicketDataItem takes 1 when none is given).
INSERT INTO `timecategory` (`ID`, `Name`) VALUES (1, 'Standard');

-- A location's router model (frmLocation.FormLoad.vb selects the first one for a new location); Port is
-- how its page is opened (ConfigureRouterCommand.vb: http or https).
INSERT INTO `routers` (`RouterID`, `MFG`, `Model`, `Version`, `Port`, `UserID`, `Pass`) VALUES (1, 'Generic', 'Router', '', 'http', '', '');

-- The script steps the script editor offers (clsCache.BuildFunctionLists; frmScripts.FunctionPanel.vb builds a
-- row per parameter from ParamNames, "caption~choice~..." giving a list; Description is the title
-- then one help text per parameter; FunctionType 1 is a condition, 2 a step; FunctionFlag says for
-- which scripts: 1 every script, 2 computer, 4 network device, 8 mobile, 16 contact scripts). The ids and the
-- parameters are the ones frmScripts.FunctionDescriptions.vb describes a step by; the comparisons are modEnums.Comparors.
INSERT INTO `functions` (`FunctionID`, `Name`, `Parameters`, `FunctionType`, `ParamNames`, `Description`, `FunctionFlag`) VALUES
  (12, 'Process Terminate', 1, 2, 'Process', 'Ends a process|Name of the process', 2),
  (13, 'File Delete', 1, 2, 'File', 'Deletes a file|Full path of the file', 2),
  (15, 'Execute Shell Command', 3, 2, 'Program|Arguments|Mode~Wait until finished~Return immediately', 'Runs a program|Full path of the program|Its arguments|Waiting stores the result in %executeresult%', 2),
  (16, 'Shell', 1, 2, 'Command', 'Runs a command in the shell|The command, its output goes to %shellresult%', 2),
  (17, 'Script Run', 2, 2, 'Script ID~|Delay', 'Runs another script|The script to run|Minutes to wait, 0 to run it now', 1),
  (21, 'Script Sleep', 1, 2, 'Seconds', 'Waits|Seconds to wait', 1),
  (22, 'Reboot', 0, 2, '', 'Restarts the computer', 2),
  (24, 'Email Send', 2, 2, 'To|Subject', 'Sends an e-mail|Address to send to|Subject', 1),
  (27, 'Variable Set', 2, 2, 'Variable|Value', 'Sets a variable|Name of the variable|Its value', 1),
  (29, 'Log Message', 1, 2, 'Message', 'Writes to the script log|The text', 1),
  (34, 'File Copy', 2, 2, 'Source|Destination', 'Copies a file|File to copy|Where to', 2),
  (35, 'Service Start', 1, 2, 'Service', 'Starts a service|Name of the service', 2),
  (36, 'Service Stop', 1, 2, 'Service', 'Stops a service|Name of the service', 2),
  (67, 'SQL Execute', 1, 2, 'SQL', 'Runs SQL on the database|The statement', 1),
  (70, 'If Statement', 4, 1, 'Value|Comparison~Equals~Not Equals~Greater Than~Less Than~Contains~Anything~In Set~Between~Not Contains~Regex Like~Not Regex Like|Value|Jump to', 'Compares two values|First value|How to compare|Second value|Line or label to jump to, empty to exit', 1),
  (87, 'Ping', 1, 2, 'Host', 'Pings a host|Name or address, the result goes to %pingresult%', 2),
  (90, 'Registry Set Value', 2, 2, 'Key|Value', 'Writes to the registry|Key and value name|Data to write', 2),
  (110, 'If Process Exists', 2, 1, 'Process|Jump to', 'Checks for a running process|Name of the process (! for not)|Line or label to jump to, empty to exit', 2),
  (113, 'If Service Running', 2, 1, 'Service|Jump to', 'Checks a service|Name of the service (! for not)|Line or label to jump to, empty to exit', 2),
  (115, 'If User Logged In', 2, 1, 'User|Jump to', 'Checks for a logged-in user|User name (! for not)|Line or label to jump to, empty to exit', 2),
  (129, 'Script Goto', 1, 2, 'Jump to', 'Jumps in the script|Line or label, 0 to exit', 1),
  (139, 'Script Note', 1, 2, 'Note', 'A note in the script|The text', 1);

-- The Outlook settings row (clsConfig.Outlook, by position): no shared mailbox, no Outlook tasks
-- or appointments made for tickets, no CRM link, until the options set them.
INSERT INTO `configoutlook` (`SystemBox`, `CRMURL`) VALUES ('', '');

-- The kinds of ticket item (ticketdata.DataType) as the ticket windows make them: the request,
-- a reply, a comment, an assignment, a take, a finish (frmTicketData, frmNTicket.TicketActions.vb), and the
-- items of the ticket window's New menu; 10 is the ticket inbox's Elevate (ucTicketInbox.vb).
INSERT INTO `ticketdatatypes` (`TicketDataID`, `TicketDataType`) VALUES (1, 'Request'), (2, 'Reply'), (3, 'Comment'),
  (4, 'Assign'), (5, 'Take'), (6, 'Finish'), (7, 'Appointment'), (9, 'Work Item'), (10, 'Elevate'), (12, 'Equipment Taken'),
  (13, 'Equipment Returned'), (15, 'Parts Order Request'), (17, 'Quote Request');

-- The single sign-on service the Dashboard's Authentication page reads (SSO/Helpers/DatabaseAccess.vb,
-- by its fixed ServiceGuid; the console never adds it): not yet enabled.
INSERT INTO `authservices` (`ServiceGuid`) VALUES ('1AFB83DE-681E-11E8-85C3-54A0A4405701');
