' Carries one script completion result as a message on top of MessageBase: the script id and name,
' the computer id and name, and whether the run succeeded. The constructor fills all five values,
' and each property is a plain read/write wrapper over its own backing field.
Namespace MessagingService.ScriptResults
    Public Class ScriptResultMessage
        Inherits MireVia.MessagingService.Bases.MessageBase
        Implements IScriptResultMessage

#Region "Declarations"

        Private _ScriptId As Integer
        Private _ComputerId As Integer
        Private _ComputerName As String
        Private _ScriptName As String
        Private _Success As Boolean

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Assigns through the properties rather than the fields, so construction and later updates
        ''' share the same setters. ScriptResultManager builds one of these per finished history
        ''' row, passing the computer name it resolved from the id.
        ''' </summary>
        Public Sub New(scriptId As Integer, computerId As Integer, computerName As String, scriptName As String, success As Boolean)
            Me.ScriptId = scriptId
            Me.ComputerId = computerId
            Me.ComputerName = computerName
            Me.ScriptName = scriptName
            Me.Success = success
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' The setter is public, so a message can be changed after it is built and before it is
        ''' published.
        ''' </summary>
        Public Property ScriptId As Integer Implements IScriptResultMessage.ScriptId
            Get
                Return _ScriptId
            End Get
            Set(Value As Integer)
                _ScriptId = Value
            End Set
        End Property

        Public Property ComputerId As Integer Implements IScriptResultMessage.ComputerId
            Get
                Return _ComputerId
            End Get
            Set(Value As Integer)
                _ComputerId = Value
            End Set
        End Property

        Public Property ComputerName As String Implements IScriptResultMessage.ComputerName
            Get
                Return _ComputerName
            End Get
            Set(Value As String)
                _ComputerName = Value
            End Set
        End Property

        Public Property ScriptName As String Implements IScriptResultMessage.ScriptName
            Get
                Return _ScriptName
            End Get
            Set(Value As String)
                _ScriptName = Value
            End Set
        End Property

        ''' <summary>
        ''' True when the history row's Success column was 1.
        ''' </summary>
        Public Property Success As Boolean Implements IScriptResultMessage.Success
            Get
                Return _Success
            End Get
            Set(Value As Boolean)
                _Success = Value
            End Set
        End Property
#End Region

    End Class
End Namespace
