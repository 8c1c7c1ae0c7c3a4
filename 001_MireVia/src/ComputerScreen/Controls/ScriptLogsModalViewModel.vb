' Holds a script's name and diagnostics text, set once by the constructor, for a dialog whose
' Title is always the fixed string "Diagnostics".
Imports System.ComponentModel

Namespace ComputerScreen.Controls

    Public Class ScriptLogsModalViewModel : Inherits IxbeDor.ViewModelBase

        Public Property ScriptName As String
        Public Property Diagnostics As String
        Public ReadOnly Property Title As String
            Get
                Return "Diagnostics"
            End Get
        End Property

        Public Sub New(scriptName As String, diagnostics As String)
            Me.ScriptName = scriptName
            Me.Diagnostics = diagnostics
        End Sub
    End Class
End Namespace
