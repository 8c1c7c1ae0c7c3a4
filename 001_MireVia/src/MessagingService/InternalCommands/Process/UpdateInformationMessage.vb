' Carries new information text for a process definition. The process name goes to the base
' constructor and is not kept in a property of this class.
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.Process
    
    Public Class UpdateInformationMessage
        Inherits ProcessInternalCommandMessageBase

        Public Property ProcessDefinitionId As Integer
        Public Property Information As String

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.UpdateInformation
            End Get
        End Property

        ''' <summary>
        ''' The argument order is definition id, then name, then text, and swapping the two strings
        ''' still compiles without error.
        ''' </summary>
        Public Sub New(ProcessDefinitionId As Integer, ProcessName As String, Information As String)
            MyBase.New(ProcessName)
            Me.ProcessDefinitionId = ProcessDefinitionId
            Me.Information = Information
        End Sub

    End Class

End Namespace
