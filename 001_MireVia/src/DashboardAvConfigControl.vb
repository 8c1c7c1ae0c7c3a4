' Lets the user pick an AV plugin's policy template, edit its sections, and save every listed
' template as the default policy. On load, each plugin contributes its template 0 as a combo box
' entry. Choosing an entry rebuilds one section control per template section. Tapping a section
' shows its user control in the panel, and toggling its active state writes back to the section
' and marks pending changes. Save or the form-closing prompt persists those changes or discards
' the flag.
Imports EvvaLin.Interfaces

Public Class DashboardAvConfigControl

    Private ObjDb As db
    ''' <summary>
    ''' Set only by HandleActiveChanged, cleared by a successful Save or by answering No on close,
    ''' and read by CheckForSave.
    ''' </summary>
    Private _hasChangedValue As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        objDb = objdbfrm

        Me.AvSolutionComboBox.Properties.Items.Clear()

        Dim imageList As New ImageList()
        Dim index = 0
        Dim objAvPlugin As EvvaLin.Interfaces.IAvPlugin
        Dim template As EvvaLin.Interfaces.IAvTemplate

        For Each objAvPlugin In objPlugin.AvPlugin
            template = objAvPlugin.GetPolicyTemplate(0)
            imageList.Images.Add(template.AvImage)
            ' The item value is the template itself, read back later by AvSolutionChanged and
            ' Save; index points at the image just added, so items and images stay aligned.
            Me.AvSolutionComboBox.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(template.Description, template, index))
            index += 1
        Next

        Me.AvSolutionComboBox.Properties.LargeImages = imageList

        If Me.AvSolutionComboBox.Properties.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, so AvSolutionChanged builds the
            ' sections for the first entry.
            Me.AvSolutionComboBox.SelectedIndex = 0
            Me.NoAvPluginLabel.Text = ""
        Else
            Me.NoAvPluginLabel.Text = "You do not have any AV Solutions installed that use template policies"
        End If

        ' ParentForm must already exist at load time; the handler lets pending changes be saved or
        ' kept open when the form closes.
        AddHandler Me.ParentForm.FormClosing, AddressOf CheckForSave
    End Sub


    Private Sub CheckForSave(ByVal sender As Object, ByVal ea As FormClosingEventArgs)
        If _hasChangedValue Then
            Dim result = MessageBox.Show("You have pending changes to your default av Policy, would you like to save them?", "Save Default policy changes", MessageBoxButtons.YesNoCancel)

            ' Cancel keeps the form open with the flag still set.
            If result = Windows.Forms.DialogResult.Cancel Then
                ea.Cancel = True
                Return
            End If

            If result = DialogResult.Yes Then
                Save()
                ' Save clears the flag only on success; otherwise the form stays open with the changes.
                ea.Cancel = _hasChangedValue
                Return
            End If

            ' No only clears the flag; active states already pushed into the sections with
            ' SetActive stay in memory.
            If result = DialogResult.No Then
                _hasChangedValue = False
                Return
            End If
        End If

    End Sub


    Private Sub AvSolutionChanged(sender As Object, e As System.EventArgs) Handles AvSolutionComboBox.SelectedIndexChanged
        Dim selectedTemplate = DirectCast(DirectCast(Me.AvSolutionComboBox.SelectedItem, DevExpress.XtraEditors.Controls.ImageComboBoxItem).Value, EvvaLin.Interfaces.IAvTemplate)

        ' Disposing a child removes it from its parent's Controls, so the loop runs from the end
        ' to keep indices valid; handlers are unhooked first.
        For i As Integer = Me.SolutionSpecificGroupBox.Controls.Count - 1 To 0 Step -1
            Dim oldSection = TryCast(Me.SolutionSpecificGroupBox.Controls(i), AvSectionControl)
            If oldSection IsNot Nothing Then
                RemoveHandler oldSection.OnControlTapped, AddressOf SectionChanged
                RemoveHandler oldSection.ActiveChanged, AddressOf HandleActiveChanged
                oldSection.Dispose()
            End If
        Next
        Me.SolutionSpecificGroupBox.Controls.Clear()
        Dim sectionControl As AvSectionControl

        For Each section As IAvSection In selectedTemplate.GetSections()
            ' Tag carries the IAvSection so later handlers can reach it; with DockStyle.Top the
            ' last control added is docked topmost.
            Dim sect As New AvSectionControl With {
                    .Title = section.GetTitle,
                    .IsActive = section.GetActive,
                    .Description = section.GetDescription,
                    .Dock = DockStyle.Top,
                    .Tag = section
                }

            sectionControl = sect
            AddHandler sectionControl.OnControlTapped, AddressOf SectionChanged
            AddHandler sectionControl.ActiveChanged, AddressOf HandleActiveChanged
            Me.SolutionSpecificGroupBox.Controls.Add(sectionControl)
        Next

        If Me.SolutionSpecificGroupBox.Controls.Count > 0 Then
            ' Preselects the last control added, the one shown at the top, and shows its section's
            ' user control.
            Dim asectionControl = DirectCast(SolutionSpecificGroupBox.Controls(SolutionSpecificGroupBox.Controls.Count - 1), AvSectionControl)
            asectionControl.Selected = True
            Me.AVControlPanel.Controls.Clear()
            Dim userControl As Control = DirectCast(asectionControl.Tag, IAvSection).GetUserControl()
            userControl.Dock = DockStyle.Fill
            ' An inactive section's user control is shown disabled.
            userControl.Enabled = DirectCast(asectionControl.Tag, IAvSection).GetActive()
            Me.AVControlPanel.Controls.Add(userControl)
        End If
    End Sub

    Private Sub ClearSelection()
        For Each c As Control In Me.SolutionSpecificGroupBox.Controls
            If TypeOf c Is AvSectionControl Then
                DirectCast(c, AvSectionControl).Selected = False
            End If
        Next
    End Sub

    Private Function ValidateSections(argSections As List(Of IAvSection)) As Boolean
        Dim section As IAvSection


        For Each section In argSections
            'Section has a control that needs to be validated
            If Not section.IsDataValid Then
                ' Exit Function returns the default False at the first invalid section; an empty
                ' list reaches True.
                Exit Function
            End If

        Next

        ValidateSections = True

    End Function

    Private Sub SectionChanged(ByVal sender As Object)
        Dim section = DirectCast(sender, AvSectionControl)
        ClearSelection()
        section.Selected = True
        Me.AVControlPanel.Controls.Clear()
        Dim userControl As Control = DirectCast(section.Tag, IAvSection).GetUserControl()
        userControl.Dock = DockStyle.Fill
        userControl.Enabled = section.IsActive
        Me.AVControlPanel.Controls.Add(userControl)
        ' Removing before adding leaves exactly one subscription for this section.
        RemoveHandler section.OnControlTapped, AddressOf SectionChanged
        AddHandler section.OnControlTapped, AddressOf SectionChanged
        GC.Collect()
    End Sub

    Private Sub HandleActiveChanged(ByVal sender As Object)
        Dim section = DirectCast(sender, AvSectionControl)
        ' Enabled is only updated when this section's user control is the one currently shown in
        ' the panel.
        If Me.AVControlPanel.Controls.Count > 0 AndAlso DirectCast(section.Tag, IAvSection).GetUserControl().Equals(Me.AVControlPanel.Controls(0)) Then
            DirectCast(section.Tag, IAvSection).GetUserControl().Enabled = section.IsActive
        End If

        Dim active As Boolean = section.IsActive
        ' Stores the new state on the section model so a later Save persists it.
        DirectCast(DirectCast(sender, AvSectionControl).Tag, IAvSection).SetActive(active)
        _hasChangedValue = True
    End Sub

    Private Sub Save()
        Try

            Dim infoToSave As New List(Of IAvTemplate)()


            ' Checks every template in the combo box, not just the selected one; one invalid
            ' section aborts before anything is saved, leaving the flag set.
            For Each template As DevExpress.XtraEditors.Controls.ImageComboBoxItem In Me.AvSolutionComboBox.Properties.Items
                Dim selectedTemplate = DirectCast(template.Value, EvvaLin.Interfaces.IAvTemplate)

                'validate section data before saving
                If Not ValidateSections(selectedTemplate.GetSections()) Then
                    Exit Sub
                End If

                infoToSave.Add(selectedTemplate)
            Next

            For Each template In infoToSave
                ' Save template info
                template.TemplateName = "Default"
                template.TemplateId = 0
                template.Save()
            Next

            MessageBox.Show("Default Antivirus policy template saved")
            _hasChangedValue = False

        Catch ex As Exception
            ' On any exception, including one partway through the save loop, the flag stays set,
            ' so closing the form prompts again.
            LogEvent(String.Format("Error saving main policy template {0} : {1}", 0, ex.Message))
            MessageBox.Show("Error saving policy Template")
        End Try
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Save()
        Exit Sub
    End Sub
End Class
