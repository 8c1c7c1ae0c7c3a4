' Opens the monitor wizard for no target, for a computer or for a group, after checking the
' matching permissions. Execute encodes the target as one signed number passed to frmAgentWizard:
' positive for a computer, negative for a group and 0 for none. Only one wizard window exists at a
' time under a fixed key. A request made while it is open therefore brings the existing wizard
' forward, and the new target is not applied. The wizard never opens while the Getting Started
' window is open.
Imports EvvaLin
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports MireVia.Commands.Computer
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports System.Windows.Forms

Namespace Commands.Monitors
Public Class OpenMonitorWizardCommand
    Inherits CommandBase

#Region "Fields"

    Private ReadOnly _dal As IControlCenterDAL
    Private ReadOnly _windowService As IWindowService

#End Region

#Region "Constructors"

    Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
        _dal = dal
        _windowService = windowService
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Open Monitor Wizard"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return Constants.OpenMonitorWizardCommandGuid
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Permission is checked first. The shape checks that follow require a positive id for whatever
    ''' target the parameter names. A null parameter passes both checks and opens the wizard with no
    ''' target.
    ''' </summary>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If Not CheckMonitorAddPermissions(parameter, _dal) Then
            Return False
        End If

        If parameter Is Nothing Then
            Return True
        End If

        If TypeOf parameter Is TargetedObject Then
            Dim obj = DirectCast(parameter, TargetedObject)
            Select Case obj.TargetType
                Case ManagedType.Computer
                    Return DirectCast(obj.TargetId, Int32) > 0
                Case ManagedType.NetworkDevice
                    ' Network-device targets are judged by AdditionalInfo rather than by TargetId.
                    Return DirectCast(obj.AdditionalInfo, Int32) > 0
                Case ManagedType.Group
                    Return DirectCast(obj.TargetId, Int32) > 0
                Case Else
                    Return False
            End Select
        ElseIf TypeOf parameter Is Int32 Then
            Return DirectCast(parameter, Int32) > 0
        ElseIf TypeOf parameter Is EvvaLin.Models.Computer OrElse TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Return HelperMethods.GetComputerId(parameter, CommandName, _dal) > 0
        ElseIf TypeOf parameter Is NetworkDevice Then
            Dim id As Integer = 0
            Return Int32.TryParse(DirectCast(parameter, NetworkDevice).Id, id) AndAlso id > 0
        ElseIf TypeOf parameter Is Group Then
            Dim id = 0
            Return Int32.TryParse(DirectCast(parameter, Group).Id, id) AndAlso id > 0
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Execute(parameter As Object)
        If parameter Is Nothing Then
            OpenMonitorWizard()
            Return
        End If

        If TypeOf parameter Is Int32 Then
            OpenMonitorWizard(DirectCast(parameter, Int32))
            Return
        End If

        ' A targeted computer passes its id unchanged, and a targeted group passes its negated id,
        ' so group 15 gives -15. Other targeted types match none of the later checks, so nothing
        ' opens.
        If TypeOf parameter Is TargetedObject Then
            Dim obj = DirectCast(parameter, TargetedObject)
            If obj.TargetType = ManagedType.Computer Then
                OpenMonitorWizard(DirectCast(obj.TargetId, Int32))
                Return
            End If
            If obj.TargetType = ManagedType.Group Then
                OpenMonitorWizard(0 - DirectCast(obj.TargetId, Int32))
                Return
            End If
        End If

        Dim id = 0
        If TypeOf parameter Is EvvaLin.Models.Computer OrElse TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            ' A computer model that resolves to an id below 1 opens nothing.
            id = HelperMethods.GetComputerId(parameter, CommandName, _dal)
            If id >= 1 Then
                OpenMonitorWizard(id)
            End If
        ElseIf TypeOf parameter Is Group Then
            Dim i = 0
            ' An unparsable group id leaves i at 0, so nothing opens.
            Int32.TryParse(DirectCast(parameter, Group).Id, i)
            If i <> 0 Then OpenMonitorWizard(0 - i)
        End If
    End Sub

    ''' <summary>
    ''' A null parameter counts as permitted. Computers need the per-computer AddMonitor permission.
    ''' Groups need a positive id plus both the AgentDeployment_Add and Add_Edit_Delete_Monitors
    ''' system permissions. Targeted network devices are only checked for a positive AdditionalInfo.
    ''' Any type not handled below returns False.
    ''' </summary>
    Private Function CheckMonitorAddPermissions(parameter As Object, dal As IControlCenterDAL) As Boolean
        If parameter Is Nothing Then
            Return True
        End If
        If TypeOf parameter Is TargetedObject Then
            Dim obj = DirectCast(parameter, TargetedObject)
            Select Case obj.TargetType
                Case ManagedType.Computer
                    Dim id = DirectCast(obj.TargetId, Int32)
                    Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.AddMonitor, id)
                Case ManagedType.NetworkDevice
                    Return DirectCast(obj.AdditionalInfo, Int32) > 0
                Case ManagedType.Group
                    Return DirectCast(obj.TargetId, Int32) > 0 AndAlso
                           g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AgentDeployment_Add) AndAlso
                           g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors)
                Case Else
                    Return False
            End Select
        End If

        If TypeOf parameter Is Int32 Then
            Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.AddMonitor, DirectCast(parameter, Int32))
        End If
        If TypeOf parameter Is EvvaLin.Models.Computer OrElse TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Dim id = HelperMethods.GetComputerId(parameter, CommandName, dal)
            If id < 1 Then Return False
            Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.AddMonitor, id)
        End If
        If TypeOf parameter Is Group Then
            Dim groupId = 0
            Return Int32.TryParse(DirectCast(parameter, Group).Id, groupId) AndAlso groupId > 0 AndAlso
                   g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AgentDeployment_Add) AndAlso
                   g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors)
        End If

        Return False
    End Function

    Private Sub OpenMonitorWizard(Optional computerId As Integer = 0)
        Try
            Dim strWindowKey = "MonitorWizard\Monitor Wizard"

            ' Unlike AddCustomMonitorCommand, this returns silently while Getting Started is open.
            If g_OpenWindows.List.ContainsKey("GettingStarted\Getting Started") Then
                Return
            End If

            Dim frmWizard As frmAgentWizard = Nothing

            ' The key does not include the target, so an open wizard is reused whatever computerId
            ' this call carries.
            If (g_OpenWindows.List.ContainsKey(strWindowKey)) Then
                frmWizard = DirectCast(g_OpenWindows.List(strWindowKey), frmAgentWizard)
                BringFormToFront(frmWizard)
                Return
            End If

            frmWizard = New frmAgentWizard(computerId)
            ' Registered before SetupWindow so that the check above finds it next time.
            g_OpenWindows.List.Add(strWindowKey, frmWizard)
            SetupWindow(frmWizard, strWindowKey, False, True, False)
            g_Audit.AuditAction(
                String.Format("{0}-{1}:{2}", strWindowKey, frmWizard.Text, "Open Monitor Wizard Command"),
                20,
                0,
                Nothing)
        Catch ex As Exception
            ' Failures are both shown to the user and logged.
            _windowService.ShowDialog("Could not open Monitor Wizard. Check logs for more details.", "Error", DialogButtons.Ok)
            g_Logger.LogEvent("Error opening monitor wizard through the command service.  Message: " & ex.Message, EventLogEntryType.Error)
        End Try
    End Sub

#End Region
End Class
End Namespace
