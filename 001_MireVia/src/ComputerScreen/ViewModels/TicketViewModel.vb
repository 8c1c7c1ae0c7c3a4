' Holds one ticket's fields for display, and most of them are plain auto-properties filled by the
' caller. Status, status text and level notify bindings through the base SetProperty. Setting the
' status also refreshes its text, and the age string is rebuilt from the start date on every read.
Imports EvvaLin.Data.Access.Models
Imports IxbeDor
Imports EvvaLinCommon.ManagedEnums

Namespace ComputerScreen.ViewModels
    Public Class TicketViewModel
        Inherits ViewModelBase


        Public Property TicketId As Integer
        Public Property TicketSubject As String
        Public ReadOnly Property TicketAge As String
            Get
                ' Floors the days elapsed since TicketStartDate and appends the localized day
                ' word. A start 2.7 days ago gives 2, and a start later than now gives a negative
                ' count such as -1. No notification fires as time passes.
                Return String.Format("{0} {1}", Math.Floor(Date.Now.Subtract(TicketStartDate).TotalDays), Localization.LocalizationService.Instance.GetString("Global", "DayOption", True))
            End Get
        End Property
        Private _ticketStatusId As TicketStatuses
        Public Property TicketStatusId As TicketStatuses
            Get
                Return _ticketStatusId
            End Get
            Set
                SetProperty(_ticketStatusId, Value)
                ' Also raises a notification under the name TicketStatus, then derives
                ' TicketStatusText from the enum value's display text attribute. Both lines run on
                ' every set, whether or not SetProperty saw a change.
                NotifyPropertyChanged("TicketStatus")
                TicketStatusText = EvvaLinCommon.AttributeHelpers.GetDisplayTextAttribute(Value)
            End Set
        End Property
        Private _ticketStatusText As String
        Public Property TicketStatusText As String
            Get
                Return _ticketStatusText
            End Get
            Set
                SetProperty(_ticketStatusText, Value)
            End Set
        End Property
        Public Property TicketPriority As EvvaLin.Data.Models.TicketPriority
        Public Property TicketEmail As String
        Public Property TicketCCEmail As String
        Private _ticketLevel As Integer
        Public Property TicketLevel As Integer
            Get
                Return _ticketLevel
            End Get
            Set
                SetProperty(_ticketLevel, Value)
            End Set
        End Property

        Public Property TicketStartDate As Date
        Public Property TicketContactDate As Date
        Public Property TicketUpdateDate As Date
        Private _ticketDueDate As Date
        Public Property TicketDueDate As Date
            Get
                Return _ticketDueDate
            End Get
            Set
                ' Sets the field with no notification, so bindings only see a new due date when
                ' they read the property again.
                _ticketDueDate = Value
            End Set
        End Property
        Public Property TicketOwnerId As Integer
        Public Property TicketOwner As String

        Public Property TicketClientId As Integer
        Public Property TicketClientName As String

        Public Property TicketData As ObjectModel.ObservableCollection(Of EvvaLin.Data.Models.TicketData)
        Public Property TicketTimers As ObjectModel.ObservableCollection(Of EvvaLin.Data.Models.Timer)
        Public Property TicketExternalId As Integer


    End Class
End Namespace
