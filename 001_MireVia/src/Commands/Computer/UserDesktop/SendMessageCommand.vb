' Sends a typed text message either to one computer or to every computer in the selected groups,
' clients or locations. Each path prompts with modMainHelper.InputBox, and on a blank or
' whitespace-only message it logs and stops. Otherwise the single-computer path calls SendMessage
' with priority 0, while the collection paths pass RemoteCommandIDs.SendText with the message
' followed by "|0". The collection paths check for an empty selection before prompting, so no
' prompt appears when nothing is selected.
Imports System.Windows
Imports EvvaLin
Imports EvvaLin.Models
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes.Commands
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.Commands.MessagingServiceEnpoints
Imports MireVia.MessagingService

Namespace Commands.Computer.UserDesktop
    Public Class SendMessageCommand
        Inherits RemoteCommandBase
        Private ReadOnly _windowService As IWindowService


        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowService As IWindowService)
            MyBase.New(dal)
            _windowService = windowService
        End Sub

        ''' <summary>
        ''' SendText is also the id handed to PerformCommandOnGroups, PerformCommandOnClients and
        ''' PerformCommandOnLocations below.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.SendText
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Send Message"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerSendMessageCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerSendMessageCommandGuid
            End Get
        End Property

        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' The prompt names the target computer, looked up through getComputerName before the
            ' dialog opens.
            Dim message = modMainHelper.InputBox($"Enter a message to send to {getComputerName(targetId)}:", "Message", "", " "c, Nothing)
            ' Whitespace-only input counts as blank, so a message of only spaces is logged as
            ' blank and nothing is sent.
            If String.IsNullOrWhiteSpace(message) Then
                g_Logger.LogEvent("Message is blank", EventLogEntryType.Information, 1, False)
                Return
            End If
            ' Performs command with message and priority 0
            SendMessage(targetId, TargetTypes.Computer, 0, message)
        End Sub

        Protected Overrides Sub GroupPerformCommand(groups As IEnumerable(Of [Group]))
            ' Checking the selection first means an empty group list is logged without ever
            ' showing the input box.
            If Not groups.Any Then
                g_Logger.LogEvent("Unable to Send Message to Group, No Group Selected", EventLogEntryType.Information, 1, False)
                Return
            End If
            Dim message = modMainHelper.InputBox("Send Message to Group", "Message", "", " "c, Nothing)
            If String.IsNullOrWhiteSpace(message) Then
                g_Logger.LogEvent("Message is blank", EventLogEntryType.Information, 1, False)
                Return
            End If
            ' The argument packs message and priority into one string: "Back soon" becomes "Back
            ' soon|0", where the 0 matches the priority the single-computer path passes.
            PerformCommandOnGroups(groups, RemoteCommandIDs.SendText, ProcedureResults, $"{message}|0")
        End Sub

        Protected Overrides Sub ClientPerformCommand(clients As IEnumerable(Of EvvaLin.Models.Client))
            If Not clients.Any Then
                g_Logger.LogEvent("Unable to Send Message to Client, No Clients Selected", EventLogEntryType.Information, 1, False)
                Return
            End If
            Dim message = modMainHelper.InputBox("Send Message to Client", "Message", "", " "c, Nothing)
            If String.IsNullOrWhiteSpace(message) Then
                g_Logger.LogEvent("Message is blank", EventLogEntryType.Information, 1, False)
                Return
            End If
            ' Same "message|0" argument as the group path, applied to each selected client.
            PerformCommandOnClients(clients, RemoteCommandIDs.SendText, ProcedureResults, $"{message}|0")
        End Sub

        Protected Overrides Sub LocationPerformCommand(locations As IEnumerable(Of EvvaLin.Models.Location))
            If Not locations.Any Then
                g_Logger.LogEvent("Unable to Send Message to Location, No Locations Selected", EventLogEntryType.Information, 1, False)
                Return
            End If
            Dim message = modMainHelper.InputBox("Send Message to Location", "Message", "", " "c, Nothing)
            If String.IsNullOrWhiteSpace(message) Then
                g_Logger.LogEvent("Message is blank", EventLogEntryType.Information, 1, False)
                Return
            End If

            ' Same argument format, applied to the selected locations.
            PerformCommandOnLocations(locations, RemoteCommandIDs.SendText, ProcedureResults, $"{message}|0")
        End Sub
    End Class
End Namespace
