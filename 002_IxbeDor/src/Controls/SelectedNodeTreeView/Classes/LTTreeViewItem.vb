' Holds one node of a hierarchical tree view: identifiers, a parent id and depth for building the
' hierarchy, a compliance figure, and a list of child nodes. Visibility, IsExpanded and IsSelected
' raise change notifications through SetProperty, so a bound TreeView can expand, hide or select
' nodes. The remaining properties are plain auto-properties with no notification.
Imports System.Windows
Imports System.ComponentModel

Namespace Controls.SelectedNodeTreeView.Classes
Public Class LTTreeViewItem
    Inherits ViewModelBase
    Public Property Id As Integer
    Public Property Type As Integer
    Public Property GroupType As Integer
    Public Property Name As String
    Public Property FullName As String
    Public Property ParentId As Integer
    Public Property Depth As Integer
    Public Property CompliancePercentNumber As Double
    ''' <summary>
    ''' The number is joined to "%" with no rounding, so 87.5 becomes "87.5%".
    ''' </summary>
    Public ReadOnly Property CompliancePercentage As String
        Get
            Return CompliancePercentNumber & "%"
        End Get
    End Property
    ''' <summary>
    ''' Each node gets its own empty list; it is a plain List, so later adds raise no
    ''' collection-change notification.
    ''' </summary>
    Public Property Children As New List(Of LTTreeViewItem)
    Private _visibility As Windows.Visibility
    Public Property Visibility As Windows.Visibility
        Get
            Return _visibility
        End Get
        Set(ByVal value As Windows.Visibility)
            SetProperty(_visibility, value, "Visibility")
        End Set
    End Property
    Private _isExpanded As Boolean
    Public Property IsExpanded As Boolean
        Get
            Return _isExpanded
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_isExpanded, value, "IsExpanded")
        End Set
    End Property
    Private _isSelected As Boolean
    Public Property IsSelected As Boolean
        Get
            Return _isSelected
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_isSelected, value, "IsSelected")
        End Set
    End Property
    ''' <summary>
    ''' Returning Name lets an item shown without a template display its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

End Class
End Namespace
