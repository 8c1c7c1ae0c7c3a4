' Holds one service record for a computer as a bindable row. Stored columns are plain
' auto-properties that raise no change event, while Blacklisted and Enforced go through backing
' fields and raise PropertyChanged, so views bound to those two flags refresh when they change.
' KernelDriver is computed from Driver. The full constructor fills every column, setting the two
' flags through their notifying setters.
Imports System.ComponentModel

Namespace ViewModels.Tiles.Data
Public NotInheritable Class ServiceViewModel
    Implements INotifyPropertyChanged
#Region "Properties"
    ''' <summary>
    ''' Common Columns
    ''' </summary>
    Public Property Id As Long
    ''' <summary>
    ''' Changing these auto-properties raises no PropertyChanged, so bound views do not see the new
    ''' value.
    ''' </summary>
    Public Property ComputerID As Integer
    Public Property Name As String
    Public Property Description As String
    Public Property State As String
    Public Property Startup As String
    Public Property Path As String
    Public Property Type As String
    Public Property User As String
    Public Property Driver As Integer
    ''' <summary>
    ''' The services table marks kernel drivers with a non-zero Driver.
    ''' </summary>
    Public ReadOnly Property KernelDriver As Boolean
        Get
            ' Any non-zero value counts: Driver = 2 gives True, and only 0 gives False. Setting
            ' Driver raises no notification for KernelDriver.
            Return Driver <> 0
        End Get
    End Property

    Public Property LastDate As Date
    Public Property RunLevel As String
    ''' <summary>
    ''' Calculated Columns
    ''' </summary>
    Public Property Blacklisted As Boolean
        Get
            Return _blacklisted
        End Get
        Set(value As Boolean)
            _blacklisted = value
            ' Raised on every assignment, even when the new value equals the old one.
            NotifyPropertyChanged("Blacklisted")
        End Set
    End Property
    Public Property Enforced As Boolean
        Get
            Return _enforced
        End Get
        Set(value As Boolean)
            _enforced = value
            NotifyPropertyChanged("Enforced")
        End Set
    End Property
#End Region

#Region "Private"
    Private _blacklisted As Boolean
    Private _enforced As Boolean
#End Region

#Region "Events"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name passed must match the property name exactly, or bindings will not refresh.
    ''' </summary>
    Private Sub NotifyPropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Leaves strings Nothing, numbers 0 and both flags False.
    ''' </summary>
    Public Sub New()

    End Sub
    Sub New(ServiceId As Long,
            ComputerId As Integer,
            Name As String,
            Description As String,
            State As String,
            Startup As String,
            Path As String,
            Type As String,
            User As String,
            Driver As Integer,
            Last_Date As Date,
            RunLevel As String,
            Blacklisted As Boolean,
            Enforced As Boolean)
        Id = ServiceId
        Me.ComputerID = ComputerId
        Me.Name = Name
        Me.Description = Description
        Me.State = State
        Me.Startup = Startup
        Me.Path = Path
        Me.Type = Type
        Me.User = User
        Me.Driver = Driver
        LastDate = Last_Date
        Me.RunLevel = RunLevel
        ' Goes through the setter, so PropertyChanged fires here, but only if a handler is already
        ' attached.
        Me.Blacklisted = Blacklisted
        Me.Enforced = Enforced
    End Sub
#End Region
End Class
End Namespace
