' Holds the data classes for the patch manager's list and grid rows: group, patch, approval,
' device, device-patch, device WUL and device-group items. Values sit in simple properties, while
' public fields hold IDs and other values that binding paths do not reach, since WPF binds to
' properties and not to fields. No class raises property-change notifications, so a bound view
' keeps the values it read when it bound. The integral KB, CVSS and age numbers are computed in
' setters, while the event level and policy names are derived from other members each time they
' are read.
Namespace PatchManagerModels

    ''' <summary>
    ''' Group row: the lower-case public fields hold the group, membership, priority and policy IDs
    ''' next to the display properties, and can be reached from code but not from binding paths.
    ''' </summary>
    Public Class GroupListItem
        'hidden properties
        Public groupID As Integer
        Public membership As Integer
        Public priority As Integer
        Public installID As Integer
        Public softwareID As Integer
        Public rebootID As Integer

        Private _groupPopulation As PopulationItem
        ''' <summary>
        ''' ImageDataTemplateSelector shows a PopulationItem whose Population is 0 with the "Auto"
        ''' template and any other value with "Manual".
        ''' </summary>
        Public Property GroupPopulation() As PopulationItem
            Get
                Return _groupPopulation
            End Get
            Set(ByVal Value As PopulationItem)
                _groupPopulation = Value
            End Set
        End Property

        Private _names As GroupNamesItem
        Public Property Names() As GroupNamesItem
            Get
                Return _names
            End Get
            Set(ByVal Value As GroupNamesItem)
                _names = Value
            End Set
        End Property

        ''' <summary>
        ''' The three policies are held as text here, unlike DeviceGroupGridListItem, which holds
        ''' PolicyItem objects for its install, software and reboot policies.
        ''' </summary>
        Private _installPolicy As String
        Public Property InstallPolicy() As String
            Get
                Return _installPolicy
            End Get
            Set(ByVal Value As String)
                _installPolicy = Value
            End Set
        End Property

        Private _softwarePolicy As String
        Public Property SoftwarePolicy() As String
            Get
                Return _softwarePolicy
            End Get
            Set(ByVal Value As String)
                _softwarePolicy = Value
            End Set
        End Property

        Private _rebootPolicy As String
        Public Property RebootPolicy() As String
            Get
                Return _rebootPolicy
            End Get
            Set(ByVal Value As String)
                _rebootPolicy = Value
            End Set
        End Property

        Private _approvalPolicies As Integer
        ''' <summary>
        ''' ApprovalPolicies is an Integer here, a String on PatchListItem and a PolicyItem on
        ''' DeviceGroupGridListItem, so code that uses this name across row types must handle each
        ''' type separately.
        ''' </summary>
        Public Property ApprovalPolicies() As Integer
            Get
                Return _approvalPolicies
            End Get
            Set(ByVal Value As Integer)
                _approvalPolicies = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Patch row: HotfixID above is a public field, so code can read it but a binding cannot show
    ''' it as a column.
    ''' </summary>
    Public Class PatchListItem

        'hidden properties
        Public HotfixID As String

        Private _manufacturer As String
        Public Property Manufacturer() As String
            Get
                Return _manufacturer
            End Get
            Set(ByVal Value As String)
                _manufacturer = Value
            End Set
        End Property

        ''' <summary>
        ''' KBID stays plain text on this row; of these classes, only DevicePatchGridListItem also
        ''' keeps an integer copy.
        ''' </summary>
        Private _kbid As String
        Public Property KBID() As String
            Get
                Return _kbid
            End Get
            Set(ByVal Value As String)
                _kbid = Value
            End Set
        End Property

        Private _bulletin As String
        Public Property Bulletin() As String
            Get
                Return _bulletin
            End Get
            Set(ByVal Value As String)
                _bulletin = Value
            End Set
        End Property

        ''' <summary>
        ''' PatchTitle is a PatchTitleItem object and not text, so a plain text binding shows
        ''' whatever its ToString returns.
        ''' </summary>
        Private _patchTitle As PatchTitleItem
        Public Property PatchTitle() As PatchTitleItem
            Get
                Return _patchTitle
            End Get
            Set(ByVal Value As PatchTitleItem)
                _patchTitle = Value
            End Set
        End Property

        Private _os As String
        Public Property OS() As String
            Get
                Return _os
            End Get
            Set(ByVal Value As String)
                _os = Value
            End Set
        End Property

        Private _category As String
        Public Property Category() As String
            Get
                Return _category
            End Get
            Set(ByVal Value As String)
                _category = Value
            End Set
        End Property

        Private _severity As String
        Public Property Severity() As String
            Get
                Return _severity
            End Get
            Set(ByVal Value As String)
                _severity = Value
            End Set
        End Property

        ''' <summary>
        ''' CVSS also stays text here, so sorting on it orders by characters and not by score.
        ''' </summary>
        Private _cvss As String
        Public Property CVSS() As String
            Get
                Return _cvss
            End Get
            Set(ByVal Value As String)
                _cvss = Value
            End Set
        End Property

        Private _patchFlags As PatchFlagsItem
        Public Property PatchFlags() As PatchFlagsItem
            Get
                Return _patchFlags
            End Get
            Set(ByVal Value As PatchFlagsItem)
                _patchFlags = Value
            End Set
        End Property

        ''' <summary>
        ''' Deployment holds a view model object inside this model row; DeviceGridListItem has a
        ''' property of the same type.
        ''' </summary>
        Private _deployment As ViewModels.DeploymentGraphViewModel
        Public Property Deployment() As ViewModels.DeploymentGraphViewModel
            Get
                Return _deployment
            End Get
            Set(ByVal Value As ViewModels.DeploymentGraphViewModel)
                _deployment = Value
            End Set
        End Property

        ''' <summary>
        ''' Age is stored as text; AgeToStringConverter accepts it because IsNumeric passes numeric
        ''' strings, so "42" shows as "42 d" and "abc" as "- -".
        ''' </summary>
        Private _age As String
        Public Property Age() As String
            Get
                Return _age
            End Get
            Set(ByVal Value As String)
                _age = Value
            End Set
        End Property

        ''' <summary>
        ''' Compliance is also text; PatchNumberToColorConverter tests with IsNumeric too, so "85"
        ''' gets Success under the default thresholds, and an empty string gets Success through its
        ''' non-numeric path.
        ''' </summary>
        Private _compliance As String
        Public Property Compliance() As String
            Get
                Return _compliance
            End Get
            Set(ByVal Value As String)
                _compliance = Value
            End Set
        End Property

        Private _approvalPolicies As String
        Public Property ApprovalPolicies() As String
            Get
                Return _approvalPolicies
            End Get
            Set(ByVal Value As String)
                _approvalPolicies = Value
            End Set
        End Property

        ''' <summary>
        ''' The four counts are independent integers; nothing in this class keeps them consistent
        ''' with each other or with Compliance.
        ''' </summary>
        Private _failedCount As Integer
        Public Property FailedCount() As Integer
            Get
                Return _failedCount
            End Get
            Set(ByVal Value As Integer)
                _failedCount = Value
            End Set
        End Property

        Private _pushedCount As Integer
        Public Property PushedCount() As Integer
            Get
                Return _pushedCount
            End Get
            Set(ByVal Value As Integer)
                _pushedCount = Value
            End Set
        End Property

        Private _notAttemptedCount As Integer
        Public Property NotAttemptedCount() As Integer
            Get
                Return _notAttemptedCount
            End Get
            Set(ByVal Value As Integer)
                _notAttemptedCount = Value
            End Set
        End Property

        Private _successCount As Integer
        Public Property SuccessCount() As Integer
            Get
                Return _successCount
            End Get
            Set(ByVal Value As Integer)
                _successCount = Value
            End Set
        End Property

        ''' <summary>
        ''' IsThirdParty is an Integer and not a Boolean, matching the public IsThirdParty field on
        ''' DevicePatchGridListItem.
        ''' </summary>
        Private _isThirdParty As Integer
        Public Property IsThirdParty() As Integer
            Get
                Return _isThirdParty
            End Get
            Set(ByVal Value As Integer)
                _isThirdParty = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Approval row: approvalID is a public field that binding paths cannot reach, and every
    ''' display value, including the set time, is a string.
    ''' </summary>
    Public Class ApprovalGridListItem

        Public approvalID As Integer

        Private _approvalPolicy As String
        Public Property ApprovalPolicy() As String
            Get
                Return _approvalPolicy
            End Get
            Set(ByVal Value As String)
                _approvalPolicy = Value
            End Set
        End Property

        Private _patchSetting As String
        Public Property PatchSetting() As String
            Get
                Return _patchSetting
            End Get
            Set(ByVal Value As String)
                _patchSetting = Value
            End Set
        End Property

        ''' <summary>
        ''' To work with StageToBooleanConverter, Stage text must be a PatchingStages name in exact
        ''' case or a defined member's number; other text throws there, and "Production" gives
        ''' False.
        ''' </summary>
        Private _stage As String
        Public Property Stage() As String
            Get
                Return _stage
            End Get
            Set(ByVal Value As String)
                _stage = Value
            End Set
        End Property

        Private _setBy As String
        Public Property SetBy() As String
            Get
                Return _setBy
            End Get
            Set(ByVal Value As String)
                _setBy = Value
            End Set
        End Property

        ''' <summary>
        ''' SetTime is a String and not a DateTime, so it sorts and displays as text.
        ''' </summary>
        Private _setTime As String
        Public Property SetTime() As String
            Get
                Return _setTime
            End Get
            Set(ByVal Value As String)
                _setTime = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Device row: ComputerID and MAC are public fields, outside binding paths, next to display
    ''' strings and per-device flag objects.
    ''' </summary>
    Public Class DeviceGridListItem

        'id related properties
        Public ComputerID As Integer
        Public MAC As String

        Private _client As String
        Public Property Client() As String
            Get
                Return _client
            End Get
            Set(ByVal Value As String)
                _client = Value
            End Set
        End Property

        Private _location As String
        Public Property Location() As String
            Get
                Return _location
            End Get
            Set(ByVal Value As String)
                _location = Value
            End Set
        End Property

        Private _computer As String
        Public Property Computer() As String
            Get
                Return _computer
            End Get
            Set(ByVal Value As String)
                _computer = Value
            End Set
        End Property

        Private _os As String
        Public Property OS() As String
            Get
                Return _os
            End Get
            Set(ByVal Value As String)
                _os = Value
            End Set
        End Property

        ''' <summary>
        ''' DeviceCompliance is text; PatchNumberToColorConverter would give "75" the Warning brush
        ''' under the default 60 and 80 thresholds.
        ''' </summary>
        Private _deviceCompliance As String
        Public Property DeviceCompliance() As String
            Get
                Return _deviceCompliance
            End Get
            Set(ByVal Value As String)
                _deviceCompliance = Value
            End Set
        End Property

        Private _deployment As ViewModels.DeploymentGraphViewModel
        Public Property Deployment() As ViewModels.DeploymentGraphViewModel
            Get
                Return _deployment
            End Get
            Set(ByVal Value As ViewModels.DeploymentGraphViewModel)
                _deployment = Value
            End Set
        End Property

        ''' <summary>
        ''' Both flag objects are created with the row, so their members can be read without a null
        ''' check until a caller assigns Nothing.
        ''' </summary>
        Private _deviceFlags As New DeploymentDeviceFlagsItem
        Public Property DeviceFlags() As DeploymentDeviceFlagsItem
            Get
                Return _deviceFlags
            End Get
            Set(ByVal Value As DeploymentDeviceFlagsItem)
                _deviceFlags = Value
            End Set
        End Property

        Private _errorFlags As New DeploymentFlagsItem
        Public Property ErrorFlags() As DeploymentFlagsItem
            Get
                Return _errorFlags
            End Get
            Set(ByVal Value As DeploymentFlagsItem)
                _errorFlags = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Device-patch row: the KBID, CVSS and Age setters also parse their text into integer backing
    ''' fields, which the read-only IntegralKb, IntegralCvss and IntegralAge properties expose.
    ''' </summary>
    Public Class DevicePatchGridListItem

        'id related properties
        Public computerID As Integer
        Public hotfixID As String

        ''' <summary>
        ''' OS and IsThirdParty are public fields on this class, unlike the properties with those
        ''' names on PatchListItem, so they cannot be bound here.
        ''' </summary>
        Public OS As String
        Public IsThirdParty As Integer

        Private _manufacturer As String
        Public Property Manufacturer() As String
            Get
                Return _manufacturer
            End Get
            Set(ByVal Value As String)
                _manufacturer = Value
            End Set
        End Property

        Private _KBID As String
        Public Property KBID() As String
            Get
                Return _KBID
            End Get
            Set(ByVal Value As String)
                _KBID = Value
                ' On failure TryParse writes 0 into the integral field, so "KB4012212" or Nothing
                ' gives IntegralKb 0 and "4012212" gives 4012212; the integral value changes only
                ' through this setter.
                Integer.TryParse(Value, _integralKb)
            End Set
        End Property

        Private _bulletin As String
        Public Property Bulletin() As String
            Get
                Return _bulletin
            End Get
            Set(ByVal Value As String)
                _bulletin = Value
            End Set
        End Property

        Private _title As String
        Public Property Title() As String
            Get
                Return _title
            End Get
            Set(ByVal Value As String)
                _title = Value
            End Set
        End Property

        Private _description As String
        Public Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal Value As String)
                _description = Value
            End Set
        End Property

        Private _category As String
        Public Property Category() As String
            Get
                Return _category
            End Get
            Set(ByVal Value As String)
                _category = Value
            End Set
        End Property

        Private _severity As String
        Public Property Severity() As String
            Get
                Return _severity
            End Get
            Set(ByVal Value As String)
                _severity = Value
            End Set
        End Property

        Private _CVSS As String
        Public Property CVSS() As String
            Get
                Return _CVSS
            End Get
            Set(ByVal Value As String)
                _CVSS = Value
                ' Integer parsing rejects a decimal point, so a score such as "7.5" sets
                ' IntegralCvss to 0 while "7" sets 7; the string keeps its full text.
                Integer.TryParse(Value, _integralCvss)
            End Set
        End Property

        Private _policyApproval As String
        Public Property PolicyApproval() As String
            Get
                Return _policyApproval
            End Get
            Set(ByVal Value As String)
                _policyApproval = Value
            End Set
        End Property

        ''' <summary>
        ''' PatchState is an Integer, but ImageDataTemplateSelector chooses state templates only for
        ''' String items that match PatchStates names, so an Integer item gets no template from it.
        ''' </summary>
        Private _patchState As Integer
        Public Property PatchState() As Integer
            Get
                Return _patchState
            End Get
            Set(ByVal Value As Integer)
                _patchState = Value
            End Set
        End Property

        Private _age As String
        Public Property Age() As String
            Get
                Return _age
            End Get
            Set(ByVal Value As String)
                _age = Value
                ' Surrounding spaces and a leading sign are accepted, so " 30 " gives IntegralAge
                ' 30 and "-5" gives -5, while "30 days" gives 0.
                Integer.TryParse(Value, _integralAge)
            End Set
        End Property

        'converted age integral
        Private _integralAge As Integer
        ''' <summary>
        ''' The integral properties compare as numbers: as text "10" sorts before "9", while
        ''' IntegralAge puts 9 below 10.
        ''' </summary>
        Public ReadOnly Property IntegralAge As Integer
            Get
                Return _integralAge
            End Get
        End Property

        'converted kb integral
        Private _integralKb As Integer
        Public ReadOnly Property IntegralKb As Integer
            Get
                Return _integralKb
            End Get
        End Property

        'converted cvss integral
        Private _integralCvss As Integer
        Public ReadOnly Property IntegralCvss As Integer
            Get
                Return _integralCvss
            End Get
        End Property

    End Class

    ''' <summary>
    ''' WUL row: event type code, creation time, source, ID and message, with Level derived from
    ''' EventType on each read.
    ''' </summary>
    Public Class DeviceWULGridListItem

        Private _EventType As Integer
        Public Property EventType() As Integer
            Get
                Return _EventType
            End Get
            Set(ByVal Value As Integer)
                _EventType = Value
            End Set
        End Property

        ''' <summary>
        ''' DateCreated is a real DateTime, so it sorts by time, unlike the string SetTime on
        ''' approval rows.
        ''' </summary>
        Private _dateCreated As DateTime
        Public Property DateCreated() As DateTime
            Get
                Return _dateCreated
            End Get
            Set(ByVal Value As DateTime)
                _dateCreated = Value
            End Set
        End Property


        Private _source As String
        Public Property Source() As String
            Get
                Return _source
            End Get
            Set(ByVal Value As String)
                _source = Value
            End Set
        End Property

        Private _eventID As String
        Public Property EventID() As String
            Get
                Return _eventID
            End Get
            Set(ByVal Value As String)
                _eventID = Value
            End Set
        End Property

        Private _message As String
        Public Property Message() As String
            Get
                Return _message
            End Get
            Set(ByVal Value As String)
                _message = Value
            End Set
        End Property

        Public ReadOnly Property Level() As String
            Get
                ' Codes 1 to 5 map to fixed labels, so 3 gives "Warning"; any other code,
                ' including the 0 of a new row, gives "N/A".
                Select Case Me.EventType
                    Case 1
                        Return "Error"
                    Case 2
                        Return "Information"
                    Case 3
                        Return "Warning"
                    Case 4
                        Return "Security Denied"
                    Case 5
                        Return "Security Granted"
                    Case Else
                        Return "N/A"
                End Select
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Device-group row: the public fields hold the computer, group and policy IDs, the override,
    ''' priority and approval count outside binding paths, while the policies themselves are
    ''' PolicyItem objects.
    ''' </summary>
    Public Class DeviceGroupGridListItem
        Public computerID As Integer
        Public GroupID As Integer
        Public InstallPolicyID As Integer
        Public SoftwarePolicyID As Integer
        Public RebootPolicyID As Integer
        Public ComputerLevelOverride As Integer
        Public Priority As Integer
        Public ApprovalPolicyCount As Integer

        Private _group As String
        Public Property [Group]() As String
            Get
                Return _group
            End Get
            Set(ByVal Value As String)
                _group = Value
            End Set
        End Property

        ''' <summary>
        ''' The install, software, reboot and approval properties hold PolicyItem objects;
        ''' PolicyObjectToNameConverter turns a PolicyItem into its PolicyName, returns a string
        ''' unchanged and shows "--" for Nothing.
        ''' </summary>
        Private _installPolicy As PolicyItem
        Public Property InstallPolicy() As PolicyItem
            Get
                Return _installPolicy
            End Get
            Set(ByVal Value As PolicyItem)
                _installPolicy = Value
            End Set
        End Property

        Private _installPolicyName As String
        ''' <summary>
        ''' InstallPolicyName reads through InstallPolicy on every access, so InstallPolicy must be
        ''' set before the name is read; with Nothing the read throws a NullReferenceException.
        ''' </summary>
        Public ReadOnly Property InstallPolicyName As String
            Get
                Return InstallPolicy.PolicyName
            End Get
        End Property

        Private _softwarePolicy As PolicyItem
        Public Property SoftwarePolicy() As PolicyItem
            Get
                Return _softwarePolicy
            End Get
            Set(ByVal Value As PolicyItem)
                _softwarePolicy = Value
            End Set
        End Property

        Private _softwarePolicyName As String
        ''' <summary>
        ''' SoftwarePolicyName follows whichever PolicyItem SoftwarePolicy currently holds and needs
        ''' one to be set when read.
        ''' </summary>
        Public ReadOnly Property SoftwarePolicyName As String
            Get
                Return SoftwarePolicy.PolicyName
            End Get
        End Property


        Private _rebootPolicy As PolicyItem
        Public Property RebootPolicy() As PolicyItem
            Get
                Return _rebootPolicy
            End Get
            Set(ByVal Value As PolicyItem)
                _rebootPolicy = Value
            End Set
        End Property

        Private _rebootPolicyName As String
        ''' <summary>
        ''' RebootPolicyName has the same precondition: RebootPolicy must hold a PolicyItem when the
        ''' name is read.
        ''' </summary>
        Public ReadOnly Property RebootPolicyName As String
            Get
                Return RebootPolicy.PolicyName
            End Get
        End Property

        Private _approvalPolicies As PolicyItem
        Public Property ApprovalPolicies() As PolicyItem
            Get
                Return _approvalPolicies
            End Get
            Set(ByVal Value As PolicyItem)
                _approvalPolicies = Value
            End Set
        End Property

        Private _approvalPoliciesName As String
        ''' <summary>
        ''' ApprovalPoliciesName also reads PolicyName from the ApprovalPolicies object on every
        ''' access, so replacing that object changes the name returned.
        ''' </summary>
        Public ReadOnly Property ApprovalPoliciesName As String
            Get
                Return ApprovalPolicies.PolicyName
            End Get
        End Property
    End Class

End Namespace
