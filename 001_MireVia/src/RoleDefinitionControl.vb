' A WinForms user control for listing, adding, editing, deleting and exporting role definitions,
' backed by RoleDefinitionControlViewModel, which holds the shared state: the loaded
' RoleDefinitions, the Searches list and the SelectedRole being edited. OnLoad pulls data through
' the model and fills the grid and every combo box. Double-clicking a row puts that role into
' SelectedRole and the fields; Add/Save validates, writes the fields back into SelectedRole, asks
' the model to save, then clears and reloads. The combo boxes must be filled before
' LoadDefFromFields runs, because it casts their selected items.
Imports DevExpress.XtraEditors
Imports System.IO

Public Class RoleDefinitionControl
    ''' <summary>
    ''' Wraps a comparator enum value so the combo box shows a readable label through ToString,
    ''' while LoadDefFromFields reads the enum back from Type.
    ''' </summary>
    Private Class RoleComparisonDataHolder
        Public Sub New(argType As clsRoleDefinition.RoleComparors)
            Type = argType
        End Sub
        Public Property Type As clsRoleDefinition.RoleComparors
        Public ReadOnly Property Name As String
            Get
                Select Case Type
                    Case clsRoleDefinition.RoleComparors.Contains
                        Return "Contains"
                    Case clsRoleDefinition.RoleComparors.Equals
                        Return "Equals"
                    Case clsRoleDefinition.RoleComparors.Exists
                        Return "Exists"
                    Case clsRoleDefinition.RoleComparors.NotExists
                        Return "Not Exists"
                    Case clsRoleDefinition.RoleComparors.RegexMatch
                        Return "Regex Match"
                    Case clsRoleDefinition.RoleComparors.NotEquals
                        Return "Not Equals"
                    ' Any enum value not listed above shows as a blank entry in the combo box.
                    Case Else
                        Return ""
                End Select
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' Shared by every method here; SelectedRole is the object that the next save writes into.
    ''' </summary>
    Dim model As RoleDefinitionControlViewModel

    Public Sub New(ByVal argDb As db)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        model = New RoleDefinitionControlViewModel(argDb)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' RefreshData runs first so that model.RoleDefinitions is loaded before the parent combo
        ' reads it; the later LoadParentRoleComboBox call rebuilds that list with the placeholder
        ' selected.
        RefreshData()
        LoadComparisonCombo()
        LoadTypeSubTypeComboBoxes()
        LoadParentRoleComboBox()
        LoadSearchCombo()
        LoadOsTypeComboBox()

    End Sub

    Private Sub LoadSearchCombo()


        SearchComboBox.Properties.Items.Clear()


        ' Id 0 marks a remote definition; SearchComboBox_SelectedIndexChanged enables the
        ' detection fields only for Id 0, and AreFieldsValid requires a detection string only at
        ' index 0.
        SearchComboBox.Properties.Items.Add(New clsGenericDataHolder() With {.Id = 0, .Name = "--Remote Definition--"})


        SearchComboBox.Properties.Items.AddRange(model.Searches)


        SearchComboBox.SelectedIndex = 0

    End Sub

    Private Sub LoadTypeSubTypeComboBoxes()
        ' Items are appended without clearing, which suits the single call from OnLoad.
        TypeComboBox.Properties.Items.AddRange(model.GetPreviousTypes())
        SubTypeComboBox.Properties.Items.AddRange(model.GetPreviousSubTypes())
    End Sub


    ''' <summary>
    ''' With an empty GUID, or one matching no role, the "None Selected" placeholder stays selected.
    ''' That placeholder is a clsRoleDefinition with only RoleName set, so its GUID is what
    ''' LoadDefFromFields saves as ParentRole when no parent is chosen.
    ''' </summary>
    Private Sub LoadParentRoleComboBox(Optional GUID As String = "")
        ParentRoleDefinitionComboBox.Properties.Items.Clear()

        'load first blank item, covers none selected
        ParentRoleDefinitionComboBox.Properties.Items.Add(New clsRoleDefinition() With {.RoleName = "None Selected"})

        ParentRoleDefinitionComboBox.Properties.Items.AddRange(model.RoleDefinitions)

        ParentRoleDefinitionComboBox.SelectedIndex = 0

        If (GUID <> "") Then
            ' Each item can be cast to clsRoleDefinition because this method adds only that type.
            For Each RD As clsRoleDefinition In ParentRoleDefinitionComboBox.Properties.Items
                If (RD.GUID = GUID) Then
                    ParentRoleDefinitionComboBox.SelectedItem = RD
                    Return
                End If
            Next
        End If

    End Sub

    Private Sub ClearFields()
        'Clear the fields
        model.SelectedRole = New clsRoleDefinition
        LoadFieldsFromDef(model.SelectedRole)

    End Sub

    Private Sub LoadSearchComboValue(argSearchId As Integer)
        ' If no item has the given id, the current selection is left unchanged.
        For Each grow As clsGenericDataHolder In SearchComboBox.Properties.Items
            If (grow.Id = argSearchId) Then
                SearchComboBox.SelectedItem = grow
                Return
            End If
        Next
    End Sub

    Private Sub LoadComparisonCombo(Optional ByVal comparison As clsRoleDefinition.RoleComparors = clsRoleDefinition.RoleComparors.Contains)
        ' Items are added in the same order as the indices in the Select Case below, for example
        ' RegexMatch is item 4. If the order changes, the wrong comparator is selected.
        ComparisonComboBox.Properties.Items.Clear()


        'Contains
        ComparisonComboBox.Properties.Items.Add(New RoleComparisonDataHolder(clsRoleDefinition.RoleComparors.Contains))
        'Equals
        ComparisonComboBox.Properties.Items.Add(New RoleComparisonDataHolder(clsRoleDefinition.RoleComparors.Equals))
        'Exists
        ComparisonComboBox.Properties.Items.Add(New RoleComparisonDataHolder(clsRoleDefinition.RoleComparors.Exists))
        'Not Exists
        ComparisonComboBox.Properties.Items.Add(New RoleComparisonDataHolder(clsRoleDefinition.RoleComparors.NotExists))
        'RegexMatch
        ComparisonComboBox.Properties.Items.Add(New RoleComparisonDataHolder(clsRoleDefinition.RoleComparors.RegexMatch))
        'Not Equals
        ComparisonComboBox.Properties.Items.Add(New RoleComparisonDataHolder(clsRoleDefinition.RoleComparors.NotEquals))

        ' A value not handled here leaves nothing selected after the Clear, and LoadDefFromFields
        ' would then fail on the cast of SelectedItem.
        Select Case comparison
            Case clsRoleDefinition.RoleComparors.Contains
                ComparisonComboBox.SelectedIndex = 0
            Case clsRoleDefinition.RoleComparors.Equals
                ComparisonComboBox.SelectedIndex = 1
            Case clsRoleDefinition.RoleComparors.Exists
                ComparisonComboBox.SelectedIndex = 2
            Case clsRoleDefinition.RoleComparors.NotExists
                ComparisonComboBox.SelectedIndex = 3
            Case clsRoleDefinition.RoleComparors.RegexMatch
                ComparisonComboBox.SelectedIndex = 4
            Case clsRoleDefinition.RoleComparors.NotEquals
                ComparisonComboBox.SelectedIndex = 5
        End Select

    End Sub

    Private Sub AddOsType(ByVal osTypeId As Integer)
        ' Pairs the numeric id with its text from clsRoleDefinition.DescribeOsType.
        ComboBoxOs.Properties.Items.Add(New modUtil.SimpleDataHolder(osTypeId, clsRoleDefinition.DescribeOsType(osTypeId)))

    End Sub

    Private Sub LoadOsTypeComboBox(Optional ByVal currentOsType As Integer = 0)
        ComboBoxOs.Properties.Items.Clear()

        ' Ids 0 to 6 are added in order, so each item's index equals its OS type id;
        ' LoadDefFromFields relies on this when it saves SelectedIndex as OsType.
        AddOsType(0)
        AddOsType(1)
        AddOsType(2)
        AddOsType(3)
        AddOsType(4)
        AddOsType(5)
        AddOsType(6)

        ' An out-of-range value such as 9 leaves SelectedIndex at -1 after the Clear, and a later
        ' save would then store -1 as OsType.
        If (currentOsType >= 0 AndAlso currentOsType <= 6) Then
            Me.ComboBoxOs.SelectedIndex = currentOsType
        End If
    End Sub

    Private Sub LoadFieldsFromDef(ByVal argDef As clsRoleDefinition)
        Me.RoleTextBox.Text = argDef.RoleName
        Me.TypeComboBox.Text = argDef.Type
        Me.SubTypeComboBox.Text = argDef.SubType
        Me.DetectionString.Text = argDef.Detection
        Me.SerialNumberTextBox.Text = argDef.SerialNumber
        Me.ProductKeyTextBox.Text = argDef.ProductKey
        Me.ComparisonResultTextBox.Text = argDef.Result
        Me.IsSupportCheckBox.Checked = argDef.IsSupport

        ' Each combo is rebuilt or reselected to match the definition; the parent list is reloaded
        ' from model.RoleDefinitions each time.
        LoadComparisonCombo(argDef.Comparor)
        LoadParentRoleComboBox(argDef.ParentRole)
        LoadSearchComboValue(argDef.SearchId)
        LoadOsTypeComboBox(argDef.OsType)
    End Sub

    ''' <summary>
    ''' A Nothing argument gets a new definition. Otherwise the passed object is changed in place,
    ''' which for a role picked by double-click is the grid's own row object.
    ''' </summary>
    Private Function LoadDefFromFields(ByVal argDef As clsRoleDefinition) As clsRoleDefinition
        If argDef Is Nothing Then
            argDef = New clsRoleDefinition
        End If

        argDef.RoleName = Me.RoleTextBox.Text
        argDef.Type = Me.TypeComboBox.Text
        argDef.SubType = Me.SubTypeComboBox.Text
        argDef.Detection = Me.DetectionString.Text
        argDef.SerialNumber = Me.SerialNumberTextBox.Text
        argDef.ProductKey = Me.ProductKeyTextBox.Text
        argDef.Result = Me.ComparisonResultTextBox.Text
        ' If no comparator is selected, this line throws; AddSaveButton_Click catches it and
        ' reports a save error.
        argDef.Comparor = CType(Me.ComparisonComboBox.SelectedItem, RoleComparisonDataHolder).Type
        argDef.IsSupport = Me.IsSupportCheckBox.Checked
        argDef.SearchId = CType(Me.SearchComboBox.SelectedItem, clsGenericDataHolder).Id
        argDef.ParentRole = CType(Me.ParentRoleDefinitionComboBox.SelectedItem, clsRoleDefinition).GUID
        argDef.OsType = Me.ComboBoxOs.SelectedIndex
        Return argDef
    End Function

    Private Sub RefreshData()
        ' Any failure shows one generic message, and the grid keeps its previous data source if
        ' model.RefreshData throws.
        Try
            model.RefreshData()

            'Refresh the grid control
            RoleGridControl.DataSource = model.RoleDefinitions

            'Rebuild the parent list from the refreshed roles, keeping the current parent if it still exists
            Dim currentParent As clsRoleDefinition = TryCast(ParentRoleDefinitionComboBox.SelectedItem, clsRoleDefinition)
            ' For example, if parent X was selected and X's GUID is still among the refreshed
            ' roles, X is selected again; otherwise the placeholder is selected.
            LoadParentRoleComboBox(If(currentParent Is Nothing, "", currentParent.GUID))

            'Resize the grid
            Me.RoleDefinitionGridView.BestFitColumns()

        Catch ex As Exception
            MessageBox.Show("Error loading role definitions")
        End Try


    End Sub

    Private Function AreFieldsValid() As Boolean

        ' Checks run in order and stop at the first failure, showing one message and returning
        ' False.
        If (Me.RoleTextBox.Text = "") Then
            MessageBox.Show("Please fill in a role name")
            Return False
        End If

        If (Me.TypeComboBox.Text = "") Then
            MessageBox.Show("Please fill in a type")
            Return False
        End If

        If (Me.SubTypeComboBox.Text = "") Then
            MessageBox.Show("Please fill in a sub type")
            Return False
        End If


        If (Me.TypeComboBox.Text = "") Then
            MessageBox.Show("Please fill in a type")
            Return False
        End If

        'Generic detection is only required when using remote searches
        If Me.SearchComboBox.SelectedIndex = 0 AndAlso Me.DetectionString.Text = "" Then
            MessageBox.Show("Please fill in a detection string")
            Return False
        End If
        Return True
    End Function

#Region "UI Event Handlers"
    Private Sub ClearButton_Click(sender As Object, e As EventArgs) Handles ClearButton.Click
        ClearFields()
        AddSaveButton.Text = "Add"
    End Sub
    Private Sub AddSaveButton_Click(sender As Object, e As EventArgs) Handles AddSaveButton.Click

        Try
            'Parse the screen parameters into a new definition and pass it to the server with a save request
            If (Not AreFieldsValid()) Then Exit Sub
            ' The fields are copied into the current SelectedRole, either a row chosen by
            ' double-click or a new object from ClearFields, before the model is asked to save it.
            model.SelectedRole = LoadDefFromFields(model.SelectedRole)
            model.SaveRole()

            ClearFields()
        Catch ex As Exception

            MessageBox.Show("Error saving role definition")
            modUtil.LogEvent("Error saving role definition" & ex.Message)
        End Try

        ' This runs outside the Try, so the grid reloads whether or not the save succeeded; after
        ' a failure the fields are kept for another attempt.
        RefreshData()
    End Sub
    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click

        RefreshData()

    End Sub
    Private Sub ExportButton_Click(sender As Object, e As EventArgs) Handles ExportButton.Click

        ' Only the first selected row is exported.
        If (RoleDefinitionGridView.GetSelectedRows().Length = 0) Then
            MessageBox.Show("Please select a row to export")
            Return
        End If


        Dim row As clsRoleDefinition = CType(RoleDefinitionGridView.GetRow(RoleDefinitionGridView.GetSelectedRows()(0)), clsRoleDefinition)
        Try
            If ExportSelectedDefDialog.ShowDialog = DialogResult.OK Then
                Using outfile As New StreamWriter(ExportSelectedDefDialog.OpenFile)

                    ' Writes the text returned by the row's GetSQLInsert to the file chosen in the
                    ' dialog.
                    outfile.Write(row.GetSQLInsert)
                    outfile.Close()
                End Using

            End If
        Catch ex As Exception
            MessageBox.Show("Error exporting file")
            modUtil.LogEvent("Error exporting role definition file: " & ex.Message)
        End Try


    End Sub


#End Region

#Region "Grid Event Handlers"

    Private Sub HandleRowDoubleClick(sender As Object, e As EventArgs) Handles RoleDefinitionGridView.DoubleClick
        ' The first selected row becomes SelectedRole, and the button changes to "Save" to show
        ' that an existing role is being edited.
        If (RoleDefinitionGridView.GetSelectedRows().Length = 0) Then Exit Sub

        model.SelectedRole = CType(RoleDefinitionGridView.GetRow(RoleDefinitionGridView.GetSelectedRows()(0)), clsRoleDefinition)

        LoadFieldsFromDef(model.SelectedRole)
        AddSaveButton.Text = "Save"
    End Sub



#End Region


    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click

        If (RoleDefinitionGridView.GetSelectedRows().Length = 0) Then Exit Sub


        ' The first selected row is deleted through the model at once, and the data is then
        ' reloaded.
        Dim row As clsRoleDefinition = CType(RoleDefinitionGridView.GetRow(RoleDefinitionGridView.GetSelectedRows()(0)), clsRoleDefinition)
        model.DeleteRole(row)

        RefreshData()

    End Sub


    Private Sub SearchComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SearchComboBox.SelectedIndexChanged
        Dim selectedSearch As clsGenericDataHolder = CType(SearchComboBox.SelectedItem, clsGenericDataHolder)

        ' A search with Id 0 enables the remote-definition fields. Any other search, or no
        ' selection at all, disables them.
        If selectedSearch IsNot Nothing AndAlso selectedSearch.Id = 0 Then
            SerialNumberTextBox.Enabled = True
            DetectionString.Enabled = True
            ComparisonComboBox.Enabled = True
            ProductKeyTextBox.Enabled = True
            ComparisonResultTextBox.Enabled = True
            ComboBoxOs.Enabled = True

        Else
            SerialNumberTextBox.Enabled = False
            DetectionString.Enabled = False
            ComparisonComboBox.Enabled = False
            ProductKeyTextBox.Enabled = False
            ComparisonResultTextBox.Enabled = False
            ComboBoxOs.Enabled = False
        End If
    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles Label9.Click

    End Sub
End Class
