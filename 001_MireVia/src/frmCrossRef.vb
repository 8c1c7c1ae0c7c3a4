''' <summary>
''' Shows the rows of a named database table in one list view. The rows are filtered to computers
''' related to a given computer and, for autostart entries, to the definition picked in the calling
''' list view. displayData builds the SELECT and takes the column headers from the table's column
''' listing. Each row becomes an item, with its remaining fields as subitems. Clicking a header
''' sorts by that column, and F1, F6 and F8 open help or close the form.
''' </summary>
Public Class frmCrossRef

    Public Sub New()
        InitializeComponent()
        Me.KeyPreview = True
    End Sub

    Public Sub displayData(ByVal sender As Object, ByVal computerID As Integer, ByVal table As String, ByVal scope As Integer)
        Dim objdb As db = objdbfrm
        Dim resourceID As String = ""
        If TypeOf sender Is ListView Then
            Dim lvw As ListView = CType(sender, ListView)
            If table = "autostartup" Then
                ' Backslashes and single quotes in the selected name are doubled so it fits inside
                ' the quoted literal; a selected item must exist or SelectedItems(0) throws.
                resourceID = objdb.GetValue("select AutoDefID from autostartupdefs where Name = '" & lvw.SelectedItems(0).Text.Replace("\", "\\").Replace("'", "''") & "'", "-9999")
            ElseIf table = "processes" Then
            End If
            objdb.SQLString = "select * from " & table
            Dim machineIDs As String
            Dim groupIDs As String
            Select Case scope
                Case 0
                    machineIDs = getComputerIDs(computerID, 0, objdb)
                    objdb.SQLString &= " where ComputerID in (" & machineIDs.TrimEnd(","c) & ")"
                Case 1
                    groupIDs = getComputerIDs(computerID, 1, objdb)
                    objdb.SQLString &= " where ComputerID in (" & groupIDs.TrimEnd(","c) & ")"
                Case 2
            End Select

            If table = "autostartup" Then
                If scope < 2 Then objdb.SQLString &= " and AutoDefID = " & resourceID Else objdb.SQLString &= " where AutoDefID = " & resourceID
            End If
            objdb.SQLString &= " order by Name, ComputerID"

            Dim lvs As ListViewState = PrepareListView(lstCrossRef)
            Dim _sql As String = "show columns from " & table
            Dim _cols As New ArrayList
            _cols = objdb.GetValues(_sql)
            ' Headers follow the table's column order, which matches select *, so each subitem
            ' sits under its own header.
            For i As Integer = 0 To _cols.Count - 1
                Me.lstCrossRef.Columns.Add(_cols(i).ToString, 20, HorizontalAlignment.Left)
            Next
            Dim _ds As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
            If Not _ds Is Nothing AndAlso _ds.Tables(0).Rows.Count > 0 Then
                For Each _row As DataRow In _ds.Tables(0).Rows
                    With Me.lstCrossRef.Items.Add(_row.Item(0).ToString)
                        For i As Integer = 1 To _ds.Tables(0).Columns.Count - 1
                            .SubItems.Add(_row.Item(i).ToString)
                        Next
                    End With
                Next
            End If
            ' If the query returned Nothing, Dispose throws and the empty Catch swallows it.
            Try
                _ds.Dispose()
            Catch
            End Try
            _ds = Nothing
            FinishListView(lvs, True)
            lvs = Nothing
            _sql = Nothing
            _cols = Nothing
            lvw = Nothing
        End If
        objdb = Nothing
    End Sub

    Private Sub lstCrossRef_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstCrossRef.ColumnClick
        Dim lvw As ListView = CType(sender, ListView)
        ' A new comparer makes the list re-sort at once by the clicked column index.
        lvw.ListViewItemSorter = New ListViewItemComparer(e.Column)
        lvw = Nothing
    End Sub

    Private Sub frmAlerts_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Other keys are ignored, and any error from help or closing is swallowed.
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F8
                    Me.Close()
                Case Keys.F6
                    Me.Close()
                Case Else
            End Select
        Catch
        End Try
    End Sub
End Class
