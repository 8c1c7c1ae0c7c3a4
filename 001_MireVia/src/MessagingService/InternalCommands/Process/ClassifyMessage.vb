' Sets the classification of one process, addressed by computer id, process id and process
' definition id. The ProcessInternalCommandMessageBase base takes a string, which
' UpdateInformationMessage fills with a process name.
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.Process
    
    Public Class ClassifyMessage
        Inherits ProcessInternalCommandMessageBase

        Public Property ComputerId As Integer
        ''' <summary>
        ''' ProcessId and ProcessDefinitionId are Long here, while UpdateInformationMessage holds
        ''' ProcessDefinitionId as an Integer.
        ''' </summary>
        Public Property ProcessId As Long
        Public Property ProcessDefinitionId As Long
        Public Property Classification As EvvaLinCommon.ManagedEnums.ProcessClassification

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.Classify
            End Get
        End Property

        Public Sub New(ComputerId As Integer, ProcessId As Long, ProcessDefinitionId As Long, Classification As EvvaLinCommon.ManagedEnums.ProcessClassification)
            ' The base receives String.Empty, and the process is addressed only by the ids set
            ' below.
            MyBase.New([String].Empty)

            Me.ComputerId = ComputerId
            Me.ProcessId = ProcessId
            Me.ProcessDefinitionId = ProcessDefinitionId
            Me.Classification = Classification
        End Sub

    End Class

End Namespace
