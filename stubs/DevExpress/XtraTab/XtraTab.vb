' Stand-in for DevExpress.XtraTab (DevExpress WinForms tab control), built on the WinForms
' TabControl: pages switch by their headers or SelectedTabPage, headers can be hidden
' (ShowTabHeader), and a page can be hidden (PageVisible) and shown again at its place.
' Written from the callers in MireVia; only what they use.

Imports DevExpress.LookAndFeel
Imports DevExpress.Utils

Namespace DevExpress.XtraTab

    Public Class XtraTabPage
        Inherits TabPage

        Private _pageVisible As Boolean = True
        Private _hiddenIndex As Integer = -1
        Private _hiddenFrom As XtraTabControl

        Public Sub New()
            UseVisualStyleBackColor = True
        End Sub

        ''' <summary>False takes the page out of its tab control; True puts it back at its place.</summary>
        Public Property PageVisible As Boolean
            Get
                Return _pageVisible
            End Get
            Set(value As Boolean)
                If value = _pageVisible Then Return
                _pageVisible = value
                If Not value Then
                    Dim owner = TryCast(Parent, XtraTabControl)
                    If owner IsNot Nothing Then
                        _hiddenFrom = owner
                        _hiddenIndex = owner.TabPages.IndexOf(Me)
                        owner.TabPages.Remove(Me)
                    End If
                ElseIf _hiddenFrom IsNot Nothing Then
                    Dim at = Math.Min(_hiddenIndex, _hiddenFrom.TabPages.Count)
                    _hiddenFrom.TabPages.Insert(Math.Max(0, at), Me)
                    _hiddenFrom = Nothing
                End If
            End Set
        End Property
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private ReadOnly _appearance As New AppearanceObject()
        Private ReadOnly _lookAndFeel As New UserLookAndFeel()
        Private _showTabHeader As DefaultBoolean = DefaultBoolean.Default

        Public Shadows ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If value IsNot Nothing AndAlso TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property

        ''' <summary>False hides the headers: the pages are switched from code only.</summary>
        Public Property ShowTabHeader As DefaultBoolean
            Get
                Return _showTabHeader
            End Get
            Set(value As DefaultBoolean)
                _showTabHeader = value
                If value = DefaultBoolean.False Then
                    MyBase.Appearance = TabAppearance.FlatButtons
                    ItemSize = New Size(0, 1)
                    SizeMode = TabSizeMode.Fixed
                Else
                    MyBase.Appearance = TabAppearance.Normal
                    SizeMode = TabSizeMode.Normal
                    ItemSize = New Size(0, Font.Height + 6)
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
