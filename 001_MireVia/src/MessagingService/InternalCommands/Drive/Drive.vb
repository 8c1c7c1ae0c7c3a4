Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Drive
    ''' <summary>
    ''' Shared base for the commands on one drive of a computer: the computer, the drive row and
    ''' its letter.
    ''' </summary>
    Public MustInherit Class DriveInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New(ComputerId As Integer, DriveId As Integer, Letter As String)
            MyBase.New({"Managed Computer"})
            Me.ComputerId = ComputerId
            Me.DriveId = DriveId
            Me.Letter = Letter
        End Sub

        Public Property ComputerId As Integer
        Public Property DriveId As Integer
        Public Property Letter As String
    End Class

    ''' <summary>Deletes the drive row.</summary>
    Public Class DeleteMessage
        Inherits DriveInternalCommandMessageBase

        Public Sub New(ComputerId As Integer, DriveId As Integer, Letter As String)
            MyBase.New(ComputerId, DriveId, Letter)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.DriveDelete
            End Get
        End Property
    End Class

    ''' <summary>Unmaps the network drive.</summary>
    Public Class UnmapMessage
        Inherits DriveInternalCommandMessageBase

        Public Sub New(ComputerId As Integer, DriveId As Integer, Letter As String)
            MyBase.New(ComputerId, DriveId, Letter)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.DriveUnmap
            End Get
        End Property
    End Class

    ''' <summary>Sets the kind of the drive (SSD, unknown ...).</summary>
    Public Class ModifyTypeMessage
        Inherits DriveInternalCommandMessageBase

        Public Sub New(ComputerId As Integer, DriveId As Integer, Letter As String, DriveType As ManagedEnums.DriveType)
            MyBase.New(ComputerId, DriveId, Letter)
            Me.DriveType = DriveType
        End Sub

        Public Property DriveType As ManagedEnums.DriveType

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.DriveModifyType
            End Get
        End Property
    End Class

    ''' <summary>Marks the drive internal or external.</summary>
    Public Class ModifyLocalityMessage
        Inherits DriveInternalCommandMessageBase

        Public Sub New(ComputerId As Integer, DriveId As Integer, Letter As String, IsInternal As Boolean)
            MyBase.New(ComputerId, DriveId, Letter)
            Me.IsInternal = IsInternal
        End Sub

        Public Property IsInternal As Boolean

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.DriveModifyLocality
            End Get
        End Property
    End Class
End Namespace
