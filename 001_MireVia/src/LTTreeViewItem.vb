''' <summary>
''' Tree node view model whose copy constructor clones a node and, recursively, its whole Children
''' subtree. Visibility, IsExpanded and IsSelected store into backing fields through the base
''' class's SetProperty, each with its own property name, while the other properties are plain
''' auto-properties.
''' </summary>
Public Class LTTreeViewItem
    Inherits IxbeDor.ViewModelBase

    Sub New()
        Children = New Generic.List(Of LTTreeViewItem)
    End Sub

    ''' <summary>
    ''' Copies every scalar property, then rebuilds each child with this same constructor, so the
    ''' copy shares no child list or child object with the source; a Children list that contains one
    ''' of its own ancestors would recurse without end.
    ''' </summary>
    Sub New(item As LTTreeViewItem)
        Children = New Generic.List(Of LTTreeViewItem)

        Me.Id = item.Id
        Me.Type = item.Type
        Me.GroupType = item.GroupType
        Me.Name = item.Name
        Me.FullName = item.FullName
        Me.ParentId = item.ParentId
        Me.Depth = item.Depth
        Me.CompliancePercentNumber = item.CompliancePercentNumber
        Me.Visibility = item.Visibility
        Me.IsExpanded = item.IsExpanded
        Me.IsSelected = item.IsSelected
        Me.IsSelectable = item.IsSelectable
        ' Copy Children too
        For Each child As LTTreeViewItem In item.Children
            Me.Children.Add(New LTTreeViewItem(child))
        Next
    End Sub

    Public Property Id As Integer
    Public Property Type As Integer
    Public Property GroupType As Integer
    Public Property Name As String
    Public Property FullName As String
    Public Property ParentId As Integer
    Public Property Depth As Integer
    Public Property CompliancePercentNumber As Double
    ''' <summary>
    ''' Defaults to True for new nodes; the copy constructor overwrites it with the source value.
    ''' </summary>
    Public Property IsSelectable As Boolean = True

    Public ReadOnly Property CompliancePercentage As String
        Get
            ' Converts the number to text on every read, so 87.5 gives "87.5%".
            Return CompliancePercentNumber & "%"
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' A plain List, so adding or removing children raises no collection change notification of its
    ''' own.
    ''' </summary>
    Public Property Children As Generic.List(Of LTTreeViewItem)

    Dim _visibility As Windows.Visibility
    Public Property Visibility As Windows.Visibility
        Get
            Return _visibility
        End Get
        Set(ByVal val As Windows.Visibility)
            SetProperty(_visibility, val, "Visibility")
        End Set
    End Property
    Dim _isExpanded As Boolean
    Public Property IsExpanded As Boolean
        Get
            Return _isExpanded
        End Get
        Set(ByVal val As Boolean)
            SetProperty(_isExpanded, val, "IsExpanded")
        End Set
    End Property

    Dim _isSelected As Boolean
    Public Property IsSelected As Boolean
        Get
            Return _isSelected
        End Get
        Set(ByVal val As Boolean)
            SetProperty(_isSelected, val, "IsSelected")
        End Set
    End Property
End Class
