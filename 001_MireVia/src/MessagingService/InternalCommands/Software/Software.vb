Imports EvvaLinCommon.ManagedEnums

Namespace MessagingService.InternalCommands.Software

    ''' <summary>
    ''' Base for software commands, passing no tags. SoftwareName is optional, and the two-argument
    ''' constructors in the subclasses leave it Nothing.
    ''' </summary>
    Public MustInherit Class SoftwareInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New(SoftwareId As Long, ComputerId As Integer)
            ' Every subclass routes both ids through here, so InternalCommandMessage always
            ' receives Nothing from this family of messages.
            MyBase.New(Nothing)
            Me.SoftwareId = SoftwareId
            Me.ComputerId = ComputerId
        End Sub

        ''' <summary>
        ''' SoftwareId is a Long while ComputerId is an Integer, so a computer id must fit the
        ''' narrower Integer range.
        ''' </summary>
        Public Property SoftwareId As Long
        Public Property ComputerId As Integer
        ''' <summary>
        ''' The public setter is how a name can be attached after construction, and it is the only
        ''' way UninstallMessage and UninstallAsUserMessage get one.
        ''' </summary>
        Public Property SoftwareName As String

    End Class

    Public Class BlackListMessage
        Inherits SoftwareInternalCommandMessageBase

        ''' <summary>
        ''' Without a name argument, SoftwareName stays Nothing.
        ''' </summary>
        Public Sub New(SoftwareId As Long, ComputerId As Integer)
            MyBase.New(SoftwareId, ComputerId)
        End Sub

        ''' <summary>
        ''' The name sits between the two ids here, while in the two-argument overload ComputerId
        ''' follows SoftwareId directly.
        ''' </summary>
        Public Sub New(SoftwareId As Long, SoftwareName As String, ComputerId As Integer)
            MyBase.New(SoftwareId, ComputerId)
            ' The name is assigned after the base call has left it Nothing, so the supplied value
            ' replaces that default; passing Nothing gives the same result as the two-argument
            ' overload.
            Me.SoftwareName = SoftwareName
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                ' Each software message returns its own literal, 20 through 24 in declaration
                ' order, and this value alone separates subclasses whose data is identical.
                Return 20
            End Get
        End Property
    End Class

    Public Class WhiteListMessage
        Inherits SoftwareInternalCommandMessageBase

        Public Sub New(SoftwareId As Long, ComputerId As Integer)
            MyBase.New(SoftwareId, ComputerId)

        End Sub

        ''' <summary>
        ''' The argument order matches BlackListMessage, so a call that adds a name moves ComputerId
        ''' to the third position.
        ''' </summary>
        Public Sub New(SoftwareId As Long, SoftwareName As String, ComputerId As Integer)
            MyBase.New(SoftwareId, ComputerId)

            Me.SoftwareName = SoftwareName
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 21
            End Get
        End Property
    End Class

    Public Class UnlistMessage
        Inherits SoftwareInternalCommandMessageBase

        Public Sub New(SoftwareId As Long, ComputerId As Integer)
            MyBase.New(SoftwareId, ComputerId)

        End Sub

        Public Sub New(SoftwareId As Long, SoftwareName As String, ComputerId As Integer)
            MyBase.New(SoftwareId, ComputerId)

            ' As in the other named overloads, the name is set only after the base constructor has
            ' stored both ids.
            Me.SoftwareName = SoftwareName
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 22
            End Get
        End Property
    End Class

    Public Class UninstallMessage
        Inherits SoftwareInternalCommandMessageBase

        ''' <summary>
        ''' No overload takes a name, so SoftwareName is Nothing unless assigned after construction.
        ''' </summary>
        Public Sub New(SoftwareId As Long, ComputerId As Integer)
            MyBase.New(SoftwareId, ComputerId)

        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 23
            End Get
        End Property
    End Class

    Public Class UninstallAsUserMessage
        Inherits SoftwareInternalCommandMessageBase

        Public Sub New(SoftwareId As Long, ComputerId As Integer)
            ' This has the same constructor and fields as UninstallMessage; only the returned id,
            ' 24 instead of 23, tells the two apart.
            MyBase.New(SoftwareId, ComputerId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 24
            End Get
        End Property
    End Class

End Namespace
