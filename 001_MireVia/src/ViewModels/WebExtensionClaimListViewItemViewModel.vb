' Builds one row of a two-level tree of web extension claims. The public constructor makes a
' parent row for the default claim and one child row per other claim, each created through the
' private constructor. Checking a row writes IsAssigned back onto its claim object, cascades to
' the children and raises CheckedStateChanged once construction is over. The expand and collapse
' commands show or hide the child rows.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows
Imports EvvaLin.Models.TemporaryApiContracts.WebExtensions
Imports IxbeDor

Namespace ViewModels
    Public Class WebExtensionClaimListViewItemViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' Fields are assigned directly rather than through their properties, so construction
        ''' triggers no IsChecked cascade and no CheckedStateChanged.
        ''' </summary>
        Public Sub New(userClassId As Integer, webExtensionId As Integer, webExtensionName As String, extensionClaimList As List(Of EvvaLin.Models.TemporaryApiContracts.WebExtensions.ExtensionClaim), isEditable As Boolean)
            _loading = True

            ' The first claim flagged as default becomes this row's claim. Any further
            ' default-flagged claims are neither this claim nor children, because children come
            ' only from non-default claims.
            _ThisClaim = extensionClaimList.Where(Function(possibleDefault) possibleDefault.IsDefaultClaim).FirstOrDefault

            If _ThisClaim Is Nothing Then
                ' The message carries the ids and name so the offending claim list can be
                ' identified.
                Throw New ArgumentException($"Given ExtensionClaimList does not have a Default Claim. USER_CLASS_ID={userClassId}, WEB_EXTENSION_ID={webExtensionId}, WEB_EXTENSION_NAME={webExtensionName}.")
            Else
                _UserClassId = userClassId
                _WebExtensionId = webExtensionId
                _WebExtensionName = webExtensionName
                _titleText = webExtensionName
                _toolTip = ThisClaim.Description
                _isChecked = ThisClaim.IsAssigned
                ' Parent checkboxes are editable only when the caller allows editing and the
                ' current user passes the web extension access permission check.
                _checkBoxesAreEnabled = isEditable AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ManageWebExtensionAccessPermission)

                ' A child is editable only if this parent is editable and already checked, so an
                ' editable but unassigned parent yields disabled children.
                For Each childClaim As ExtensionClaim In extensionClaimList.Where(Function(nonDefault) Not nonDefault.IsDefaultClaim)
                    _children.Add(New WebExtensionClaimListViewItemViewModel(userClassId, webExtensionId, webExtensionName, childClaim, CheckBoxesAreEnabled AndAlso IsChecked))
                Next

                ' The expand button appears only when there is something to expand. The children
                ' keep their collapsed ControlVisibility until ExpandAction runs.
                If _children.Any Then ExpandButtonVisibility = Visibility.Visible
                ControlVisibility = Visibility.Visible

                _loading = False
            End If
        End Sub

        ''' <summary>
        ''' Builds a child row. It is indented by ChildTabWidth, uses a regular font instead of the
        ''' bold default and has no expand or collapse buttons. It starts hidden because
        ''' ControlVisibility keeps its collapsed default.
        ''' </summary>
        Private Sub New(userClassId As Integer, webExtensionId As Integer, webExtensionName As String, extensionClaim As EvvaLin.Models.TemporaryApiContracts.WebExtensions.ExtensionClaim, isEditable As Boolean)
            _loading = True
            _UserClassId = userClassId
            _WebExtensionId = webExtensionId
            _WebExtensionName = webExtensionName
            _ThisClaim = extensionClaim
            _titleText = extensionClaim.DisplayName
            _toolTip = ThisClaim.Description
            _tabWidth = ChildTabWidth
            _isChecked = ThisClaim.IsAssigned
            _checkBoxesAreEnabled = isEditable
            Me.TitleFontWeight = FontWeights.Regular
            Me.ExpandButtonVisibility = Visibility.Collapsed
            Me.CollapseButtonVisibility = Visibility.Collapsed
            _loading = False
        End Sub

        Private Const ChildTabWidth As Integer = 35 'In pixels; Describes the space on the left of each child item (in an Expanded Webextension)

        ''' <summary>
        ''' While this is True, the IsChecked setter does not raise CheckedStateChanged.
        ''' </summary>
        Private Property _loading As Boolean = True

        Public ReadOnly Property IsReadOnly As Boolean

        Public ReadOnly Property UserClassId As Integer

        Public ReadOnly Property WebExtensionId As Integer

        Public ReadOnly Property WebExtensionName As String

        Public ReadOnly Property ThisClaim As EvvaLin.Models.TemporaryApiContracts.WebExtensions.ExtensionClaim

        ''' <summary>
        ''' This is a plain List, so rows added to it do not notify the view; only replacing the
        ''' whole list goes through SetProperty.
        ''' </summary>
        Private _children As New List(Of WebExtensionClaimListViewItemViewModel)
        Public Property Children As List(Of WebExtensionClaimListViewItemViewModel)
            Get
                Return _children
            End Get
            Set(value As List(Of WebExtensionClaimListViewItemViewModel))
                SetProperty(_children, value, NameOf(Children))
            End Set
        End Property

        ''' <summary>
        ''' Parent rows keep this 5 pixel indent, while child rows replace it with ChildTabWidth
        ''' (35).
        ''' </summary>
        Private _tabWidth As Double = 5
        Public Property TabWidth As Double
            Get
                Return _tabWidth
            End Get
            Set(value As Double)
                SetProperty(_tabWidth, value, NameOf(TabWidth))
            End Set
        End Property

        Private _titleText As String
        Public Property TitleText As String
            Get
                Return _titleText
            End Get
            Set(value As String)
                SetProperty(_titleText, value, NameOf(TitleText))
            End Set
        End Property

        Private _titleFontWeight As System.Windows.FontWeight = FontWeights.Bold
        Public Property TitleFontWeight As System.Windows.FontWeight
            Get
                Return _titleFontWeight
            End Get
            Set(value As System.Windows.FontWeight)
                SetProperty(_titleFontWeight, value, NameOf(TitleFontWeight))
            End Set
        End Property

        Private _controlVisibility As System.Windows.Visibility = Visibility.Collapsed
        Public Property ControlVisibility As System.Windows.Visibility
            Get
                Return _controlVisibility
            End Get
            Set(value As System.Windows.Visibility)
                SetProperty(_controlVisibility, value, NameOf(ControlVisibility))
            End Set
        End Property

        Private _expandButtonVisibility As System.Windows.Visibility = Visibility.Collapsed
        Public Property ExpandButtonVisibility As System.Windows.Visibility
            Get
                Return _expandButtonVisibility
            End Get
            Set(value As System.Windows.Visibility)
                SetProperty(_expandButtonVisibility, value, NameOf(ExpandButtonVisibility))
            End Set
        End Property

        Private _collapseButtonVisibility As System.Windows.Visibility = Visibility.Collapsed
        Public Property CollapseButtonVisibility As System.Windows.Visibility
            Get
                Return _collapseButtonVisibility
            End Get
            Set(value As System.Windows.Visibility)
                SetProperty(_collapseButtonVisibility, value, NameOf(CollapseButtonVisibility))
            End Set
        End Property

        Private _checkBoxesAreEnabled As Boolean
        Public Property CheckBoxesAreEnabled As Boolean
            Get
                Return _checkBoxesAreEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_checkBoxesAreEnabled, value, NameOf(CheckBoxesAreEnabled))
            End Set
        End Property

        Private _claimCheckboxVisibility As Visibility = Visibility.Visible
        Public Property ClaimCheckboxVisibility As Visibility
            Get
                Return _claimCheckboxVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_claimCheckboxVisibility, value, NameOf(ClaimCheckboxVisibility))
            End Set
        End Property

        Private _isChecked As Boolean
        Public Property IsChecked As Boolean
            Get
                Return _isChecked
            End Get
            Set(value As Boolean)
                ' The remaining steps run even when the value is unchanged. The value is written
                ' back onto the claim object, then cascaded to the children, then announced.
                ' Because the cascade sets each child's IsChecked, one parent change also raises
                ' CheckedStateChanged on every child.
                SetProperty(_isChecked, value, NameOf(IsChecked))
                ThisClaim.IsAssigned = value
                Me.SetChildrenCheckBoxes(value)

                If Not _loading Then
                    RaiseEvent CheckedStateChanged()
                End If
            End Set
        End Property

        Private _toolTip As String
        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                SetProperty(_toolTip, value, NameOf(ToolTip))
            End Set
        End Property

        ''' <summary>
        ''' Raised once for each row whose IsChecked setter runs after construction.
        ''' </summary>
        Public Event CheckedStateChanged()

#Region "Commands"

#Region "Expand Command"

        Dim _expandCommand As New RelayCommand(AddressOf ExpandAction)

        Public ReadOnly Property ExpandCommand As Windows.Input.ICommand
            Get
                Return _expandCommand
            End Get
        End Property

        ''' <summary>
        ''' Swaps the expand button for the collapse button and reveals every child row together
        ''' with its checkbox.
        ''' </summary>
        Private Sub ExpandAction(prop As Object)
            ExpandButtonVisibility = Visibility.Collapsed
            CollapseButtonVisibility = Visibility.Visible

            For Each child As WebExtensionClaimListViewItemViewModel In Me.Children
                child.ControlVisibility = Visibility.Visible
                child.ClaimCheckboxVisibility = Visibility.Visible
            Next
        End Sub

#End Region

#Region "Collapse Command"

        Dim _collapseCommand As New RelayCommand(AddressOf CollapseAction)

        Public ReadOnly Property CollapseCommand As Windows.Input.ICommand
            Get
                Return _collapseCommand
            End Get
        End Property

        ''' <summary>
        ''' Reverses ExpandAction by hiding the child rows and their checkboxes and restoring the
        ''' expand button.
        ''' </summary>
        Private Sub CollapseAction(prop As Object)
            CollapseButtonVisibility = Visibility.Collapsed
            ExpandButtonVisibility = Visibility.Visible

            For Each child As WebExtensionClaimListViewItemViewModel In Me.Children
                child.ControlVisibility = Visibility.Collapsed
                child.ClaimCheckboxVisibility = Visibility.Collapsed
            Next
        End Sub

#End Region

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Unchecking a parent disables every child and unchecks it, which also writes False into
        ''' each child's claim. Checking the parent enables the children but keeps each child's own
        ''' state, because If(child.IsChecked, True, False) returns child.IsChecked. For example, a
        ''' child that was unchecked stays unchecked when its parent is checked again.
        ''' </summary>
        Private Sub SetChildrenCheckBoxes(parentIsChecked As Boolean)
            For Each child As WebExtensionClaimListViewItemViewModel In Me.Children
                child.CheckBoxesAreEnabled = parentIsChecked
                child.IsChecked = If(child.IsChecked, parentIsChecked, False)
            Next
        End Sub

#End Region

    End Class
End Namespace
