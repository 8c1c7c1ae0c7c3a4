' Defines view models for a computer-status screen: network devices, operating-system label/value
' pairs, passwords, patches, power profiles, printers, network probe commands and events,
' processors, processes and received syslog entries. Each class inherits IxbeDor.ViewModelBase.
' Most properties are plain auto-properties. A few setters go through SetProperty with their own
' name, and some of those also call NotifyPropertyChanged for the read-only properties derived
' from them. The classes share no state. NetworkDeviceViewModel, ProcessorViewModel and
' ProcessViewModel also expose interface members for targeting or searching.
Imports MireVia.ComputerScreen.Interfaces

Namespace ComputerScreen.ViewModels
    ''' <summary>
    ''' Exposes a network device through ITargetedObject. The device id is stored in the private
    ''' _DeviceId field and is read and written only through TargetId.
    ''' </summary>
    Public Class NetworkDeviceViewModel
        Inherits IxbeDor.ViewModelBase
        Implements MireVia.Classes.ContextMenuHelper.Interfaces.ITargetedObject

        ''' <summary>
        ''' Reads and writes _DeviceId directly, so the target id and the device id are always the
        ''' same number. The setter raises no change notification.
        ''' </summary>
        Public Property TargetId As Integer Implements MireVia.Classes.ContextMenuHelper.Interfaces.ITargetedObject.TargetId
            Get
                Return _DeviceId
            End Get
            Set(value As Integer)
                _DeviceId = value
            End Set
        End Property

        ''' <summary>
        ''' Each member has an explicit value (0, 1, 2) and a DisplayText attribute holding its
        ''' visible text, so a stored or compared integer keeps its meaning if the members are
        ''' reordered.
        ''' </summary>
        Enum DeviceStatusOptions
            <EvvaLinCommon.DisplayText("Offline")>
            Offline = 0

            <EvvaLinCommon.DisplayText("Online")>
            Online = 1

            <EvvaLinCommon.DisplayText("Initializing...")>
            Initializing = 2
        End Enum

        Private _DeviceId As Integer
        Public Property Name As String
        Public Property DeviceIpAddress As String
        Public Property DeviceMac As String
        Public Property DeviceStatus As DeviceStatusOptions
        Public Property LastContactAttempt As DateTime
        Public Property Uptime As String
        Public Property Vendor As String
        Public Property Type As EvvaLinCommon.ManagedEnums.NetworkDeviceType
        Public Property TargetType As MireVia.MessagingService.Constants.TargetTypes Implements MireVia.Classes.ContextMenuHelper.Interfaces.ITargetedObject.TargetType
            Get
                Return _TargetType
            End Get
            Set(value As MireVia.MessagingService.Constants.TargetTypes)
                _TargetType = value
            End Set
        End Property

        Private _TargetType As MireVia.MessagingService.Constants.TargetTypes

        ''' <summary>
        ''' Every new instance starts with TargetType set to NetworkDevice. That stays in place
        ''' until the public setter assigns another value.
        ''' </summary>
        Public Sub New()
            TargetType = MireVia.MessagingService.Constants.TargetTypes.NetworkDevice
        End Sub
    End Class

    Public Class OperatingSystemItemLabelValue
        Inherits IxbeDor.ViewModelBase

        Public Property Label As String
        Public Property Value As String

#Region "Overrides"
        ''' <summary>
        ''' Returns only Value, not Label. Anything that shows this object through ToString
        ''' therefore shows the value text, or Nothing when Value was passed as Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Value
        End Function
#End Region

        Public Sub New(label As String, value As String)
            Me.Label = label
            Me.Value = value
        End Sub
    End Class

    Public Class PasswordViewModel
        Inherits IxbeDor.ViewModelBase

        Private _PasswordId As Integer

        ''' <summary>
        ''' Wraps a plain backing field with no change notification, so a view bound to it won't see
        ''' later changes.
        ''' </summary>
        Public Property PasswordId As Integer
            Get
                Return _PasswordId
            End Get
            Set(value As Integer)
                _PasswordId = value
            End Set
        End Property
        Public Property Title As String

    End Class

    Public Class PatchViewModel
        Inherits IxbeDor.ViewModelBase
        Property Id As String
        Property GroupName As String
        Property OS As String
        Property Title As String
        Property KbId As String
        Property ApprovalState As PatchApprovalState

        ''' <summary>
        ''' The approval states have explicit numbers 0 through 3. Changing one would change the
        ''' meaning of any integer already stored or compared against it.
        ''' </summary>
        Enum PatchApprovalState
            Approved = 0
            Denied = 1
            Ignored = 2
            Remove = 3
        End Enum
    End Class

    Public Class PowerProfilesViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property Label As String
        Public Property Profiles As ObjectModel.ObservableCollection(Of String)

        Private _selectedProfile As String

        ''' <summary>
        ''' Unlike Label and Profiles, this setter goes through SetProperty under the name
        ''' "SelectedProfile". That makes it the only property of this class that takes part in
        ''' change notification.
        ''' </summary>
        Public Property SelectedProfile As String
            Get
                Return _selectedProfile
            End Get
            Set(value As String)
                SetProperty(_selectedProfile, value, "SelectedProfile")
            End Set
        End Property
    End Class

    Public Class PowerProfileViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property Guid As String
        Public Property Name As String

#Region "Overrides"
        ''' <summary>
        ''' Returns Name, so a list bound to these objects shows the profile name and never the
        ''' Guid.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function
#End Region

    End Class

    Public Class PrinterViewModel
        Inherits IxbeDor.ViewModelBase

        Property Name As String
        Property PortName As String
        Property Resolution As String
        Property PaperTypes As String
        Property Features As ObjectModel.ObservableCollection(Of String)

    End Class

    Public Class ProbeCommandViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property CommandId As Integer
        Public Property Command As EvvaLinCommon.ManagedEnums.NetworkProbeCommandID
        Public Property Status As EvvaLinCommon.ManagedEnums.NetworkProbeCommandStatus
        Public Property Parameters As String
        Public Property Output As String
        Public Property User As String
        Public Property DateCompleted As DateTime
        ''' <summary>
        ''' Defaults to TimeSpan.MinValue rather than TimeSpan.Zero, so a command whose duration was
        ''' never set can be told apart from one that took zero time.
        ''' </summary>
        Public Property TimeToComplete As TimeSpan = TimeSpan.MinValue
        Public Property DateExecuted As DateTime

    End Class

    Public Class ProbeEventViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property Level As String
        Public Property Message As String
        Public Property Time As Date

    End Class

    Public Class ProcessorViewModel
        Inherits IxbeDor.ViewModelBase
        Implements ISearchEngineItem

        Property Name As String
        Property CpuEnabled As Boolean
        Property ProcessorFamily As String
        Property Socket As String
        Property Manufacturer As String
        Property Speed As Integer
        Property L1Cache As Integer
        Property L2Cache As Integer
        Property L3Cache As Integer
        Property SerialNumber As String
        Property PartNumber As String
        Property Cores As Integer
        Property HardwareThreads As Integer
        Property Is64Bit As Boolean
        Property DEP As Boolean
        Property HardwareVirtualization As Boolean
        Property PowerManagement As Boolean
        Property HardwareThreading As Boolean


        ''' <summary>
        ''' Maps a null or empty Name to String.Empty, so callers of SearchString never receive
        ''' Nothing from this class.
        ''' </summary>
        Public ReadOnly Property SearchString As String Implements ISearchEngineItem.SearchString
            Get
                If String.IsNullOrEmpty(Name) Then
                    Return String.Empty
                Else
                    Return Name
                End If
            End Get
        End Property
    End Class

    Public Class ProcessViewModel
        Inherits IxbeDor.ViewModelBase
        Implements ISearchEngineItem

        Property ProcessId As Long
        Property ProcId As Integer
        Property ProcessName As String
        Property CPUPercent As Integer
        ''' <summary>
        ''' After storing the value through SetProperty, the setter also notifies MemoryUsageMB.
        ''' That property has no setter of its own, and without this call a binding to it would keep
        ''' showing the old figure.
        ''' </summary>
        Property MemoryUsage As Long
            Set(value As Long)
                SetProperty(_memoryUsage, value, "MemoryUsage")
                NotifyPropertyChanged("MemoryUsageMB")
            End Set
            Get
                Return _memoryUsage
            End Get
        End Property

        Private _memoryUsage As Long

        ''' <summary>
        ''' Uses integer division by 1024, which drops the remainder. For example, 3,000 gives 2 and
        ''' 1,023 gives 0.
        ''' </summary>
        Public ReadOnly Property MemoryUsageMB As Long
            Get
                Return MemoryUsage \ 1024L
            End Get
        End Property
        Property LockDown As Boolean
        Property CreationDateString As String
        Property CreationDate As Date
        Property Priority As Integer
        Property Path As String
        Property SameProcessCount As Long
        Property Modules As String

        Property AssociatedFiles As IList(Of String)
        Property ProcessDefinitionId As Integer

        ''' <summary>
        ''' Starts as True, so every new process row begins selected until something sets it to
        ''' False.
        ''' </summary>
        Private _isSelected As Boolean = True

        Public Property IsSelected As Boolean
            Get
                Return _isSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isSelected, value, "IsSelected")
            End Set
        End Property

        ''' <summary>
        ''' After storing the value, the setter notifies all four Is* flags. Each flag is computed
        ''' from Classification, and any of them may have flipped.
        ''' </summary>
        Public Property Classification As EvvaLinCommon.ManagedEnums.ProcessClassification
            Get
                Return _classification
            End Get
            Set(value As EvvaLinCommon.ManagedEnums.ProcessClassification)
                SetProperty(_classification, value, "Classification")
                NotifyPropertyChanged("IsMalevolent")
                NotifyPropertyChanged("IsAmbivalent")
                NotifyPropertyChanged("IsBenevolent")
                NotifyPropertyChanged("IsClear")
            End Set
        End Property

        Private _classification As EvvaLinCommon.ManagedEnums.ProcessClassification

        Public Property ChangedInformation As String
            Get
                Return _changedInformation
            End Get
            Set(value As String)
                SetProperty(_changedInformation, value, "ChangedInformation")
            End Set
        End Property

        Private _changedInformation As String

        Public Property Information As String
            Get
                Return _information
            End Get
            Set(value As String)
                SetProperty(_information, value, "Information")
            End Set
        End Property

        Private _information As String

        Property MemoryPercent As Integer
        ''' <summary>
        ''' Compares Classification with MALEVOLENT. Together with the three flags below, at most
        ''' one of the four can be True at a time. All four are False if Classification holds any
        ''' other value.
        ''' </summary>
        Public ReadOnly Property IsMalevolent As Boolean
            Get
                Return _
                    Classification = EvvaLinCommon.ManagedEnums.ProcessClassification.MALEVOLENT
            End Get
        End Property

        Public ReadOnly Property IsAmbivalent As Boolean
            Get
                Return _
                    Classification = EvvaLinCommon.ManagedEnums.ProcessClassification.AMBIVALENT
            End Get
        End Property

        Public ReadOnly Property IsBenevolent As Boolean
            Get
                Return _
                    Classification = EvvaLinCommon.ManagedEnums.ProcessClassification.BENEVOLENT
            End Get
        End Property

        Public ReadOnly Property IsClear As Boolean
            Get
                Return _
                    Classification = EvvaLinCommon.ManagedEnums.ProcessClassification.CLEAR
            End Get
        End Property

        ''' <summary>
        ''' Returns ProcessName as it is. Unlike ProcessorViewModel.SearchString, this one can
        ''' return Nothing when no name has been set.
        ''' </summary>
        Public ReadOnly Property SearchString As String Implements ISearchEngineItem.SearchString
            Get
                Return ProcessName
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds one received syslog entry in auto-properties with no change notification, so its
    ''' values are expected to be filled in before binding.
    ''' </summary>
    Public Class ReceivedSyslogViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property Source As String
        Public Property Severity As EvvaLinCommon.ManagedEnums.EventLogType
        Public Property EventId As Integer
        Public Property Time As Date
        Public Property Message As String
    End Class
End Namespace
