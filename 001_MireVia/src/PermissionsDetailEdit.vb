' A WinForms editor panel edits permission sets through a PermissionsViewModel. AttachViewModel
' builds one tab of checkboxes per permission bit field, binds the user-class list box to the view
' model's permission sets, and wires events both ways so that list selection and model selection
' stay in step. Context-menu commands add unused user classes, undo changes, or break inheritance,
' and double-clicking an entry removes it. Several handlers do nothing until AttachViewModel has
' stored a view model.
Imports System.Windows.Forms,
       System.ComponentModel

Public Class PermissionsDetailEdit

    Private viewModel As PermissionsViewModel

    Sub AttachViewModel(vm As PermissionsViewModel)

        ' This must be assigned before the loop, because FillTab registers every checkbox through
        ' viewModel.AssociateBitWithCheckBox.
        viewModel = vm

        ' Tabs are cleared so that attaching again rebuilds the tabs instead of appending to them.
        PermGroupsTabControl.TabPages.Clear()

        For Each pbf As PermissionBitField In vm.PermissionBitFields

            Dim tp As New TabPage(pbf.Name)
            PermGroupsTabControl.TabPages.Add(tp)
            FillTab(tp, pbf)

        Next

        SetMode(vm.Mode)

        AddHandler vm.PropertyChanged, AddressOf ViewModelPropertyChanged
        ' Selection flows both ways: list-box changes go to the view model, and model index
        ' changes come back through ModelIndexChanged_Handler.
        AddHandler Me.UserClassesListBox.SelectedIndexChanged, AddressOf vm.UserClassSelectionChanged
        AddHandler vm.PermissionSets.SelectedIndexChanged, AddressOf Me.ModelIndexChanged_Handler
        AddHandler vm.PermissionSets.ListChanged, AddressOf PermissionSets_ListChanged

        UserClassesListBox.DataSource = vm.PermissionSets

        ' Selecting index 0 raises the model's SelectedIndexChanged, which selects the first list
        ' entry. With no sets, the tabs stay disabled until PermissionSets_ListChanged enables
        ' them.
        If vm.PermissionSets.Count > 0 Then
            vm.PermissionSets.SelectedIndex = 0
        Else
            PermGroupsTabControl.Enabled = False
        End If

    End Sub

    Sub SaveChanges(dao As MireVia.GroupPermissionDAO)

        If viewModel IsNot Nothing Then
            viewModel.SaveChanges(dao)
        End If

    End Sub
    Private Sub PermissionSets_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs)
        If viewModel IsNot Nothing AndAlso viewModel.Mode = PermissionsViewModel.PermissionMode.NonInherited Then

            ' The earlier Enabled state detects an empty-to-non-empty change. When Count goes from
            ' 0 to 1, the tabs become enabled and index 0 is selected; a list that was already
            ' non-empty keeps its current selection.
            Dim originalState As Boolean = PermGroupsTabControl.Enabled

            PermGroupsTabControl.Enabled = Not (viewModel.PermissionSets.Count = 0)

            If Not originalState AndAlso PermGroupsTabControl.Enabled Then
                viewModel.PermissionSets.SelectedIndex = 0
            End If

        End If
    End Sub

    Private Sub SetMode(newMode As PermissionsViewModel.PermissionMode)
        If newMode = PermissionsViewModel.PermissionMode.Inherited Then
            OuterGroupBox.Text = "Permissions Inherited"
        Else
            OuterGroupBox.Text = "Permissions"
        End If
    End Sub

    Sub FillTab(tp As TabPage, pBitField As PermissionBitField)

        tp.Controls.Clear()
        Dim controlFlowPanel As New FlowLayoutPanel

        With controlFlowPanel
            .FlowDirection = FlowDirection.TopDown
            .Dock = DockStyle.Fill
            .AutoScroll = True
            .Padding = New Padding(5)
            ' Layout is suspended while the checkboxes are added, so the panel lays out once
            ' rather than once per box.
            .SuspendLayout()

            For Each pBit In pBitField.PermissionBits

                Dim newBox = New CheckBox With {
                                    .Text = pBit.Name,
                                    .AutoSize = True
                                                }

                viewModel.AssociateBitWithCheckBox(pBit, newBox)
                .Controls.Add(newBox)

            Next

            .ResumeLayout()
        End With

        tp.Controls.Add(controlFlowPanel)

    End Sub

    Private Sub ModelIndexChanged_Handler(sender As Object, e As PermissionSetCollection.IndexChangedArgs)
        ' Indexes outside the list box are ignored. For example, -1 (no selection) or an index not
        ' yet present in Items leaves the selection unchanged.
        If e.NewIndex > -1 And e.NewIndex < Me.UserClassesListBox.Items.Count Then
            Me.UserClassesListBox.SelectedIndex = e.NewIndex
        End If
    End Sub

    Private Sub ViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)

        If sender IsNot Nothing AndAlso sender Is viewModel AndAlso e.PropertyName = "Mode" Then
            SetMode(viewModel.Mode)
        End If

    End Sub

    Private Sub UserClassesListBox_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles UserClassesListBox.MouseDoubleClick
        ' IndexFromPoint gives -1 when the click is not over an item.
        Dim index As Integer = UserClassesListBox.IndexFromPoint(e.Location)

        If viewModel IsNot Nothing Then viewModel.RemovePermSetAt(index)

    End Sub

    Private Sub EditUserClassesMenuStrip_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles EditUserClassesMenuStrip.Opening

        If viewModel IsNot Nothing Then
            EditUserClassesMenuStrip.SuspendLayout()
            ' The menu is rebuilt on every opening, so it reflects the current mode and the
            ' classes still unused. NonInherited mode shows Undo, a separator and one entry per
            ' unused class; Inherited mode shows only Clear.
            EditUserClassesMenuStrip.Items.Clear()

            If viewModel.Mode = PermissionsViewModel.PermissionMode.NonInherited Then

                EditUserClassesMenuStrip.Items.Add(UndoChangesToolStripMenuItem)
                EditUserClassesMenuStrip.Items.Add("-")

                For Each uc In viewModel.UnusedUserClasses
                    EditUserClassesMenuStrip.Items.Add(uc.Name, Nothing, AddressOf HandleUserClassAddFromMenu)
                Next

            Else

                EditUserClassesMenuStrip.Items.Add(ClearToolStripMenuItem)

            End If

            ' Undo is available only when the view model reports a change from its original state.
            UndoChangesToolStripMenuItem.Enabled = Not viewModel.IsOriginal

            EditUserClassesMenuStrip.ResumeLayout(True)
        End If

    End Sub

    Private Sub HandleUserClassAddFromMenu(sender As Object, e As EventArgs)

        If viewModel.Mode = PermissionsViewModel.PermissionMode.Inherited Then
            Return
        End If

        ' The menu item's caption is the user-class name, and that name is what the view model
        ' looks up.
        Dim msi = TryCast(sender, ToolStripMenuItem)
        If msi IsNot Nothing AndAlso viewModel IsNot Nothing Then viewModel.AddClassByName(msi.Text)

    End Sub

    Private Sub ClearToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        If viewModel IsNot Nothing Then
            ' Clear breaks inheritance: it switches to NonInherited mode, marks the inheritance as
            ' broken, and unlocks the checkboxes for editing.
            viewModel.Mode = PermissionsViewModel.PermissionMode.NonInherited

            viewModel.InheritenceBroken = True

            viewModel.SetCheckboxesEditable(True)

        End If
    End Sub

    Private Sub UndoChangesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UndoChangesToolStripMenuItem.Click
        If viewModel IsNot Nothing Then viewModel.ResetToOriginalState()
    End Sub

End Class
