' Models a notification as a MessageBase that carries descriptive text, an optional classification
' and any attached actions, with every property a plain read-write field that accepts any value.
' The two constructors fill different parts: one records when the notification was sent and leaves
' the actions and enum values at their defaults, while the other fills the actions and enum values
' but leaves the sent date to the base class.
Imports EvvaLinCommon
Imports MireVia.MessagingService.Bases
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.Notifications
    Public Class NotificationMessage
        Inherits MessageBase
        Implements INotificationMessage

        Public Property Message As String Implements INotificationMessage.Message
            Get
                Return _Message
            End Get
            Set(value As String)
                _Message = value
            End Set
        End Property
        Dim _Message As String

        Public Property Result As String Implements INotificationMessage.Result
            Get
                Return _Result
            End Get
            Set(value As String)
                _Result = value
            End Set
        End Property
        Dim _Result As String

        Public Property Subject() As String Implements INotificationMessage.Subject
            Get
                Return _Subject
            End Get
            Set(ByVal value As String)
                _Subject = value
            End Set
        End Property
        Private _Subject As String

        ''' <summary>
        ''' Action and Actions are independent: setting one does not touch the other, and either may
        ''' be Nothing.
        ''' </summary>
        Public Property Action() As IMessageAction Implements INotificationMessage.Action
            Get
                Return _Action
            End Get
            Set(ByVal value As IMessageAction)
                _Action = value
            End Set
        End Property
        Private _Action As IMessageAction

        Public Property Actions() As IList(Of IMessageAction) Implements INotificationMessage.Actions
            Get
                Return _Actions
            End Get
            Set(ByVal value As IList(Of IMessageAction))
                ' Stores the list reference, so later changes the caller makes to that list show
                ' through this property.
                _Actions = value
            End Set
        End Property
        Private _Actions As IList(Of IMessageAction)

        Public Property Type() As ManagedEnums.NotificationMessageType Implements INotificationMessage.Type
            Get
                Return _Type
            End Get
            Set(ByVal value As ManagedEnums.NotificationMessageType)
                _Type = value
            End Set
        End Property
        Private _Type As ManagedEnums.NotificationMessageType

        Public Property Severity() As ManagedEnums.NotificationMessageSeverity Implements INotificationMessage.Severity
            Get
                Return _Severity
            End Get
            Set(ByVal value As ManagedEnums.NotificationMessageSeverity)
                _Severity = value
            End Set
        End Property
        Private _Severity As ManagedEnums.NotificationMessageSeverity

        Public Property Grade() As ManagedEnums.NotificationMessageGrade Implements INotificationMessage.Grade
            Get
                Return _Grade
            End Get
            Set(ByVal value As ManagedEnums.NotificationMessageGrade)
                _Grade = value
            End Set
        End Property
        Private _Grade As ManagedEnums.NotificationMessageGrade

        Public Sub New(message As String, result As String, subject As String, sentDate As Date)
            MyBase.New()
            Me.Message = message
            Me.Result = result
            Me.Subject = subject
            ' SentDate is declared by the base class; this is the only constructor here that
            ' assigns it.
            Me.SentDate = sentDate
        End Sub
        ''' <summary>
        ''' Grade defaults to Quiet, while Type and Severity default to Nothing, which for an enum
        ''' means its zero value; a notification built from only the three strings therefore has
        ''' Grade Quiet, unlike one from the first constructor, which leaves Grade at the enum
        ''' default.
        ''' </summary>
        Public Sub New(message As String, result As String, subject As String, Optional Action As IMessageAction = Nothing, Optional Actions As IList(Of IMessageAction) = Nothing,
                       Optional Type As ManagedEnums.NotificationMessageType = Nothing, Optional Severity As ManagedEnums.NotificationMessageSeverity = Nothing, Optional Grade As ManagedEnums.NotificationMessageGrade = ManagedEnums.NotificationMessageGrade.Quiet)
            MyBase.New()
            Me.Message = message
            Me.Result = result
            Me.Subject = subject
            Me.Action = Action
            Me.Actions = Actions
            Me.Type = Type
            Me.Severity = Severity
            Me.Grade = Grade
        End Sub
    End Class


End Namespace
