' Defines messages that carry process definition data, built on a base that stores ProcessName and
' passes Nothing as the tags argument of InternalCommandMessage. The create and update messages
' take the same descriptive fields: Name, EXEName, Classification and Description. The update
' message also carries ProcessDefinitionId. Each concrete class reports its own fixed
' InternalCommandId.
Imports EvvaLinCommon.ManagedEnums

Namespace MessagingService.InternalCommands.Process

    Public MustInherit Class ProcessInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New(ProcessName As String)
            MyBase.New(Nothing)

            Me.ProcessName = ProcessName
        End Sub

        Public Property ProcessName As String
    End Class

    Public Class UpdateDefinitionMessage
        Inherits ProcessInternalCommandMessageBase

        ''' <summary>
        ''' ProcessName goes to the base, while Name is a separate field on this class, so the two
        ''' are not interchangeable. The String arguments ProcessName, Name, EXEName and Description
        ''' must be passed in this order, because swapping any two of them still compiles.
        ''' </summary>
        Public Sub New(ProcessDefinitionId As Integer, ProcessName As String, Name As String, EXEName As String, Classification As ProcessClassification, Description As String)
            MyBase.New(ProcessName)

            Me.ProcessDefinitionId = ProcessDefinitionId
            Me.Name = Name
            Me.EXEName = EXEName
            Me.Classification = Classification
            Me.Description = Description
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 16
            End Get
        End Property
        Public Property ProcessDefinitionId As Integer
        Public Property Name As String
        Public Property EXEName As String
        Public Property Classification As ProcessClassification
        Public Property Description As String
    End Class

    Public Class CreateDefinitionMessage
        Inherits ProcessInternalCommandMessageBase

        ''' <summary>
        ''' Takes the same fields as UpdateDefinitionMessage apart from ProcessDefinitionId, so the
        ''' ordering caution about the String arguments applies here as well.
        ''' </summary>
        Public Sub New(ProcessName As String, Name As String, EXEName As String, Classification As ProcessClassification, Description As String)
            MyBase.New(ProcessName)

            Me.Name = Name
            Me.EXEName = EXEName
            Me.Classification = Classification
            Me.Description = Description
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 15
            End Get
        End Property
        Public Property Name As String
        Public Property EXEName As String
        Public Property Classification As ProcessClassification
        Public Property Description As String
    End Class

End Namespace
