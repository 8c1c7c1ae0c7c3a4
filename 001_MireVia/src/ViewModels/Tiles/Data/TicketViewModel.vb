' Exposes one support ticket's fields to bindable views. Only TicketStatusId and TicketLevel go
' through SetProperty, so they are the only stored values whose changes raise PropertyChanged. The
' other properties are plain auto-properties and stay silent. TicketAge is computed from
' TicketStartDate and the current clock on every read. TicketDueDate stores its raw value but
' reports it only while it falls after TicketStartDate.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports EvvaLinCommon

Namespace ViewModels.Tiles.Data
    Public NotInheritable Class TicketViewModel
        Implements INotifyPropertyChanged

        Public Property TicketId As Int32

        Public Property TicketSubject As String

        Public ReadOnly Property TicketAge As String
            Get
                ' Rounds elapsed days down. A start 2.7 days ago gives "2 days", and a start 0.3
                ' days in the future floors to "-1 days". No change notice is raised as time
                ' passes, so a view shows a new age only when it reads the property again.
                Return String.Format("{0} days", Math.Floor(Now.Subtract(TicketStartDate).TotalDays))
            End Get
        End Property

        Private _ticketStatusId As ManagedEnums.TicketStatuses

        Public Property TicketStatusId As ManagedEnums.TicketStatuses
            Get
                Return _ticketStatusId
            End Get
            Set(value As ManagedEnums.TicketStatuses)
                SetProperty(_ticketStatusId, value, "TicketStatusId")
                ' SetProperty notifies "TicketStatusId" only when the value changes, but this line
                ' runs on every assignment. So a "TicketStatus" notice fires even when the same
                ' status is set again.
                NotifyPropertyChanged("TicketStatus")
            End Set
        End Property

        Public Property TicketPriorityId As Int32

        Public Property TicketPriority As String

        Public Property TicketEmail As String

        Public Property TicketCCEmail As String

        Private _ticketLevel As Int32

        Public Property TicketLevel As Int32
            Get
                Return _ticketLevel
            End Get
            Set(value As Int32)
                SetProperty(_ticketLevel, value, "TicketLevel")
            End Set
        End Property

        Public Property TicketStartDate As DateTime

        Public Property TicketContactDate As DateTime

        Public Property TicketUpdateDate As DateTime

        Private _ticketDueDate As Nullable(Of DateTime)

        Public Property TicketDueDate As Nullable(Of DateTime)
            Get
                ' A due date equal to or before the start date reads back as Nothing. The setter
                ' keeps the raw value, so it reappears if TicketStartDate later moves earlier than
                ' it.
                If _ticketDueDate.HasValue AndAlso _ticketDueDate > TicketStartDate Then
                    Return _ticketDueDate
                End If
                Return Nothing
            End Get
            Set(value As Nullable(Of DateTime))
                _ticketDueDate = value
            End Set
        End Property

        Public Property TicketOwnerId As Int32

        Public Property TicketOwner As String

        Public Property TicketClientId As Int32

        Public Property TicketClientName As String

        Public Property TicketData As ICollection(Of EvvaLin.Data.Models.TicketData)

        Public Property TicketTimers As ICollection(Of EvvaLin.Data.Models.Timer)

        Public Property TicketExternalId As Int32

        ''' <summary>
        ''' Compares with the type's default equality comparer. Equal values return False and leave
        ''' the field and listeners untouched. Otherwise the field is written through ByRef, the
        ''' event is raised under the given name, and True is returned. For example, setting
        ''' TicketLevel from 2 to 2 returns False, while 2 to 3 returns True and notifies
        ''' "TicketLevel".
        ''' </summary>
        Public Function SetProperty(Of T)(ByRef field As T, value As T, name As String) As Boolean
            If EqualityComparer(Of T).[Default].Equals(field, value) Then
                Return False
            End If
            field = value
            NotifyPropertyChanged(name)
            Return True
        End Function

        Private Sub NotifyPropertyChanged(propertyName As String)
            ' The sender is always this instance. With no handlers attached, RaiseEvent does
            ' nothing.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    End Class
End Namespace
