' Stand-in for DevExpress.XtraWizard (DevExpress WinForms wizard control): shows one page at a time
' under a header with the page's Text and DescriptionText, with Back / Next / Finish / Cancel
' buttons below. Next asks the page's PageValidating handlers first (Direction.Forward) and stays
' on the page, showing ErrorText, when one sets Valid to False. Finish and Cancel close the form
' the wizard is on (DialogResult OK / Cancel).
' Written from the callers in MireVia; only what they use.

Imports System.Collections.ObjectModel

Namespace DevExpress.XtraWizard

    Public Enum Direction
        Forward
        Backward
    End Enum

    Public Class WizardPageValidatingEventArgs
        Inherits EventArgs

        Public Sub New(direction As Direction)
            Me.Direction = direction
        End Sub

        Public ReadOnly Property Direction As Direction
        Public Property Valid As Boolean = True
        Public Property ErrorText As String = ""
    End Class

    Public Delegate Sub WizardPageValidatingEventHandler(sender As Object, e As WizardPageValidatingEventArgs)

    Public MustInherit Class BaseWizardPage
        Inherits Panel

        Public Event PageValidating As WizardPageValidatingEventHandler

        Public Property DescriptionText As String = ""

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        ''' <summary>Asks the PageValidating handlers; False when one refuses.</summary>
        Friend Function ValidatePage(direction As Direction, ByRef errorText As String) As Boolean
            Dim e As New WizardPageValidatingEventArgs(direction)
            RaiseEvent PageValidating(Me, e)
            errorText = e.ErrorText
            Return e.Valid
        End Function

    End Class

    Public Class WizardPage
        Inherits BaseWizardPage
    End Class

    Public Class WelcomeWizardPage
        Inherits BaseWizardPage

        Public Property IntroductionText As String = ""
        Public Property ProceedText As String = ""
    End Class

    Public Class CompletionWizardPage
        Inherits BaseWizardPage

        Public Property FinishText As String = ""
        Public Property ProceedText As String = ""
    End Class

    Public Class WizardPageCollection
        Inherits Collection(Of BaseWizardPage)

        Private ReadOnly _owner As WizardControl

        Friend Sub New(owner As WizardControl)
            _owner = owner
        End Sub

        Public Sub AddRange(pages() As BaseWizardPage)
            For Each p In pages
                Add(p)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseWizardPage)
            MyBase.InsertItem(index, item)
            _owner.OnPagesChanged()
        End Sub
    End Class

    Public Class WizardControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _header As New Panel() With {.Dock = DockStyle.Top, .Height = 52, .BackColor = SystemColors.Window}
        Private ReadOnly _title As New Label() With {.Dock = DockStyle.Top, .Height = 24, .Padding = New Padding(8, 6, 0, 0)}
        Private ReadOnly _description As New Label() With {.Dock = DockStyle.Fill, .Padding = New Padding(20, 2, 0, 0)}
        Private ReadOnly _footer As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(6)}
        Private ReadOnly _body As New Panel() With {.Dock = DockStyle.Fill, .Padding = New Padding(10)}
        Private ReadOnly _back As New Button() With {.Text = "< Back", .Width = 80}
        Private ReadOnly _next As New Button() With {.Text = "Next >", .Width = 80}
        Private ReadOnly _cancel As New Button() With {.Text = "Cancel", .Width = 80}
        Private Const FinishText As String = "Finish"
        Private _selected As BaseWizardPage
        Private _useAcceptButton As Boolean = True
        Private _useCancelButton As Boolean = True

        Public Sub New()
            Pages = New WizardPageCollection(Me)
            _title.Font = New Font(Font, FontStyle.Bold)
            _header.Controls.Add(_description)
            _header.Controls.Add(_title)
            _footer.Controls.AddRange(New Control() {_cancel, _next, _back})
            Controls.Add(_body)
            Controls.Add(_footer)
            Controls.Add(_header)
            AddHandler _back.Click, Sub(s, e) GoBack()
            AddHandler _next.Click, Sub(s, e) GoNext()
            AddHandler _cancel.Click, Sub(s, e) DoCancel()
            Size = New Size(500, 400)
        End Sub

        Public ReadOnly Property Pages As WizardPageCollection

        ''' <summary>True makes Next/Finish the form's accept button (Enter presses it).</summary>
        Public Property UseAcceptButton As Boolean
            Get
                Return _useAcceptButton
            End Get
            Set(value As Boolean)
                _useAcceptButton = value
                BindFormButtons()
            End Set
        End Property

        ''' <summary>True makes Cancel the form's cancel button (Esc presses it).</summary>
        Public Property UseCancelButton As Boolean
            Get
                Return _useCancelButton
            End Get
            Set(value As Boolean)
                _useCancelButton = value
                BindFormButtons()
            End Set
        End Property

        Private Sub BindFormButtons()
            Dim f = FindForm()
            If f Is Nothing Then Return
            If _useAcceptButton Then
                f.AcceptButton = _next
            ElseIf f.AcceptButton Is _next Then
                f.AcceptButton = Nothing
            End If
            If _useCancelButton Then
                f.CancelButton = _cancel
            ElseIf f.CancelButton Is _cancel Then
                f.CancelButton = Nothing
            End If
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            BindFormButtons()
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then BindFormButtons()
        End Sub

        ''' <summary>Pages added to Controls (as the designer does) go into the page area.</summary>
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is BaseWizardPage Then
                Controls.Remove(e.Control)
                e.Control.Dock = DockStyle.Fill
                e.Control.Visible = e.Control Is _selected
                _body.Controls.Add(e.Control)
            End If
        End Sub

        Friend Sub OnPagesChanged()
            If _selected Is Nothing AndAlso Pages.Count > 0 Then ShowPage(Pages(0)) Else UpdateButtons()
        End Sub

        Private Sub ShowPage(page As BaseWizardPage)
            If page Is Nothing OrElse page Is _selected Then Return
            If page.Parent IsNot _body Then
                page.Dock = DockStyle.Fill
                _body.Controls.Add(page)
            End If
            For Each c As Control In _body.Controls
                c.Visible = c Is page
            Next
            _selected = page
            _title.Text = page.Text
            _description.Text = page.DescriptionText
            UpdateButtons()
        End Sub

        Private Sub UpdateButtons()
            Dim i = Pages.IndexOf(_selected)
            _back.Enabled = i > 0
            Dim last = i = Pages.Count - 1 OrElse TypeOf _selected Is CompletionWizardPage
            _next.Text = If(last, FinishText, "Next >")
        End Sub

        Private Sub GoNext()
            If _selected Is Nothing Then Return
            Dim errorText As String = Nothing
            If Not _selected.ValidatePage(Direction.Forward, errorText) Then
                If Not String.IsNullOrEmpty(errorText) Then MessageBox.Show(FindForm(), errorText, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            Dim i = Pages.IndexOf(_selected)
            If i = Pages.Count - 1 OrElse TypeOf _selected Is CompletionWizardPage Then
                CloseForm(DialogResult.OK)
                Return
            End If
            ShowPage(Pages(i + 1))
        End Sub

        Private Sub GoBack()
            Dim i = Pages.IndexOf(_selected)
            If i <= 0 Then Return
            Dim errorText As String = Nothing
            If Not _selected.ValidatePage(Direction.Backward, errorText) Then Return
            ShowPage(Pages(i - 1))
        End Sub

        Private Sub DoCancel()
            CloseForm(DialogResult.Cancel)
        End Sub

        Private Sub CloseForm(result As DialogResult)
            Dim f = FindForm()
            If f Is Nothing Then Return
            f.DialogResult = result
            If Not f.Modal Then f.Close()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            OnPagesChanged()
        End Sub
    End Class

End Namespace
