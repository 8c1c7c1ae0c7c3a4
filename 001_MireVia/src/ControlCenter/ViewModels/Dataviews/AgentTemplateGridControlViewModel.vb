' Shows agent templates in a grid and lets the user open, add and delete them. The constructor
' sets up a single Name column, starts the first load through the base RefreshCommand, builds the
' permission-gated header buttons and subscribes to committed-change messages. Rows come from
' GetItems, which asks the DAL for the templates. Deleting runs DeleteTemplateAction in order: a
' permission check, a selection check, a block when a template's window is open, a lookup of
' groups that use the templates, a confirmation dialog, then an audit and delete for each template
' and a refresh. AgentTemplate is the immutable row type the grid binds to.
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors.Helpers
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Enums

Namespace ControlCenter.ViewModels.Dataviews
    Public Class AgentTemplateGridControlViewModel
        Inherits BaseGridControlViewModel(Of AgentTemplate)

        Private ReadOnly _dal As IControlCenterDAL
        ''' <summary>
        ''' The connection factory is created here rather than passed in, and only
        ''' DeleteTemplateAction uses it, to look up groups that reference the selected templates.
        ''' </summary>
        Private ReadOnly _evvaLinConnectionFactory As IEvvaLinConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory
        Private ReadOnly _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = Localization.LocalizationService.Instance
        Private ReadOnly _windowOpener As IOpenWindow
        Private _keyBindings As IEnumerable(Of KeyBinding)

        Public Sub New(ByVal dal As IControlCenterDAL,
                       ByVal windowOpener As IOpenWindow)
            ' The only column is bound to AgentTemplate.Name and is the default column, and both
            ' sort directions are offered.
            MyBase.New(Constants.AgentTemplateGridControlGuid,
                       New GridColumn() _
                       {
                        New GridColumn() _
                        With _
                        {
                            .Header = "Name",
                            .PropertyName = "Name",
                            .IsDefault = True
                        }
                       },
                       ColumnMenuItem.SortAscending Or ColumnMenuItem.SortDescending,
                       True)
            _dal = dal
            _windowOpener = windowOpener
            ' The first load starts before the header buttons are built, so the grid's data does
            ' not depend on LoadButtons.
            RefreshCommand.Execute(Nothing)
            LoadButtons()
            ' The registration is keyed on Me, and Dispose removes it with Deregister(Me).
            MessagingService.MessagingService.Instance.Register(Of MessagingService.Events.DataEvents.LegacyChangesCommittedEventMessage)(Me, Nothing, AddressOf HandleLegacyChangesCommittedEventMessage)
        End Sub

        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
            Get
                Return _evvaLinConnectionFactory
            End Get
        End Property

        Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Public ReadOnly Property WindowOpener As IOpenWindow
            Get
                Return _windowOpener
            End Get
        End Property

        Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
            Get
                ' The bindings are built on the first read and cached, so each later read returns
                ' the same array. Delete is bound whatever the user's permissions, so
                ' DeleteTemplateAction checks the permission again itself.
                If _keyBindings Is Nothing Then
                    _keyBindings = {
                            New KeyBinding(DeleteTemplateCommand, Key.Delete, ModifierKeys.None) _
                        With _
                        {
                            .CommandParameter = Selection
                        }
                        }
                End If

                Return _keyBindings
            End Get
        End Property

        Public Overrides ReadOnly Property ColumnMenuItems As ColumnMenuItem
            Get
                Return ColumnMenuItem.None
            End Get
        End Property

        Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
            Get
                Return "There are currently no agent templates to display"
            End Get
        End Property

        Public Overrides ReadOnly Property ShowEmptyResultImage As Boolean
            Get
                Return False
            End Get
        End Property

        Private ReadOnly _rowDoubleClickCommand As IPermissionCommand = New RelayCommand(AddressOf RowDoubleClickAction, Nothing, Nothing, False, Nothing)

        Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
            Get
                Return _rowDoubleClickCommand
            End Get
        End Property

        ''' <summary>
        ''' The parameter is expected to be the clicked AgentTemplate. Nothing or another type makes
        ''' the cast or the Id access throw, and that is caught and logged instead of reaching the
        ''' UI.
        ''' </summary>
        Private Sub RowDoubleClickAction(ByVal prop As Object)
            Try
                WindowOpener.AgentTemplate(DirectCast(prop, AgentTemplate).Id, 0)
            Catch ex As Exception
                g_Logger.LogEvent("Error performing LaunchAgentTemplateWindow: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
        End Sub

        Private ReadOnly _addTemplateCommand As IPermissionCommand = _
                New RelayCommand(AddressOf AddTemplateAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property AddTemplateCommand As IPermissionCommand
            Get
                Return _addTemplateCommand
            End Get
        End Property


        Private Sub AddTemplateAction(ByVal param As Object)
            ' Passes Id 0, where a row double-click passes the chosen template's Id.
            WindowOpener.AgentTemplate(0, 0)
        End Sub

        Private ReadOnly _deleteTemplateCommand As IPermissionCommand = New RelayCommand(AddressOf DeleteTemplateAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property DeleteTemplateCommand As IPermissionCommand
            Get
                Return _deleteTemplateCommand
            End Get
        End Property


        ''' <summary>
        ''' Rebuilds the header buttons from scratch. Change notifications are turned off while the
        ''' collection is cleared and refilled, and turned back on at the end.
        ''' </summary>
        Public Sub LoadButtons()
            HeaderItems.SuppressCollectionChanged = True
            If HeaderItems IsNot Nothing Then HeaderItems.Clear()
            ' Each button is added only if the user holds its permission, so a user with neither
            ' permission sees an empty header.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.cdt_templates_add) Then

                HeaderItems.Add(New ComboButtonViewModel(AddTemplateCommand,
                                     LocalizationService.GetString("Global", "Add", True),
                                     Guid.Empty,
                                     FontAwesome.Add), False)
            End If
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.cdt_templates_remove) Then

                HeaderItems.Add(New ComboButtonViewModel(DeleteTemplateCommand,
                                    LocalizationService.GetString("Global", "Delete", True),
                                    Guid.Empty,
                                    FontAwesome.TrashO) With {.CommandParameter = Selection}, False)
            End If
            HeaderItems.SuppressCollectionChanged = False
        End Sub

        Public Function GetGroupsUsingTemplatesText(templates As IList(Of AgentTemplate)) As String

        End Function

        Private Sub HandleLegacyChangesCommittedEventMessage(ByVal message As MessagingService.Events.DataEvents.LegacyChangesCommittedEventMessage)
            ' Only messages about the AgentTemplates window reload the grid; committed changes of
            ' any other window type are ignored.
            If message.Type = MessagingService.Events.DataEvents.LegacyChangesCommittedEventMessage.WindowType.AgentTemplates Then MyBase.RefreshCommand.Execute(Nothing)
        End Sub


        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            ' Deregistering stops the messaging service from calling back into a disposed view
            ' model.
            If disposing Then MessagingService.MessagingService.Instance.Deregister(Me)
        End Sub

        Public Overrides Async Function GetItems() As Task(Of IEnumerable(Of AgentTemplate))
            Return Await _dal.GetAgentTemplatesAsync()
        End Function

        ''' <summary>
        ''' Runs as Async Sub, so nothing awaits it; every failure is caught below and logged as a
        ''' warning instead of being thrown to the caller.
        ''' </summary>
        Private Async Sub DeleteTemplateAction(ByVal param As Object)
            Try
                ' This check guards the Delete key binding, which is created whether or not the
                ' remove permission is held.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.cdt_templates_remove) Then Return
                Dim templates As IList(Of AgentTemplate)
                ' Nothing, a parameter that is not a list of templates, and an empty list all get
                ' the same "select an item" dialog.
                If param Is Nothing OrElse Not TypeOf param Is IList(Of AgentTemplate) OrElse CType(param, IList(Of AgentTemplate)).Count = 0 Then
                    WindowOpener.ShowOneItemMustBeSelectedDialog()
                    Return
                Else
                    templates = TryCast(param, IList(Of AgentTemplate))

                    Dim openWindows As String = String.Empty
                    For Each Template In templates
                        ' An open editor is found by its key in g_OpenWindows. For example, if
                        ' templates 3 "A" and 7 "B" are both open, openWindows ends up as "(3) A,
                        ' (7) B" and the delete is blocked.
                        If g_OpenWindows.List.ContainsKey("Templates\Template - " & Template.Id.ToString()) Then
                            If String.IsNullOrWhiteSpace(openWindows) Then
                                openWindows += String.Format("({0}) {1}", Template.Id, Template.Name)
                            Else

                                openWindows += String.Format(", ({0}) {1}", Template.Id, Template.Name)
                            End If
                        End If

                    Next

                    If Not String.IsNullOrWhiteSpace(openWindows) Then
                        WindowOpener.OperationBlockedByOpenObject("Agent Template", openWindows)
                        Return
                    Else
                        Dim usingGroups As String = String.Empty
                        Using con = EvvaLinConnectionFactory.CreateConnection(objConfig)
                            ' Returns one comma-separated string of "Name (Id)" entries for the
                            ' selected templates that some MasterGroups row references. For Ids 3
                            ' and 7 the filter reads IN (3,7). A result that is null or empty
                            ' counts as no groups in use.
                            usingGroups = con.ExecuteScalarQuery($"SELECT GROUP_CONCAT(
                                                                            DISTINCT CONCAT(
                                                                                `Templates`.`Name`,
                                                                                ' (',
                                                                                `Template`,
                                                                                ')') SEPARATOR ', ') 
                                                            AS `GroupUsedTemplates`
                                                                FROM `MasterGroups` 
                                                                    JOIN `Templates` ON `Mastergroups`.`Template` = `Templates`.`TemplateId` 
                                                                WHERE `Template` IN ({String.Join(",", templates.Select(Function(f) f.Id))})
                                                                ORDER BY `Template`")
                        End Using
                        ' With one template the warning is a fixed sentence. With several, the
                        ' warning includes the list of templates in use. A result other than OK
                        ' cancels the delete in both cases.
                        If templates.Count = 1 Then
                            If Not String.IsNullOrEmpty(usingGroups) Then
                                usingGroups = "This Template has Groups associated with it. " & "They will not have a template if deleted."
                            End If
                            Dim result = WindowOpener.DeletionDialogSingleSelect("Agent " & "Template", templates(0).Name, usingGroups, Nothing)
                            If result <> DialogResult.OK Then Return

                        Else
                            If Not String.IsNullOrEmpty(usingGroups) Then
                                usingGroups = $"The following Template(s) have Group(s) associated with it: {usingGroups}. " & "The groups will not have a template if deleted."
                            End If
                            Dim result = WindowOpener.DeletionDialogMultipleSelected("Agent " & "Templates", templates.Count, usingGroups, Nothing)
                            If result <> DialogResult.OK Then Return
                        End If
                    End If

                End If

                ' Each template is audited with its backup SQL before it is deleted, and the
                ' deletes are awaited one after another. If one throws, the templates already
                ' deleted stay deleted and the refresh is skipped.
                For Each Template As AgentTemplate In templates
                    _dal.AuditAction($"Delete Agent Template Id:{Template.Id} Name:{Template.Name}", AuditActions.Delete, Template.Id, _dal.GenerateBackupSql("templates", Template.Id, "TemplateID"))
                    Await _dal.DeleteAgentTemplate(Template.Id)
                Next
                RefreshCommand.Execute(Nothing)
            Catch ex As Exception
                g_Logger.LogEvent($"Failure processing selected Custom Command(s) deletion in new Control Center. Message: {ex.Message}", EventLogEntryType.Warning, 1, False)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Immutable grid row; a Nothing name is stored as an empty string, so Name is never Nothing.
    ''' </summary>
    Public Class AgentTemplate

        Public Sub New(ByVal id As Integer, ByVal name As String)
            Me.Id = id
            If name IsNot Nothing Then
                Me.Name = name
            Else
                Me.Name = ""
            End If
        End Sub

        Public ReadOnly Property Id As Integer
        Public ReadOnly Property Name As String
    End Class
End Namespace
