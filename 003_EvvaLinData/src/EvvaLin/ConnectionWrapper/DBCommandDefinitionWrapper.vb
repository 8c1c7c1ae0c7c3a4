' Pairs the inner provider's command definition with the Entity Framework command tree it was
' built from. CreateCommand asks the inner definition for a fresh command and wraps it in a
' DBCommandWrapper that keeps this definition, so the tree stays reachable through each command's
' Definition.
Imports EvvaLin.Data
Imports System.Data.Common
Imports System.Data.Common.CommandTrees
Namespace Global.EvvaLin.ConnectionWrapper

Public Class DbCommandDefinitionWrapper
    Inherits DbCommandDefinition

    Private _commandTree As DbCommandTree
    Private _wrappedCommandDefinition As DbCommandDefinition

    Public Sub New(wrappedCommandDefinition As DbCommandDefinition, commandTree As DbCommandTree)
        Me._wrappedCommandDefinition = wrappedCommandDefinition
        Me._commandTree = commandTree
    End Sub

    Public Overrides Function CreateCommand() As DbCommand
        Return New DBCommandWrapper(Me._wrappedCommandDefinition.CreateCommand(), Me)
    End Function

    Public ReadOnly Property CommandTree As DbCommandTree
        Get
            Return Me._commandTree
        End Get
    End Property

    Public ReadOnly Property WrappedCommandDefinition As DbCommandDefinition
        Get
            Return Me._wrappedCommandDefinition
        End Get
    End Property
End Class
End Namespace
