' Asks for a process monitor on one computer, naming the process to watch, under the
' CreateProcessMonitor command id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Monitor
    Public Class CreateProcessMonitorMessage
        Inherits MonitorInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.CreateProcessMonitor
            End Get
        End Property

        Property ProcessName As String
        Property ComputerId As Integer
        ''' <summary>
        ''' ComputerId comes first here, while the event monitor messages take it last.
        ''' </summary>
        Public Sub New(ByVal ComputerId As Integer, ByVal ProcessName As String)
            MyBase.New(Nothing)
            Me.ProcessName = ProcessName
            Me.ComputerId = ComputerId
        End Sub
    End Class
End Namespace
