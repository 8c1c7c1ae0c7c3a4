Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.MessagingService.RemoteCommands

Namespace Commands.Computer
    Partial Public MustInherit Class RemoteCommandBase

        ''' <summary>
        ''' The data access the permission checks and the dispatch helpers work through.
        ''' </summary>
        Protected dal As IControlCenterDAL

        ''' <summary>
        ''' The same data access under the other names some commands use.
        ''' </summary>
        Protected ReadOnly Property ProcedureResults As IControlCenterDAL
            Get
                Return dal
            End Get
        End Property

        Protected ReadOnly Property _lcDAL As IControlCenterDAL
            Get
                Return dal
            End Get
        End Property

        ''' <summary>
        ''' Set by the commands that read through units of work (the window opener and window
        ''' service are CommandBase's).
        ''' </summary>
        Protected _unitOfWorkFactory As IUnitOfWorkFactory

        ''' <summary>
        ''' The agent command this command sends; its command level is checked in MayExecute. 0
        ''' for a command that sends no agent command of its own.
        ''' </summary>
        Public Overridable ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Sends CommandId, without parameters, to one computer: a remote command message on the
        ''' bus, which the dispatcher queues for the computer's agent. Commands with their own
        ''' action or parameters override it.
        ''' </summary>
        Protected Overridable Sub ComputerPerformCommand(ByVal targetId As Integer)
            Dim message As IRemoteCommandMessage = New RemoteCommandMessage With {
                .TargetId = targetId,
                .TargetType = MessagingService.Constants.TargetTypes.Computer,
                .RemoteCommandID = CommandId,
                .Parameters = ""
            }
            message.Tags.Add(MessagingService.Constants.TargetTypes.Computer.ToString() & ":" & targetId)
            MessagingService.MessagingService.Instance.Publish(Of IRemoteCommandMessage)(message)
        End Sub
    End Class
End Namespace
