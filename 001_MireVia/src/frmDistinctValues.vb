' Lets the user search the distinct values of one column, pick some of them, and write the picks
' back to the caller. The constructor stores the table, column, target object and cell index, and
' Load closes the form at once if the table or column is empty. The search button queries the
' distinct matches into ListBox1. The move buttons and double clicks shift single items between
' ListBox1 and ListBox2. Done joins ListBox2's items with commas into either a frmDataMine grid
' cell or a TextBox, then closes.
Imports EvvaLinCommon

Public Class frmDistinctValues
    Private sTable As String
    Private sField As String
    Private oform As Object
    Private i As Integer

    ''' <summary>
    ''' frm decides where cmdDone writes the result, and index is the cell column used only when frm
    ''' is a frmDataMine.
    ''' </summary>
    Public Sub New(ByVal frm As Object, ByVal table As String, ByVal [field] As String, ByVal index As Integer)

        sTable = table
        sField = [field]
        oform = frm
        i = index

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The empty first branch does nothing when both values are set; if either is empty the
        ' form closes before any search can run.
        If sTable <> "" And sField <> "" Then
        Else
            Me.Close()
        End If
    End Sub

    Private Sub txtSearch_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyUp
        Try
            ' Pressing Enter in the search box runs the same search as clicking Button1.
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                Button1.PerformClick()
            End If
        Catch
        End Try
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dbfrm As db = objdbfrm

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ListBox1.BeginUpdate()
        Try
            ListBox1.Items.Clear()

            Dim d As DataSet
            ' Only a single table name builds a query here; with a comma-separated list, whatever
            ' dbfrm.SQLString already holds is executed instead.
            Dim sTables As String() = sTable.Split(","c)
            If sTables.Length = 1 Then
                Dim SQL As String = ""
                ' The search text is trimmed and escaped before it is wrapped in wildcards, e.g.
                ' table clients, field name and text " ab " give Select distinct `name` from
                ' clients where `name` like '%ab%'; an empty search gives '%%' and lists every
                ' non-null value.
                SQL += "Select distinct `" + sField + "` from " + sTable + " where `" + sField + "` like '%" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(Trim(txtSearch.Text)) + "%'"
                ' For each reporting permission the user lacks, ClientWhere's "and" clause is
                ' appended for the matching table names, which are compared without regard to
                ' case.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reporting_Access_Clients_List) Then
                    If sTable.ToUpper = "CLIENTS" OrElse sTable.ToLower = "v_extradataclients" OrElse sTable.ToUpper = "TICKETS" Then
                        SQL += ClientWhere("and", False, sTable, False, Nothing)
                    End If
                End If
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reporting_Access_Extra_Data_Location) Then
                    If sTable.ToUpper = "LOCATIONS" OrElse sTable.ToLower = "v_extradatalocations" Then
                        SQL += ClientWhere("and", False, sTable, False, Nothing)
                    End If
                End If
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reporting_Access_Extra_Data_Computers) Then
                    If sTable.ToUpper = "COMPUTERS" OrElse sTable.ToLower = "v_extradatacomputers" OrElse sTable.ToLower = "agentcomputerdata" Then
                        SQL += ClientWhere("and", False, sTable, False, Nothing)
                    End If
                End If
                ' The sort comes after every filter so that it closes the statement.
                SQL += " order by `" + sField + "` ASC"
                dbfrm.SQLString = SQL
            End If
            d = dbfrm.ExecuteDataTable(dbfrm.SQLString)
            If Not d Is Nothing Then
                If d.Tables(0).Rows.Count > 0 Then
                    For Each row2 As DataRow In d.Tables(0).Rows
                        ' A null value is listed as an empty string so the row still appears.
                        If Not row2.IsNull(0) Then
                            ListBox1.Items.Add(CStr(row2(0)))
                        Else
                            ListBox1.Items.Add("")
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' EndUpdate runs in Finally so the list redraws even when the query fails.
            ListBox1.EndUpdate()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdMoveRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveRight.Click
        Dim item As Object
        Try
            ' Only the single SelectedItem moves: it is added to the other list first, then
            ' removed here by index.
            If ListBox1.SelectedItems.Count > 0 Then
                item = ListBox1.SelectedItem
                ListBox2.Items.Add(item)
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdMoveLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveLeft.Click
        Dim item As Object
        Try
            If ListBox2.SelectedItems.Count > 0 Then
                item = ListBox2.SelectedItem
                ListBox1.Items.Add(item)
                ListBox2.Items.RemoveAt(ListBox2.SelectedIndex)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch
        End Try
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Try
            ' The target cell is cleared, then filled with the values joined by commas, with any
            ' comma inside a value changed to ";;", so "a,b" and "c" give "a;;b,c".
            If TypeOf oform Is frmDataMine Then
                Dim frm2 As frmDataMine
                frm2 = oform
                frm2.table.SelectedItems(0).Cells(i).Text = ""
                For Each obj As String In ListBox2.Items
                    obj = obj.Replace(",", ";;")
                    If frm2.table.SelectedItems(0).Cells(i).Text = "" Then
                        frm2.table.SelectedItems(0).Cells(i).Text = obj
                    Else
                        frm2.table.SelectedItems(0).Cells(i).Text += "," + obj
                    End If
                Next
            ElseIf TypeOf oform Is TextBox Then
                Dim frm2 As TextBox
                frm2 = oform
                frm2.Text = ""
                For Each obj As String In ListBox2.Items
                    If frm2.Text = "" Then
                        frm2.Text = CheckString(obj, "'", True)
                    Else
                        frm2.Text += "," & CheckString(obj, "'", True)
                    End If
                Next
            End If
            ' The form closes only when writing back succeeds; any exception is swallowed and
            ' leaves it open.
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A double click on either list reuses the matching move button.
    ''' </summary>
    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.DoubleClick
        Try
            cmdMoveLeft.PerformClick()
        Catch
        End Try
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Try
            cmdMoveRight.PerformClick()
        Catch
        End Try
    End Sub

    Private Sub MEKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' F1 opens help keyed by this form's name; F6 and F7 both close the form.
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F7
                    Me.Close()
                Case Keys.F6
                    Me.Close()
            End Select
        Catch
        End Try
    End Sub

End Class
