' Shows a grid for editing a dictionary that maps culture codes to override text, and writes the
' edited rows back into unsavedOverrideValues for the caller to read once DialogResult is OK. Load
' fills the code combo column from the system's cultures and splits each stored value into the
' grid's columns. Save rebuilds the dictionary in grid row order, so reordering rows with drag and
' drop or the move buttons changes the saved order. The loading flag keeps change detection quiet
' while Load fills the grid, and the changes flag decides whether Cancel asks before closing.
Imports System.Globalization

Public Class AdvancedMonitorOptionsDialog
    ''' <summary>
    ''' When True, each row holds three values that Save joins as "Normal|Warning|Error"; when
    ''' False, only the first value column is shown and saved.
    ''' </summary>
    Private stateBased As Boolean = False
    ''' <summary>
    ''' Starts True so that cell events raised while Load adds rows neither mark changes nor enable
    ''' Save.
    ''' </summary>
    Private loading As Boolean = True
    Private changes As Boolean = False
    Private availableCodes As List(Of String)
    ''' <summary>
    ''' Copied from the caller's dictionary in the constructor, then cleared and refilled by Save.
    ''' </summary>
    Public unsavedOverrideValues As Dictionary(Of String, String)
    ''' <summary>
    ''' Maps a culture code such as "en-US" to the text shown in the combo column, "code : display
    ''' name".
    ''' </summary>
    Private cultureCodeList As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Private duplicateWarningList As New List(Of String)
    ''' <summary>
    ''' Used as the loop variable in Load.
    ''' </summary>
    Private pair As KeyValuePair(Of String, String)
    Private tTip As ToolTip
    ''' <summary>
    ''' Row index under the pointer at the last mouse press; DragDrop removes the row at this index.
    ''' </summary>
    Private fromIndex As Integer
    Private dragIndex As Integer
    Private dragRect As Rectangle

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler LanguageValuesDV.MouseDown, AddressOf DataGridView1_MouseDown

    End Sub


    Public Sub New(ByVal loadedOverrideValues As Dictionary(Of String, String), ByVal wording As String, ByVal sb As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        unsavedOverrideValues = New Dictionary(Of String, String)(loadedOverrideValues)
        InstructLabel.Text = wording
        stateBased = sb
        AddHandler LanguageValuesDV.MouseDown, AddressOf DataGridView1_MouseDown

    End Sub

    Private Sub AdvancedMonitorOptionsDialog_Load() Handles Me.Load
        loading = True
        SaveBtn.Enabled = False
        ' Each entry has the form "code : name", so splitting on ":" and trimming gives the code
        ' used as the key.
        availableCodes = GetListOfCultureCodes()
 
        For Each cc As String In availableCodes
            Dim ccarr() As String = cc.ToString().Split(":"c)
            ' Several cultures can give the same specific code, and the list is sorted, so the
            ' first sorted entry wins. For example, neutral "en" yields "en-US : English", which
            ' sorts before "en-US : English (United States)" and is the one kept.
            If Not cultureCodeList.ContainsKey(ccarr(0).Trim) Then
                ' Skips entries whose code part is blank, such as one from a culture with an empty
                ' name.
                If ccarr(0).Trim = "" Then Continue For
                cultureCodeList.Add(ccarr(0).Trim(), cc.ToString())
            End If
        Next

        ' The combo shows the full "code : name" text but stores only the code as the cell value,
        ' which Save uses as the dictionary key.
        Me.CultureCodeHeader.DisplayMember = "Value"
        Me.CultureCodeHeader.ValueMember = "Key"
        Me.CultureCodeHeader.DataSource = New BindingSource(cultureCodeList, Nothing)

        ' The header text and column visibility follow the mode chosen in the constructor.
        If stateBased Then
            Me.OverrideValue1Header.HeaderText = "Normal State"
        Else
            Me.OverrideValue1Header.HeaderText = "Override Value"
            Me.OverrideValue2Header.Visible = False
            Me.OverrideValue3Header.Visible = False
        End If

        For Each pair In unsavedOverrideValues
            Dim arr() As String = Split(pair.Value, "|")
            Dim ubound As Integer = arr.GetUpperBound(0)
            If ubound = 2 Then
                ' The three-part form "Normal|Warning|Error" written by Save fills the columns in order.
                Me.LanguageValuesDV.Rows.Add(pair.Key, arr(0), arr(1), arr(2))
            ElseIf ubound > 0 Then
                ' Otherwise, with more than one "|" part, the cells take parts 1, 3 and 5, so such a value
                ' needs at least six parts, e.g. "a|N|b|W|c|E" fills Normal=N, Warning=W, Error=E.
                Me.LanguageValuesDV.Rows.Add(pair.Key, arr(1), arr(3), arr(5))
            Else
                ' A value with no "|" fills only the first value column.
                Me.LanguageValuesDV.Rows.Add(pair.Key, arr(0))
            End If
        Next

        refreshToolTips()

        loading = False

    End Sub

    Private Sub refreshToolTips()

        Dim refreshToolTipsDialog As AdvancedMonitorOptionsDialog = Me

        ' A new ToolTip is created on every call and is configured only when the ShowToolTips
        ' setting is on.
        tTip = New ToolTip
        If CBool(objConfig.Windows("ShowToolTips")) Then
            tTip.RemoveAll()
            tTip.InitialDelay = 1000
            tTip.ReshowDelay = 1000
            SetupToolTip(tTip, "", modToolTips.ToolTipType.Default)
            tTip.ToolTipIcon = ToolTipIcon.None

            tTip.SetToolTip(refreshToolTipsDialog.MoveDownBtn, Justify("Move override down the list to change which partial match is used first.", 30))
            tTip.SetToolTip(refreshToolTipsDialog.MoveUpBtn, Justify("Move override up the list to change which partial match is used first.", 30))

        End If

    End Sub

    Private Function GetListOfCultureCodes() As List(Of String)

        availableCodes = New List(Of String)()

        Dim specificCultureName As String

        ' Each culture is turned into its specific form, so a neutral culture appears under a
        ' regional code.
        For Each culture As CultureInfo In CultureInfo.GetCultures(CultureTypes.AllCultures)
            Try
                specificCultureName = System.Globalization.CultureInfo.CreateSpecificCulture(culture.Name).Name
                availableCodes.Add(String.Format("{0} : {1}", specificCultureName, culture.DisplayName))
            Catch ex As Exception
                ' do nothing
            End Try
        Next

        ' Sorting puts entries in code order, which Load relies on when keeping the first entry
        ' for each code.
        availableCodes.Sort()

        Return availableCodes

    End Function

    Private Sub DeleteBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteBtn.Click
        Dim deleteMess As String = ""
        ' A selected row is required, so selecting single cells alone gives the message instead of
        ' a delete.
        If LanguageValuesDV.SelectedRows.Count = 1 Then
            deleteMess = "Are you sure you want to delete this record?"
        ElseIf LanguageValuesDV.SelectedRows.Count > 1 Then
            deleteMess = String.Format("Are you sure you want to delete these {0} records?", LanguageValuesDV.SelectedRows.Count)
        Else
            MessageBox.Show("Please select a full row before attempting a delete action.")
            Return
        End If

        Dim result As DialogResult = MessageBox.Show(String.Format("{0}", deleteMess), "Delete?", MessageBoxButtons.YesNo)
        If (result = DialogResult.No) Then
            Return
        End If

        For Each Row As System.Windows.Forms.DataGridViewRow In LanguageValuesDV.SelectedRows
            ' The grid's new row cannot be removed, so it is passed over even when selected.
            If Row.IsNewRow Then Continue For
            LanguageValuesDV.Rows.Remove(Row)
        Next
        changes = True
        SaveBtn.Enabled = True
    End Sub

    Private Sub SaveBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveBtn.Click
        ' The dictionary is rebuilt from scratch, so rows added in grid order define the saved
        ' order.
        unsavedOverrideValues.Clear()
        duplicateWarningList.Clear()

        For Each Row As System.Windows.Forms.DataGridViewRow In LanguageValuesDV.Rows
            If Row.IsNewRow Then Continue For
            ' FormattedValue is the display text, so two rows showing the same culture are caught
            ' even before the null checks below.
            If duplicateWarningList.Contains(Row.Cells(0).FormattedValue.ToString()) Then
                MessageBox.Show("Duplicate country codes are not accepted, please check your values and attempt to save again.")
                Return
            End If
            duplicateWarningList.Add(Row.Cells(0).FormattedValue.ToString())
            If stateBased Then
                If Not Row.Cells(0).Value Is Nothing AndAlso Not Row.Cells(1).Value Is Nothing AndAlso Not Row.Cells(2).Value Is Nothing AndAlso Not Row.Cells(3).Value Is Nothing Then
                    unsavedOverrideValues.Add(Row.Cells(0).Value.ToString(), String.Format("{0}|{1}|{2}", Row.Cells(1).Value.ToString(), Row.Cells(2).Value.ToString(), Row.Cells(3).Value.ToString()))
                Else
                    ' The question is asked once for each incomplete row; Yes skips that row, No
                    ' stops and leaves the dialog open.
                    Dim result As DialogResult = MessageBox.Show("One or more rows are missing items, these rows will not be saved.  Do you wish to continue?", "Missing Values!", MessageBoxButtons.YesNo)
                    If (result = DialogResult.Yes) Then
                        Continue For
                    Else
                        Return
                    End If
                End If
            Else
                If Not Row.Cells(0).Value Is Nothing AndAlso Not Row.Cells(1).Value Is Nothing Then
                    unsavedOverrideValues.Add(Row.Cells(0).Value.ToString(), Row.Cells(1).Value.ToString())
                Else
                    Dim result As DialogResult = MessageBox.Show("One or more rows are missing items, these rows will not be saved.  Do you wish to continue?", "Missing Values!", MessageBoxButtons.YesNo)
                    If (result = DialogResult.Yes) Then
                        Continue For
                    Else
                        Return
                    End If
                End If
            End If
        Next
        ' Setting DialogResult closes a modal dialog and tells the caller to read
        ' unsavedOverrideValues.
        Me.DialogResult = DialogResult.OK
        SaveBtn.Enabled = False
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelBtn.Click
        ' Only delete, reorder and changed cell values set changes, so an edit that was started
        ' but never changed a value closes without asking.
        If (changes) Then
            Dim result As DialogResult = MessageBox.Show("You have unsaved changes are you sure you wish to exit?", "Delete?", MessageBoxButtons.YesNo)
            If (result = DialogResult.No) Then
                Return
            End If
        End If
        Me.Close()
    End Sub

    Private Sub DetectChanges(ByVal sender As Object, ByVal e As EventArgs) Handles LanguageValuesDV.CellValueChanged
        If (Not loading) Then
            changes = True
            SaveBtn.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enables Save as soon as an edit begins but does not set changes.
    ''' </summary>
    Private Sub DetectChanges2(ByVal sender As Object, ByVal e As EventArgs) Handles LanguageValuesDV.CellBeginEdit
        If (Not loading) Then
            SaveBtn.Enabled = True
        End If
    End Sub

    Private Sub LanguageValuesDV_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LanguageValuesDV.DragDrop
        Const moveType As DragDropEffects = DragDropEffects.Move

        Dim clientPoint As System.Drawing.Point = LanguageValuesDV.PointToClient(New System.Drawing.Point(e.X, e.Y))
        ' RowIndex is -1 when the drop point is not over a row, for example below the last row.
        dragIndex = LanguageValuesDV.HitTest(clientPoint.X, clientPoint.Y).RowIndex

        If e.Effect = moveType Then

            Dim moveRow As DataGridViewRow = DirectCast(e.Data.GetData(GetType(DataGridViewRow)), System.Windows.Forms.DataGridViewRow)

            ' If we're moving the row that is in our last (new row) drop location,
            ' don't even try to add it back in!
            If moveRow Is Nothing OrElse moveRow.IsNewRow Then Return

            ' Update the drag index to account for the removal
            ' at the moment of dropping the row into the gridview
            If dragIndex < 0 Then
                ' RowCount - 2 is the last row before the new row; with five rows including the
                ' new row, a drop below them lands at index 3.
                dragIndex = LanguageValuesDV.RowCount - 2
            End If

            ' Ensure the row can't be added after the new row row
            If dragIndex > LanguageValuesDV.RowCount - 2 Then
                dragIndex = LanguageValuesDV.RowCount - 2
            End If

            ' fromIndex comes from the mouse press that started the drag; Insert then uses
            ' dragIndex against the list after removal.
            LanguageValuesDV.Rows.RemoveAt(fromIndex)
            LanguageValuesDV.Rows.Insert(dragIndex, moveRow)
            changes = True
            SaveBtn.Enabled = True
        End If
    End Sub

    Private Sub LanguageValuesDV_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LanguageValuesDV.DragOver
        ' Every drag over the grid is offered as a move, which DragDrop checks before moving
        ' anything.
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Remembers the row under the left button (fromIndex) and the drag box around the point; a
    ''' press outside the rows clears the box, so no drag starts.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' This handler is attached in both constructors rather than with Handles.
        fromIndex = LanguageValuesDV.HitTest(e.X, e.Y).RowIndex
        If fromIndex > -1 AndAlso (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            Dim dragSize As Size = SystemInformation.DragSize
            dragRect = New Rectangle(New Point(e.X - dragSize.Width \ 2, e.Y - dragSize.Height \ 2), dragSize)
        Else
            dragRect = Rectangle.Empty
        End If
    End Sub

    Private Sub LanguageValuesDV_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LanguageValuesDV.MouseMove

        ' A drag starts only while the left button is held and the pointer has left the system
        ' drag box around the press point, so small moves during a click do not start a drag.
        If (e.Button And MouseButtons.Left) = MouseButtons.Left AndAlso Not dragRect = Rectangle.Empty AndAlso Not dragRect.Contains(e.X, e.Y) Then
            LanguageValuesDV.DoDragDrop(LanguageValuesDV.Rows(fromIndex), DragDropEffects.Move)
        End If

    End Sub

    Private Sub MoveDownBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveDownBtn.Click
        ' The move uses the row of the first selected cell, not the first selected row.
        If (LanguageValuesDV.RowCount > 0) Then
            If (LanguageValuesDV.SelectedRows.Count > 0) Then
                If LanguageValuesDV.SelectedRows(0).IsNewRow Then Return
                Dim totalRows As Integer = LanguageValuesDV.Rows.Count
                Dim rowToMove As Integer = LanguageValuesDV.SelectedCells(0).OwningRow.Index
                ' totalRows - 2 is the last real row because the new row is last; with four rows,
                ' index 2 cannot move down.
                If (rowToMove = totalRows - 2) Then
                    Return
                End If
                With LanguageValuesDV.Rows
                    ' Moving down is done by taking the row below and reinserting it at the
                    ' selected row's index, which swaps the two rows.
                    Dim selectedRow As DataGridViewRow = .Item(rowToMove + 1)
                    .Remove(selectedRow)
                    selectedRow.Frozen = False
                    .Insert(rowToMove, selectedRow)
                End With
                LanguageValuesDV.ClearSelection()
                ' The selection follows the moved row to its new index.
                LanguageValuesDV.Rows(rowToMove + 1).Selected = True
                changes = True
                SaveBtn.Enabled = True
            Else
                MessageBox.Show("Please select a full row before attempting a move action.")
            End If
        End If
    End Sub


    Private Sub MoveUpBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveUpBtn.Click
        If (LanguageValuesDV.RowCount > 0) Then
            If (LanguageValuesDV.SelectedRows.Count > 0) Then
                If LanguageValuesDV.SelectedRows(0).IsNewRow Then Return
                Dim totalRows As Integer = LanguageValuesDV.Rows.Count
                Dim rowToMove As Integer = LanguageValuesDV.SelectedCells(0).OwningRow.Index
                ' Row 0 is already at the top.
                If (rowToMove = 0) Then
                    Return
                End If
                With LanguageValuesDV.Rows
                    ' The row above is removed, which shifts the selected row up to rowToMove - 1,
                    ' and is reinserted at rowToMove below it.
                    Dim selectedRow As DataGridViewRow = .Item(rowToMove - 1)
                    .Remove(selectedRow)
                    selectedRow.Frozen = False
                    .Insert(rowToMove, selectedRow)
                End With
                LanguageValuesDV.ClearSelection()
                ' The selection follows the moved row to its new index.
                LanguageValuesDV.Rows(rowToMove - 1).Selected = True
                changes = True
                SaveBtn.Enabled = True
            Else
                MessageBox.Show("Please select a full row before attempting a move action.")
            End If
        End If
    End Sub
End Class
