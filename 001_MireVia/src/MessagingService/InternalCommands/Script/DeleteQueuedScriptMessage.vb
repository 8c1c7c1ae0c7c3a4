' Requests removal of a queued script run, identified by ScheduledId, together with a ScriptStates
' value from the data access view models.
Imports EvvaLin.Data.Access.ViewModels
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.Script
    
    Public Class DeleteQueuedScriptMessage
        Inherits ScriptInternalCommandMessageBase

        Public Property ScheduledId As Long
        Public Property State As ScriptStates
        
        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.DeleteQueuedScript
            End Get
        End Property

        Public Sub New(scheduledId As Long, state As ScriptStates)
            ' The base ScriptId is always 0 here; only ScheduledId and State come from the
            ' arguments.
            MyBase.New(0)
            Me.ScheduledId = scheduledId
            Me.State = state
        End Sub

    End Class

End Namespace
