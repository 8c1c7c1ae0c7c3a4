' Defines messages about services, all sharing a base that holds ServiceId and Name and passes
' Nothing as the tags argument. BlackListMessage fills every field. UnenforceBlacklistedMessage
' uses the parameterless base constructor and identifies the service by Name alone.
Namespace MessagingService.InternalCommands.Service

    Public MustInherit Class ServiceInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        Public Sub New(ServiceId As Long)
            MyBase.New(Nothing)
            Me.ServiceId = ServiceId
        End Sub

        Public Property ServiceId As Long
        ''' <summary>
        ''' Name lives on the base, but neither base constructor sets it, so each derived
        ''' constructor assigns it itself.
        ''' </summary>
        Public Property Name As String
    End Class

    Public Class BlackListMessage
        Inherits ServiceInternalCommandMessageBase

        Public Sub New(ServiceId As Long, Name As String, DisplayName As String, Enforced As Boolean, Description As String)
            MyBase.New(ServiceId)
            Me.Name = Name
            Me.DisplayName = DisplayName
            Me.Enforced = Enforced
            Me.Description = Description
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return 17
            End Get
        End Property
        Public Property DisplayName As String
        Public Property Enforced As Boolean
        Public Property Description As String
    End Class

    Public Class UnenforceBlacklistedMessage
        Inherits ServiceInternalCommandMessageBase

        Public Sub New(Name As String)
            ' With the parameterless base, ServiceId stays at 0, so Name is the only identifier
            ' this message carries.
            MyBase.New()
            Me.Name = Name
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return 18
            End Get
        End Property
    End Class

End Namespace
