Imports System.Windows.Input
Imports System.Text.RegularExpressions
Imports System.Net
Imports EvvaLin.Interfaces
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports EvvaLinCommon
Imports IxbeDor.Services
Imports MireVia.EvvaLinConnection

Namespace Classes.CustomMenus

    ''' <summary>
    ''' Runs a user-defined custom menu entry against each of its targets, and exposes that as a
    ''' shared command for binding. For each target, a fresh table of %Name% variables is filled
    ''' from the target's computer, client and location data, plus the current user and the database
    ''' settings. Any %ASK% prompts in the arguments are then answered through input boxes, and the
    ''' menu's substituted file name chooses the action. A MESSAGE: prefix shows a dialog, SCRIPT:#
    ''' queues a script for every computer under the target, DATAVIEW:# opens a data view, and
    ''' anything else is started as a process. Script and data view references may be numeric IDs or
    ''' GUIDs, which are resolved through short-lived database connections made by one factory per
    ''' run.
    ''' </summary>
    Public NotInheritable Class CustomMenuBehavior

        ''' <summary>
        ''' Provides the command to execute a custom menu.
        ''' </summary>

        Private Shared _customMenuCommand As ICommand = New IxbeDor.RelayCommand(AddressOf CustomMenuAction, Nothing, Nothing, False, Nothing)
        ''' <summary>
        ''' One dialog service shared by every invocation, used both for the MESSAGE: action and for
        ''' all error reports.
        ''' </summary>
        Private Shared Property DialogService As IDialogService = New DialogService()
        Public Shared ReadOnly Property CustomMenuCommand As ICommand
            Get
                Return _customMenuCommand
            End Get
        End Property

        ''' <summary>
        ''' Validates the parameter, then handles each target in turn. A null parameter, a wrong
        ''' type or null Targets only logs an event and returns. An error return inside the loop,
        ''' for a bad or unknown script or dataview reference, abandons the remaining targets too.
        ''' </summary>
        Private Shared Sub CustomMenuAction(param As Object)
            If param Is Nothing Then
                LogEvent("Attempted to run a custom menu command but was passed in a null parameter.")
                Return
            End If
            Dim customMenu As CustomMenuViewModel
            If TypeOf param Is CustomMenuViewModel Then
                customMenu = DirectCast(param, CustomMenuViewModel)
            Else
                LogEvent("Attempted to run a custom menu command but received an invalid Type.")
                Return
            End If


            If customMenu.Targets Is Nothing Then
                ' Running the menu without at least one target will break
                LogEvent("Attempted to execute a Custom Menu, but had no targets to execute on.")
                Return
            End If

            ' One factory serves the whole run; each query below opens its own connection inside a
            ' Using block, so the connection is disposed as soon as that query's result has been
            ' read.
            Dim connectionFactory As IEvvaLinConnectionFactory = New EvvaLinConnectionFactory()

            For Each _targetObject As ITargetedObject In customMenu.Targets
                ' A new table for each target keeps one target's values out of the next target's
                ' substitution.
                Dim vars As New Hashtable

                ' We need to reverse-engineer the target from the re-targeting action.
                Select Case _targetObject.TargetType
                    Case MessagingService.Constants.TargetTypes.Client
                        LoadVariables(vars, _targetObject.TargetId, LoadVariableTypes.Client, "%")
                        LoadVariables(vars, _targetObject.TargetId, LoadVariableTypes.ExtraDataFieldClient, "%")
                    ' Computer targets also pull in the owning client's and location's values
                    ' through the cache lookups, so a single computer exposes variables from all
                    ' three levels.
                    Case MessagingService.Constants.TargetTypes.Computer
                        LoadVariables(vars, _targetObject.TargetId, LoadVariableTypes.Computer, "%")
                        LoadVariables(vars, objCache.ComputerClientID(_targetObject.TargetId), LoadVariableTypes.Client, "%")
                        LoadVariables(vars, objCache.ComputerLocationID(_targetObject.TargetId), LoadVariableTypes.Location, "%")
                        LoadVariables(vars, _targetObject.TargetId, LoadVariableTypes.ConfigInfo, "%")
                        LoadVariables(vars, _targetObject.TargetId, LoadVariableTypes.ComputerConfig, "%")
                        LoadVariables(vars, _targetObject.TargetId, LoadVariableTypes.ExtraDataFieldComputer, "%")
                        LoadVariables(vars, objCache.ComputerClientID(_targetObject.TargetId), LoadVariableTypes.ExtraDataFieldClient, "%")
                        LoadVariables(vars, objCache.ComputerLocationID(_targetObject.TargetId), LoadVariableTypes.ExtraDataFieldLocation, "%")
                    Case MessagingService.Constants.TargetTypes.Location
                        LoadVariables(vars, _targetObject.TargetId, LoadVariableTypes.Location, "%")
                        LoadVariables(vars, _targetObject.TargetId, LoadVariableTypes.ExtraDataFieldLocation, "%")
                        LoadVariables(vars, objCache.LocationClientID(_targetObject.TargetId), LoadVariableTypes.Client, "%")
                        LoadVariables(vars, objCache.LocationClientID(_targetObject.TargetId), LoadVariableTypes.ExtraDataFieldClient, "%")
                End Select
                ' These fixed values are added after the target values. Hashtable.Add throws
                ' ArgumentException when a key already exists, so none of these names may also be
                ' produced by LoadVariables.
                vars.Add("%UserID%", g_Permissions.User.UserID)
                vars.Add("%UserHostname%", Dns.GetHostName())
                vars.Add("%UserEmail%", g_Permissions.User.Email)
                vars.Add("%dbServer%", objConfig.ServerName)
                vars.Add("%dbPort%", objConfig.Port)
                vars.Add("%dbDatabase%", objConfig.Database)
                vars.Add("%dbUsername%", objConfig.Username)
                vars.Add("%dbPassword%", objConfig.Password)
                vars.Add("%dbWebUsername%", objConfig.WebUsername)
                vars.Add("%dbWebPassword%", objConfig.WebPassword)
                vars.Add("%dbSSL%", objConfig.Encrypt)


                ' Variables are substituted into the file name before the prefix tests below, so
                ' the prefix and reference can themselves come from a variable.
                Dim newName As String = ReplaceVariables(customMenu.Filename, vars)
                ' Args stays raw at this point; substitution happens per action, after the ASK
                ' prompts have been answered.
                Dim newArgs As String = customMenu.Args


                ' Each %ASK%%prompt%%default% token is swapped for the user's answer. For example,
                ' %ASK%%Port%%80% shows the prompt Port with 80 as the default. Because this sits
                ' inside the target loop, the prompts appear again for every target.
                For Each m As Match In Regex.Matches(newArgs, "\%ASK\%\%([^\%]*)\%\%([^\%]*)\%")
                    If m.Success Then newArgs = Replace(newArgs, m.Groups(0).Value.ToString(), modMainHelper.InputBox(m.Groups(1).Value, "Enter Parameters", m.Groups(2).Value, " "c, Nothing))
                Next

                ' The MESSAGE: action ignores the rest of the file name and only shows the
                ' substituted arguments.
                If newName.StartsWith("MESSAGE:", StringComparison.InvariantCultureIgnoreCase) Then
                    DialogService.ShowDialog(ReplaceVariables(newArgs, vars), "Message")
                ElseIf newName.StartsWith("SCRIPT:#", StringComparison.InvariantCultureIgnoreCase) Then
                    Dim scriptID As Integer = 0
                    ' Everything after the last '#' is the reference. 'SCRIPT:#42' parses to 42;
                    ' text that is not an integer is tried as a GUID and looked up in lt_scripts.
                    Dim scriptField As String = newName.Substring(newName.LastIndexOf("#"c) + 1)
                    If Not Integer.TryParse(scriptField, scriptID) Then
                        Dim _scriptGuid As Guid = Guid.Empty
                        If Not Guid.TryParse(scriptField, _scriptGuid) Then
                            DialogService.ShowDialog(String.Format("{0} is not a script ID or GUID.", scriptField), "Error")
                            Return
                        Else
                            Using LTSQL = connectionFactory.CreateConnection(objConfig)
                                Dim sql As New ParameterizedQuery() With _
                                                    {
                                                    .Query = "SELECT ScriptId FROM lt_scripts WHERE ScriptGuid = @guid",
                                                    .Parameters = New List(Of IQueryParameter)({New QueryParameter("@guid", _scriptGuid.ToString())})
                                                    }
                                ' A missing row, a non-numeric result or an ID of zero or below is
                                ' reported as not found and ends the whole run.
                                If Not Integer.TryParse(LTSQL.ExecuteScalarQuery(sql), scriptID) OrElse scriptID <= 0 Then
                                    DialogService.ShowDialog(String.Format("Could not find a script with GUID {0}.", scriptField), "Error")
                                    Return
                                End If
                            End Using
                        End If
                    End If
                    ' This is reached with a parsed integer such as -3. Unlike the GUID failures,
                    ' it only shows a dialog and carries on with the next target.
                    If scriptID <= 0 Then
                        DialogService.ShowDialog(String.Format("ID {0} is non-positive.", scriptID), "Error")
                    Else
                        Dim UACRequired As Boolean = False

                        Using LTSQL = connectionFactory.CreateConnection(objConfig)
                            Dim q As New ParameterizedQuery() With {.Query =
                                "Select `ComputerScript` from lt_scripts where `ScriptID`=@scriptId"}
                            q.Parameters.Add(New QueryParameter("@scriptId", scriptID.ToString))
                            ' A ComputerScript value of 1 sets UACRequired, which later replaces
                            ' the client ID argument of AddPendingScript with 0.
                            UACRequired = Convert.ToInt32(LTSQL.ExecuteScalarQuery(q)) = 1
                        End Using

                        ' Expands the target into computer IDs; Group and Computer targets need no
                        ' query here.
                        Dim computerids As New List(Of Integer)
                        Select Case _targetObject.TargetType
                            Case MessagingService.Constants.TargetTypes.Client
                                Using LTSQL = connectionFactory.CreateConnection(objConfig)
                                    Dim q As New ParameterizedQuery() With {.Query =
                                        "Select distinct computers.`ComputerID` from computers LEFT JOIN usersec USING(`ComputerID`) where Computers.ClientID=@clientId"}
                                    q.Parameters.Add(New QueryParameter("@clientId", _targetObject.TargetId.ToString))
                                    Dim ds As DataSet = LTSQL.ExecuteQuery(q)
                                    If SqlHelper.IsDataSetPopulated(ds) Then
                                        For Each dr As DataRow In ds.Tables(0).Rows
                                            computerids.Add(Convert.ToInt32(dr("ComputerId")))
                                        Next
                                    Else
                                        ' Continue For resumes the outer target loop, so a client
                                        ' (or, below, a location) with no computers queues
                                        ' nothing.
                                        Continue For
                                    End If
                                End Using
                            Case MessagingService.Constants.TargetTypes.Location
                                Using LTSQL = connectionFactory.CreateConnection(objConfig)
                                    Dim q As New ParameterizedQuery() With {.Query =
                                        "Select distinct computers.`ComputerID`, Computers.`ClientID` from computers LEFT JOIN usersec USING(`ComputerID`) where LocationID=@locationId"}
                                    q.Parameters.Add(New QueryParameter("@locationId", _targetObject.TargetId.ToString))
                                    Dim ds As DataSet = LTSQL.ExecuteQuery(q)
                                    If SqlHelper.IsDataSetPopulated(ds) Then
                                        For Each dr As DataRow In ds.Tables(0).Rows
                                            computerids.Add(Convert.ToInt32(dr("ComputerId")))
                                        Next
                                    Else
                                        Continue For
                                    End If
                                End Using
                            Case MessagingService.Constants.TargetTypes.Group
                                ' Group members come from getComputerIDsFromGroup rather than a
                                ' query in this method.
                                For Each computerid As Integer In getComputerIDsFromGroup(_targetObject.TargetId)
                                    computerids.Add(computerid)
                                Next
                            Case MessagingService.Constants.TargetTypes.Computer
                                computerids.Add(_targetObject.TargetId)
                        End Select


                        ' Before each computer's arguments are substituted, its computer, client
                        ' and location variables are loaded, so one template produces arguments
                        ' specific to that computer.
                        For Each cid As Integer In computerids
                            Dim clid As Integer = objCache.ComputerClientID(cid)
                            Dim locid As Integer = objCache.ComputerLocationID(cid)
                            LoadVariables(vars, cid, LoadVariableTypes.Computer, "%")
                            LoadVariables(vars, cid, LoadVariableTypes.ExtraDataFieldComputer, "%")
                            LoadVariables(vars, clid, LoadVariableTypes.Client, "%")
                            LoadVariables(vars, clid, LoadVariableTypes.ExtraDataFieldClient, "%")
                            LoadVariables(vars, locid, LoadVariableTypes.Location, "%")
                            LoadVariables(vars, locid, LoadVariableTypes.ExtraDataFieldLocation, "%")
                            LoadVariables(vars, cid, LoadVariableTypes.ConfigInfo, "%")
                            LoadVariables(vars, cid, LoadVariableTypes.ComputerConfig, "%")
                            Dim _execargs = ReplaceVariables(newArgs, vars)
                            ' Group runs carry the group ID in the arguments; for example, group 7
                            ' appends '|GroupId=7'.
                            If _targetObject.TargetType = MessagingService.Constants.TargetTypes.Group Then
                                _execargs &= String.Format("|GroupId={0}", _targetObject.TargetId)
                            End If
                            ' Date.MinValue, the computer ID given twice and the constant 8 are
                            ' passed unchanged for every queued script. The fifth argument is 0
                            ' when UACRequired is set, and otherwise the computer's client ID.
                            AddPendingScript(scriptID, Date.MinValue, cid, cid, If(UACRequired, 0, clid), 8, _execargs)
                        Next
                    End If
                ElseIf newName.StartsWith("DATAVIEW:#", StringComparison.InvariantCultureIgnoreCase) Then
                    Dim dataViewId As Integer = 0
                    ' Same reference rules as scripts, but a GUID is looked up in the GUID column
                    ' of dataviews.
                    Dim dataViewField As String = newName.Substring(newName.LastIndexOf("#"c) + 1)
                    If Not Integer.TryParse(dataViewField, dataViewId) Then
                        Dim _scriptGuid As Guid = Guid.Empty
                        If Not Guid.TryParse(dataViewField, _scriptGuid) Then
                            DialogService.ShowDialog(String.Format("{0} is not a dataview ID or GUID.", dataViewField), "Error")
                            Return
                        Else
                            Using LTSQL = connectionFactory.CreateConnection(objConfig)
                                Dim sql As New ParameterizedQuery() With
                                    {.Query = "SELECT DataViewID FROM dataviews WHERE GUID = @guid",
                                    .Parameters = New List(Of IQueryParameter)({New QueryParameter("@guid", _scriptGuid.ToString())})}
                                If Not Integer.TryParse(LTSQL.ExecuteScalarQuery(sql), dataViewId) OrElse dataViewId <= 0 Then
                                    DialogService.ShowDialog(String.Format("Could not find a dataview with GUID {0}.", dataViewField), "Error")
                                    Return
                                End If
                            End Using
                        End If
                    End If
                    If dataViewId <= 0 Then
                        DialogService.ShowDialog(String.Format("ID {0} is non-positive.", dataViewId), "Error")
                    Else
                        ' The substituted arguments are passed as the view's argument string;
                        ' every other argument is fixed.
                        objFrmMain.OpenWindow_DataView(dataViewId, 0, 0, String.Empty, ReplaceVariables(newArgs, vars), False, False, Guid.Empty)
                    End If
                Else
                    ' Any other file name is run as a program. Environment variables such as
                    ' %TEMP% are expanded only after the custom variables have been substituted,
                    ' in both the name and the arguments.
                    RunProcess(Environment.ExpandEnvironmentVariables(newName), Environment.ExpandEnvironmentVariables(ReplaceVariables(newArgs, vars)))
                End If

            Next
        End Sub
    End Class

    ''' <summary>
    ''' Plain data for one menu entry, handed to CustomMenuCommand as its parameter. The prefix of
    ''' Filename picks the action, Args is the template for substitution and ASK prompts, and
    ''' Targets lists what the entry runs against.
    ''' </summary>
    Public Class CustomMenuViewModel
        Public MenuID As Integer
        Public Location As EvvaLinCommon.ManagedEnums.CustomMenuLocation
        Public Name, Filename, Args As String
        Public Guid As Guid
        ''' <summary>
        ''' Null stops the run before any action is taken, while an empty sequence simply runs
        ''' nothing.
        ''' </summary>
        Public Targets As IEnumerable(Of ITargetedObject)
    End Class
End Namespace
