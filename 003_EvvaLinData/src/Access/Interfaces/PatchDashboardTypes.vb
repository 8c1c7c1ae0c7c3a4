Namespace Access.Interfaces
    ''' <summary>
    ''' What a node of the patch dashboards' trees stands for: the values of the tree items' Type
    ''' (LTTreeViewItem: 0 the root, 1 a client, 2 a location, 3 a group).
    ''' </summary>
    Public Enum TreeNodeTypes
        Behaviour = 0
        Customer = 1
        Site = 2
        DeviceGroup = 3
    End Enum

    ''' <summary>
    ''' Audit action ids (h_users.AuditAction) of the patch manager's approval window, as the
    ''' patch manager's other windows write them as numbers.
    ''' </summary>
    Public Enum AuditEventType
        ''' <summary>A patch's approval was set (as PatchDashboardDevicesViewModel writes 171).</summary>
        HotfixApprovalSet = 171
        ''' <summary>A patch's stage was set (as PatchManagerApprovalsViewModel writes 174).</summary>
        ChangedGroupColor = 174
    End Enum

    Public NotInheritable Class AuditConstants
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Audit action ids of the patch dashboards' device commands.
        ''' </summary>
        Public NotInheritable Class NonCAL
            Private Sub New()
            End Sub

            ''' <summary>
            ''' A command was sent to the device from the patch dashboard (the id the dashboard
            ''' writes for its patch install commands, 183).
            ''' </summary>
            Public Const DeviceRebooted As Integer = 183
        End Class
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' The categories of a patch filter (the filter's option groups).
    ''' </summary>
    Public Enum CategoriesOfFilters
        OS
        OSVer
        PatchStatus
        PatchStage
        PatchApproval
        HotfixManu
        HotfixCat
    End Enum

    Public NotInheritable Class WindowsCommandModels
        Private Sub New()
        End Sub

        ''' <summary>
        ''' What a tree item of the patch dashboards stands for, by its Type (2 a location, 3 a
        ''' group of devices, 4 a device).
        ''' </summary>
        Public Enum ComputerManagementItemType
            Location = 2
            DeviceGroup = 3
            Device = 4
        End Enum
    End Class

    ''' <summary>
    ''' A version text ("10.0.19041.1", "2.3b") ordered part by part: numeric parts as numbers,
    ''' the others as text, a missing part before any other. Two versions are equal when all their
    ''' parts are.
    ''' </summary>
    Public NotInheritable Class SuperVersion
        Implements IComparable, IComparable(Of SuperVersion)

        Private ReadOnly _text As String
        Private ReadOnly _parts As String()

        Public Sub New(version As String)
            _text = If(version, "")
            _parts = System.Text.RegularExpressions.Regex.Split(_text.Trim(), "[^0-9A-Za-z]+|(?<=[0-9])(?=[A-Za-z])|(?<=[A-Za-z])(?=[0-9])").Where(Function(p) p.Length > 0).ToArray()
        End Sub

        Public Function CompareTo(other As SuperVersion) As Integer Implements IComparable(Of SuperVersion).CompareTo
            If other Is Nothing Then Return 1
            For i As Integer = 0 To Math.Max(_parts.Length, other._parts.Length) - 1
                If i >= _parts.Length Then Return -1
                If i >= other._parts.Length Then Return 1
                Dim a As Decimal, b As Decimal
                Dim result As Integer
                If Decimal.TryParse(_parts(i), a) AndAlso Decimal.TryParse(other._parts(i), b) Then
                    result = a.CompareTo(b)
                Else
                    result = String.Compare(_parts(i), other._parts(i), StringComparison.OrdinalIgnoreCase)
                End If
                If result <> 0 Then Return result
            Next
            Return 0
        End Function

        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Return CompareTo(TryCast(obj, SuperVersion))
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is SuperVersion AndAlso CompareTo(DirectCast(obj, SuperVersion)) = 0
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = 17
            For Each part In _parts
                Dim number As Decimal
                hash = hash * 31 + If(Decimal.TryParse(part, number), number.GetHashCode(), StringComparer.OrdinalIgnoreCase.GetHashCode(part))
            Next
            Return hash
        End Function

        ''' <summary>
        ''' The version as it was given.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _text
        End Function
    End Class
End Namespace

Namespace Access.Interfaces
    ''' <summary>
    ''' The level of a network probe event (probe_events.EventLevel), as the computer window shows
    ''' them.
    ''' </summary>
    Public Enum NetworkProbeEventLevel
        <Global.EvvaLin.Interfaces.Localization.LocalizationKey("NetworkProbe", "EventLevelNormal", "Normal")>
        Normal = 1
        <Global.EvvaLin.Interfaces.Localization.LocalizationKey("NetworkProbe", "EventLevelSignificant", "Significant")>
        Significant = 2
        <Global.EvvaLin.Interfaces.Localization.LocalizationKey("NetworkProbe", "EventLevelCritical", "Critical")>
        Critical = 3
        <Global.EvvaLin.Interfaces.Localization.LocalizationKey("NetworkProbe", "EventLevelError", "Error")>
        [Error] = 4
    End Enum
End Namespace
