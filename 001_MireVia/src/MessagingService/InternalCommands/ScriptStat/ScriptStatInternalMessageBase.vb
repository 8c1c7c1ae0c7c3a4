' Defines a base for script statistics messages that keeps a computer id and a name. It also
' defines ResetScriptStatMessage, which adds its command id and forwards both values unchanged.
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.ScriptStat
    
    Public MustInherit Class ScriptStatInternalMessageBase
        Inherits InternalCommandMessage

        Public Property ComputerId As Integer
        Public Property Name As String

        Public Sub New(ComputerId As Integer, Name As String)
            MyBase.New(Nothing)
            
            Me.ComputerId = ComputerId
            Me.Name = Name
        End Sub

    End Class

    Public Class ResetScriptStatMessage
        Inherits ScriptStatInternalMessageBase

        ''' <summary>
        ''' This override is the only thing that sets ResetScriptStatMessage apart from its base.
        ''' </summary>
        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ResetScriptStat
            End Get
        End Property

        Public Sub New(ComputerId As Integer, Name As String)
            MyBase.New(ComputerId, Name)
        End Sub

    End Class

End Namespace
