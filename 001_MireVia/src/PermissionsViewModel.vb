Imports System.ComponentModel

''' <summary>
''' One right of a permission mask: its bit number and the name shown beside its check box.
''' </summary>
Public Class PermissionBit
    Public Property Name As String
    Public Property Bit As Integer

    Public Sub New(bit As Integer, name As String)
        Me.Bit = bit
        Me.Name = name
    End Sub
End Class

''' <summary>
''' A named group of rights (one tab of the permissions editor).
''' </summary>
Public Class PermissionBitField
    Public Property Name As String
    Public ReadOnly Property PermissionBits As New List(Of PermissionBit)

    Public Sub New(name As String, ParamArray bits() As PermissionBit)
        Me.Name = name
        PermissionBits.AddRange(bits)
    End Sub
End Class

''' <summary>
''' The rights mask of one user class (listed by the class name).
''' </summary>
Public Class PermissionSet
    Public Property ClassID As Integer
    Public Property Name As String
    Public Property Mask As Long

    Public Function Clone() As PermissionSet
        Return New PermissionSet With {.ClassID = ClassID, .Name = Name, .Mask = Mask}
    End Function

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>
''' The permission sets of the editor with the one selected (SelectedIndex, -1 for none).
''' </summary>
Public Class PermissionSetCollection
    Inherits BindingList(Of PermissionSet)

    Public Class IndexChangedArgs
        Inherits EventArgs
        Public ReadOnly Property NewIndex As Integer
        Public Sub New(newIndex As Integer)
            Me.NewIndex = newIndex
        End Sub
    End Class

    Public Event SelectedIndexChanged(sender As Object, e As IndexChangedArgs)

    Private _selectedIndex As Integer = -1
    Public Property SelectedIndex As Integer
        Get
            Return _selectedIndex
        End Get
        Set(value As Integer)
            If value < -1 OrElse value >= Count Then value = -1
            If value <> _selectedIndex Then
                _selectedIndex = value
                RaiseEvent SelectedIndexChanged(Me, New IndexChangedArgs(value))
            End If
        End Set
    End Property

    Public ReadOnly Property SelectedSet As PermissionSet
        Get
            If _selectedIndex < 0 OrElse _selectedIndex >= Count Then Return Nothing
            Return Me(_selectedIndex)
        End Get
    End Property

    Protected Overrides Sub RemoveItem(index As Integer)
        MyBase.RemoveItem(index)
        If _selectedIndex >= Count Then SelectedIndex = Count - 1
    End Sub
End Class

''' <summary>
''' The group permissions editor (PermissionsDetailEdit): the rights of each user class over the
''' computers of a group, either inherited from the parent group (read only) or the group's own.
''' </summary>
Public Class PermissionsViewModel
    Implements INotifyPropertyChanged

    Public Enum PermissionMode
        Inherited
        NonInherited
    End Enum

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The computer rights a group grants (the bits of PermissionsManager.ClientPermissions that
    ''' are a client's default computer rights).
    ''' </summary>
    Public ReadOnly Property PermissionBitFields As New List(Of PermissionBitField) From {
        New PermissionBitField("Computers",
            New PermissionBit(0, "Edit Configuration"), New PermissionBit(1, "Edit Information"),
            New PermissionBit(2, "Send Commands"), New PermissionBit(3, "Allow Redirector/Remote Control"),
            New PermissionBit(4, "Allow Peer-to-Peer Tunnel"), New PermissionBit(9, "Install Software and Tools"),
            New PermissionBit(10, "Access History"), New PermissionBit(11, "View Commands"),
            New PermissionBit(13, "Add Monitors"), New PermissionBit(14, "Edit Monitors"),
            New PermissionBit(16, "Schedule Scripts"))}

    Public ReadOnly Property PermissionSets As New PermissionSetCollection

    Private ReadOnly _userClasses As List(Of KeyValuePair(Of Integer, String))
    Private ReadOnly _boxes As New Dictionary(Of CheckBox, PermissionBit)
    Private _originalSets As List(Of PermissionSet)
    Private _originalMode As PermissionMode
    Private _updatingBoxes As Boolean

    ''' <summary>
    ''' The permissions of a group as stored (dao).
    ''' </summary>
    Public Sub New(dao As GroupPermissionDAO)
        _userClasses = dao.GetUserClasses()
        Dim masks As Dictionary(Of Integer, Long) = dao.GetEffectivePermissions()
        For Each uc As KeyValuePair(Of Integer, String) In _userClasses
            If masks.ContainsKey(uc.Key) Then PermissionSets.Add(New PermissionSet With {.ClassID = uc.Key, .Name = uc.Value, .Mask = masks(uc.Key)})
        Next
        _mode = If(dao.IsInherited(), PermissionMode.Inherited, PermissionMode.NonInherited)
        _originalMode = _mode
        _originalSets = PermissionSets.Select(Function(s) s.Clone()).ToList()
        AddHandler PermissionSets.SelectedIndexChanged, Sub(s, e) UpdateCheckBoxes()
    End Sub

    Private _mode As PermissionMode
    Public Property Mode As PermissionMode
        Get
            Return _mode
        End Get
        Set(value As PermissionMode)
            If value <> _mode Then
                _mode = value
                SetCheckboxesEditable(value = PermissionMode.NonInherited)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Mode"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set when the user stopped the inheriting (the group gets permissions of its own on save).
    ''' </summary>
    Public Property InheritenceBroken As Boolean

    ''' <summary>
    ''' The user classes that have no permission set yet.
    ''' </summary>
    Public ReadOnly Property UnusedUserClasses As IEnumerable(Of PermissionSet)
        Get
            Dim used As New HashSet(Of Integer)(PermissionSets.Select(Function(s) s.ClassID))
            Return _userClasses.Where(Function(uc) Not used.Contains(uc.Key)).Select(Function(uc) New PermissionSet With {.ClassID = uc.Key, .Name = uc.Value}).ToList()
        End Get
    End Property

    ''' <summary>
    ''' True while the mode and every set are as they were loaded.
    ''' </summary>
    Public ReadOnly Property IsOriginal As Boolean
        Get
            If _mode <> _originalMode OrElse PermissionSets.Count <> _originalSets.Count Then Return False
            For i As Integer = 0 To PermissionSets.Count - 1
                If PermissionSets(i).ClassID <> _originalSets(i).ClassID OrElse PermissionSets(i).Mask <> _originalSets(i).Mask Then Return False
            Next
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lets a check box show and set one right of the selected set.
    ''' </summary>
    Public Sub AssociateBitWithCheckBox(bit As PermissionBit, box As CheckBox)
        _boxes(box) = bit
        box.Enabled = _mode = PermissionMode.NonInherited
        AddHandler box.CheckedChanged, AddressOf CheckBoxChanged
        UpdateCheckBoxes()
    End Sub

    Private Sub CheckBoxChanged(sender As Object, e As EventArgs)
        If _updatingBoxes Then Exit Sub
        Dim box As CheckBox = DirectCast(sender, CheckBox)
        Dim selected As PermissionSet = PermissionSets.SelectedSet
        If selected Is Nothing OrElse _mode = PermissionMode.Inherited Then
            UpdateCheckBoxes()
            Exit Sub
        End If
        Dim flag As Long = 1L << _boxes(box).Bit
        selected.Mask = If(box.Checked, selected.Mask Or flag, selected.Mask And Not flag)
    End Sub

    Private Sub UpdateCheckBoxes()
        _updatingBoxes = True
        Try
            Dim selected As PermissionSet = PermissionSets.SelectedSet
            For Each pair As KeyValuePair(Of CheckBox, PermissionBit) In _boxes
                pair.Key.Checked = selected IsNot Nothing AndAlso (selected.Mask And (1L << pair.Value.Bit)) <> 0
            Next
        Finally
            _updatingBoxes = False
        End Try
    End Sub

    Public Sub SetCheckboxesEditable(editable As Boolean)
        For Each box As CheckBox In _boxes.Keys
            box.Enabled = editable
        Next
    End Sub

    ''' <summary>
    ''' Follows the selection of the list of user classes.
    ''' </summary>
    Public Sub UserClassSelectionChanged(sender As Object, e As EventArgs)
        Dim list As ListBox = TryCast(sender, ListBox)
        If list IsNot Nothing Then PermissionSets.SelectedIndex = list.SelectedIndex
    End Sub

    ''' <summary>
    ''' Adds a set, with no rights yet, for the user class of that name.
    ''' </summary>
    Public Sub AddClassByName(name As String)
        If _mode = PermissionMode.Inherited Then Exit Sub
        Dim uc As PermissionSet = UnusedUserClasses.FirstOrDefault(Function(s) s.Name = name)
        If uc Is Nothing Then Exit Sub
        PermissionSets.Add(uc)
        PermissionSets.SelectedIndex = PermissionSets.Count - 1
    End Sub

    Public Sub RemovePermSetAt(index As Integer)
        If _mode = PermissionMode.Inherited OrElse index < 0 OrElse index >= PermissionSets.Count Then Exit Sub
        PermissionSets.RemoveAt(index)
        UpdateCheckBoxes()
    End Sub

    ''' <summary>
    ''' Goes back to the permissions as they were loaded.
    ''' </summary>
    Public Sub ResetToOriginalState()
        PermissionSets.Clear()
        For Each s As PermissionSet In _originalSets
            PermissionSets.Add(s.Clone())
        Next
        InheritenceBroken = False
        Mode = _originalMode
        SetCheckboxesEditable(_mode = PermissionMode.NonInherited)
        PermissionSets.SelectedIndex = If(PermissionSets.Count > 0, 0, -1)
        UpdateCheckBoxes()
    End Sub

    ''' <summary>
    ''' Stores the permissions: the group inherits again, or gets the sets as its own.
    ''' </summary>
    Public Sub SaveChanges(dao As GroupPermissionDAO)
        If _mode = PermissionMode.Inherited Then
            If _originalMode <> PermissionMode.Inherited Then dao.SaveInherited()
        Else
            dao.SavePermissions(PermissionSets.ToDictionary(Function(s) s.ClassID, Function(s) s.Mask))
        End If
        _originalMode = _mode
        _originalSets = PermissionSets.Select(Function(s) s.Clone()).ToList()
        InheritenceBroken = False
    End Sub
End Class
