' Opens the monitor list window scoped to a computer, a location, a client or everything.
' OpenMonitors first takes whatever ids the parameter supplies. It fills a missing location from
' the computer and a missing client from the location, then builds a window key from the narrowest
' id found. An open window with that key is brought forward; otherwise a new frmAgentsList is
' created with all three ids. Execute runs the command audit after every call.
Imports EvvaLin
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports MireVia.Commands.Computer
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports System.Windows.Forms

Namespace Commands.Monitors
Public Class OpenMonitorsCommand
    Inherits CommandBase

#Region "Fields"

    Private ReadOnly _dal As IControlCenterDAL

    ''' <summary>
    ''' Passed to CommandHelpers.IsParameterAnAcceptableModel to name the model types CanExecute
    ''' accepts besides targeted objects. That helper reads the Boolean values.
    ''' </summary>
    Private ReadOnly _acceptableModels As Dictionary(Of CommandHelpers.ModelType, Boolean) =
            New Dictionary(Of CommandHelpers.ModelType, Boolean) From {{CommandHelpers.ModelType.Computer, False},
                                                                       {CommandHelpers.ModelType.Client, False},
                                                                       {CommandHelpers.ModelType.Location, False}}

#End Region

#Region "Constructors"

    Public Sub New(dal As IControlCenterDAL)
        _dal = dal
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Open Monitors"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return Constants.OpenMonitorsCommandGuid
        End Get
    End Property

#End Region

#Region "Methods"

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        ' Targeted objects are accepted only for clients, sites and computers, the three target
        ' types OpenMonitors resolves.
        If TypeOf parameter Is TargetedObject Then
            Select Case DirectCast(parameter, TargetedObject).TargetType
                Case ManagedType.Client,
                     ManagedType.Site,
                     ManagedType.Computer
                    Return True
                Case Else
                    Return False
            End Select
        End If

        Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
    End Function

    Public Overrides Sub Execute(parameter As Object)
        OpenMonitors(parameter)
        ' This runs even when an existing window was only brought forward. OpenMonitors adds its
        ' own audit entry only when it creates a new window.
        HelperMethods.PerformCommandAuditAfterAction(parameter, CommandName, _dal)
    End Sub

    Private Sub OpenMonitors(param As Object)
        Dim frmMonitor As frmAgentsList = Nothing
        Dim intComputerId As Int32 = 0
        Dim intClientId As Integer = 0
        Dim intLocationId As Int32 = 0
        Dim strWindowKey As String = Nothing
        Dim strDescription As String = Nothing

        If TypeOf param Is TargetedObject Then
            Dim target = DirectCast(param, TargetedObject)

            Select Case target.TargetType
                Case ManagedType.Computer
                    intComputerId = DirectCast(target.TargetId, Int32)
                    strDescription = getComputerName(intComputerId)
                Case ManagedType.Client
                    intClientId = DirectCast(target.TargetId, Int32)
                    strDescription = getClientName(intClientId, "Not Selected")
                Case ManagedType.Site
                    intLocationId = DirectCast(target.TargetId, Int32)
                    strDescription = getLocationName(intLocationId, "Not Selected")
            End Select
        Else
            If TypeOf param Is EvvaLin.Models.Computer OrElse TypeOf param Is IEnumerable(Of EvvaLin.Models.Computer) Then
                ' For a collection, only the first computer is used.
                Dim computer = If(TypeOf param Is EvvaLin.Models.Computer, DirectCast(param, EvvaLin.Models.Computer), DirectCast(param, IEnumerable(Of EvvaLin.Models.Computer)).First())
                strDescription = computer.ComputerName
                ' An Id that does not parse leaves intComputerId at 0, so the computer's location
                ' or client decides the scope.
                Int32.TryParse(computer.Id, intComputerId)

                If computer.Location IsNot Nothing AndAlso computer.Location.Id > 0 Then
                    intLocationId = computer.Location.Id
                End If

                If computer.Client IsNot Nothing AndAlso Not String.IsNullOrEmpty(computer.Client.Id) Then
                    Int32.TryParse(computer.Client.Id, intClientId)
                End If
            ElseIf TypeOf param Is EvvaLin.Models.Client Then
                Dim client As EvvaLin.Models.Client = DirectCast(param, EvvaLin.Models.Client)
                strDescription = client.Name
                Int32.TryParse(client.Id, intClientId)
            ElseIf TypeOf param Is EvvaLin.Models.Location Then
                Dim location As EvvaLin.Models.Location = DirectCast(param, EvvaLin.Models.Location)
                strDescription = location.Name
                intLocationId = location.Id

                If location.Client IsNot Nothing AndAlso Not String.IsNullOrEmpty(location.Client.Id) Then
                    Int32.TryParse(location.Client.Id, intClientId)
                End If
            End If
        End If
        ' Missing ids are filled from the narrower one. A computer with no known location gets one
        ' from getLocationID. A location with no client gets one from objCache.LocationClientID,
        ' but only if that map holds the location.
        If intComputerId > 0 AndAlso intLocationId < 1 Then intLocationId = getLocationID(intComputerId)
        If intLocationId > 0 AndAlso intClientId < 1 AndAlso objCache.LocationClientID.ContainsKey(intLocationId) Then intClientId = objCache.LocationClientID(intLocationId)

        ' The narrowest id wins. Computer 12 named PC-A gives "PC-A (12) Monitors", location 5
        ' named Main gives "Main (5) Monitors", and with no positive id the key is "All Monitors".
        If intComputerId > 0 Then
            strWindowKey = $"{strDescription} ({intComputerId}) Monitors"
        ElseIf intLocationId > 0 Then
            strWindowKey = $"{strDescription} ({intLocationId}) Monitors"
        ElseIf intClientId > 0 Then
            strWindowKey = $"{strDescription} ({intClientId}) Monitors"
        Else
            strWindowKey = "All Monitors"
        End If

        If g_OpenWindows.List.ContainsKey(strWindowKey) Then
            frmMonitor = DirectCast(g_OpenWindows.List(strWindowKey), frmAgentsList)
            BringFormToFront(frmMonitor)
        Else
            ' The form receives all three ids, so a computer window also carries the location and
            ' client found above.
            frmMonitor = New frmAgentsList(intClientId, intLocationId, intComputerId)
            g_OpenWindows.List.Add(strWindowKey, frmMonitor)
            SetupWindow(frmMonitor, strWindowKey, Convert.ToBoolean(objConfig.Windows("Monitors")), True, False)
            g_Audit.AuditAction($"{strWindowKey} command accomplished", AuditActions.OpenWindow, 0, Nothing)
        End If
    End Sub

#End Region
End Class
End Namespace
