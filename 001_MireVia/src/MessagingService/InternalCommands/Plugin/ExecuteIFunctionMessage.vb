' Requests execution of a function identified by FunctionGUID, with four string parameters and two
' variable tables. It carries no probe or computer id, because its plugin base passes Nothing to
' InternalCommandMessage.
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.Plugin
    
    Public Class ExecuteIFunctionMessage
        Inherits PluginInternalCommandMessageBase

        Public Property FunctionGUID As String
        Public Property Parameter1 As String
        Public Property Parameter2 As String
        Public Property Parameter3 As String
        Public Property Parameter4 As String
        ''' <summary>
        ''' Both Hashtables are reference types and are stored without copying, so later changes the
        ''' caller makes to them are visible through this message.
        ''' </summary>
        Public Property UserVariables As System.Collections.Hashtable
        Public Property InternalVariables As System.Collections.Hashtable

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ExecuteIFunction
            End Get
        End Property

        ''' <summary>
        ''' There is no explicit base call, so the parameterless PluginInternalCommandMessageBase
        ''' constructor runs before these assignments.
        ''' </summary>
        Public Sub New(FunctionGUID As String, Parameter1 As String, Parameter2 As String, Parameter3 As String, Parameter4 As String, UserVariables As System.Collections.Hashtable, InternalVariables As System.Collections.Hashtable)
            Me.FunctionGUID = FunctionGUID
            Me.Parameter1 = Parameter1
            Me.Parameter2 = Parameter2
            Me.Parameter3 = Parameter3
            Me.Parameter4 = Parameter4
            Me.UserVariables = UserVariables
            Me.InternalVariables = InternalVariables
        End Sub

    End Class

End Namespace
