Imports System.IO
Imports System.Data.Odbc
Partial Public Class frmGetStarted
    Inherits System.Windows.Forms.Form

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Try
            If btnImport.Tag Is Nothing Then Return
            Me.Cursor = Cursors.WaitCursor
            Dim dsClients As DataSet
            If Path.GetExtension(btnImport.Tag.ToString()).ToLower() = ".csv" Then 'CSV Отдельная секция т.к. отличается от остальных 
                Dim Sep = txtFSep.Text.Trim()
                Dim Enc = txtFEnc.Text.Trim()
                Dim LineEnd = txtFLineEnd.Text.Trim()
                Dim sql = "INSERT IGNORE INTO Clients ("
                Dim index As Integer = 0
                For Each item As String In cbxAddress1.Items
                    If index > 0 Then
                        Select Case True
                            Case cbxAddress1.SelectedIndex = index
                                sql &= "Address1,"
                            Case cbxAddress2.SelectedIndex = index
                                sql &= "Address2,"
                            Case cbxCity.SelectedIndex = index
                                sql &= "City,"
                            Case cbxCompany.SelectedIndex = index
                                sql &= "Name,"
                            Case cbxCountry.SelectedIndex = index
                                sql &= "Country,"
                            Case cbxEmail.SelectedIndex = index
                                sql &= "Comment,"
                            Case cbxFax.SelectedIndex = index
                                sql &= "Fax,"
                            Case cbxFirstName.SelectedIndex = index
                                sql &= "Firstname,"
                            Case cbxLastName.SelectedIndex = index
                                sql &= "Lastname,"
                            Case cbxPhone.SelectedIndex = index
                                sql &= "Phone,"
                            Case cbxState.SelectedIndex = index
                                sql &= "State,"
                            Case cbxZip.SelectedIndex = index
                                sql &= "Zip,"
                            Case Else
                                sql &= ","
                        End Select
                    End If
                    index += 1
                Next
                sql = sql.TrimEnd(","c) & ") "
                ' Import leaves out a record it cannot store; the records are counted as the window
                ' counts them (the lines that are not empty, less the header).
                Dim Records As Integer = File.ReadAllLines(btnImport.Tag.ToString()).Count(Function(l) l.Trim() <> "") - 1
                Dim Stored As Integer = objdb.Import(sql, btnImport.Tag.ToString(), "", Nothing, If(Sep = "", ",", Sep))
                If Stored < Records Then MessageBox.Show((Records - Stored) & " of the file's " & Records & " records could not be stored.", Me.Text)
            ElseIf Path.GetExtension(btnImport.Tag.ToString()).ToLower() = ".xls" Then 'Excel Отдельная секция т.к. конструкция не похожа больше ни на что
                If File.Exists(btnImport.Tag.ToString()) Then
                    Dim objExcel As Object = Nothing
                    Dim objworksheet As Object = Nothing
                    Try
                        objExcel = CreateObject("Excel.Application")
                        objExcel.Visible = False
                        objExcel.DisplayAlerts = False
                        objExcel.Workbooks.Open(Environment.ExpandEnvironmentVariables(btnImport.Tag.ToString()))
                        Dim objWb As Object = objExcel.ActiveWorkbook
                        Dim objEnum As IEnumerator = objExcel.worksheets.getenumerator
                        objEnum.MoveNext()
                        objworksheet = objEnum.Current

                        Dim sql As String = Nothing
                        Dim index As Integer = 1
                        Dim i As Integer = 0
                        Try
                            Do While Convert.ToString(DirectCast(objworksheet.cells(i + 2, 1), Object).value) <> ""
                                sql = "Insert into clients (Address1,Address2,City,Company,Country,Comment,Fax,FirstName,LastName,Phone,State,Name,Zip) Values("
                                If cbxAddress1.SelectedIndex = 0 Then sql &= "''," Else sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxAddress1.SelectedIndex), Object).value, ",", True)
                                If cbxAddress2.SelectedIndex = 0 Then
                                    sql &= "'',"
                                Else
                                    sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxAddress2.SelectedIndex), Object).value, ",", True)
                                End If
                                If cbxCity.SelectedIndex = 0 Then sql &= "''," Else sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxCity.SelectedIndex), Object).value, ",", True)
                                sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxCompany.SelectedIndex), Object).value, ",", True)
                                If cbxCountry.SelectedIndex = 0 Then
                                    sql &= "'',"
                                Else
                                    sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxCountry.SelectedIndex), Object).value, ",", True)
                                End If
                                sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxEmail.SelectedIndex), Object).value, ",", True)
                                If cbxFax.SelectedIndex = 0 Then
                                    sql &= "'',"
                                Else
                                    sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxFax.SelectedIndex), Object).value, ",", True)
                                End If
                                sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxFirstName.SelectedIndex), Object).value, ",", True)
                                sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxLastName.SelectedIndex), Object).value, ",", True)
                                If cbxPhone.SelectedIndex = 0 Then sql &= "''," Else sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxPhone.SelectedIndex), Object).value, ",", True)
                                If cbxState.SelectedIndex = 0 Then sql &= "''," Else sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxState.SelectedIndex), Object).value, ",", True)
                                sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxCompany.SelectedIndex), Object).value, ",", True)
                                If cbxZip.SelectedIndex = 0 Then sql &= "'')" Else sql &= CheckString(DirectCast(objworksheet.cells(i + 2, cbxZip.SelectedIndex), Object).value, ")", True)
                                If objdb.Execute(sql) < 0 Then Throw New Exception("the row could not be stored")
                                i += 1
                            Loop
                        Catch X As Exception
                            MessageBox.Show("The import stopped at row " & (i + 2) & " of the sheet: " & X.Message, Me.Text)
                        End Try

                        objWb = Nothing
                        objExcel.quit()
                    Catch x As Exception
                        MessageBox.Show("The sheet could not be read: " & x.Message, Me.Text)
                    End Try
                    objworksheet = Nothing
                    objworksheet = Nothing
                    objExcel = Nothing
                End If

            ElseIf lblDatasource.Text.StartsWith("ODBC") Then 'OBDC
                Dim myConnection = New OdbcConnection(lblDatasource.Text.Substring(6))
                Try
                    myConnection.Open()
                    Try
                        Dim sql As String = "Select "
                        If cbxAddress1.SelectedIndex > 0 Then sql &= cbxAddress1.Text & "," Else sql &= "'',"
                        If cbxAddress2.SelectedIndex > 0 Then sql &= cbxAddress2.Text & "," Else sql &= "'',"
                        If cbxCity.SelectedIndex > 0 Then sql &= cbxCity.Text & "," Else sql &= "'',"
                        If cbxCompany.SelectedIndex > 0 Then sql &= cbxCompany.Text & "," Else sql &= "'',"
                        If cbxCountry.SelectedIndex > 0 Then sql &= cbxCountry.Text & "," Else sql &= "'',"
                        If cbxEmail.SelectedIndex > 0 Then sql &= cbxEmail.Text & "," Else sql &= "'',"
                        If cbxFax.SelectedIndex > 0 Then sql &= cbxFax.Text & "," Else sql &= "'',"
                        If cbxFirstName.SelectedIndex > 0 Then sql &= cbxFirstName.Text & "," Else sql &= "'',"
                        If cbxLastName.SelectedIndex > 0 Then sql &= cbxLastName.Text & "," Else sql &= "'',"
                        If cbxPhone.SelectedIndex > 0 Then sql &= cbxPhone.Text & "," Else sql &= "'',"
                        If cbxState.SelectedIndex > 0 Then sql &= cbxState.Text & "," Else sql &= "'',"
                        If cbxZip.SelectedIndex > 0 Then sql &= cbxZip.Text & "," Else sql &= "'',"
                        sql = sql.TrimEnd(","c) & " from " & btnImport.Tag.ToString()
                        dsClients = ODBCExecuteDataTable(myConnection, sql)
                        If Not dsClients Is Nothing Then
                            For Each drRow As DataRow In dsClients.Tables(0).Rows
                                sql = "Insert into clients (Address1,Address2,City,Company,Country,Comment,Fax,FirstName,LastName,Phone,State,Name,Zip) Values("
                                sql &= CheckString(drRow(0).ToString(), ",", True)
                                sql &= CheckString(drRow(1).ToString(), ",", True)
                                sql &= CheckString(drRow(2).ToString(), ",", True)
                                sql &= CheckString(drRow(3).ToString(), ",", True)
                                sql &= CheckString(drRow(4).ToString(), ",", True)
                                sql &= CheckString(drRow(5).ToString(), ",", True)
                                sql &= CheckString(drRow(6).ToString(), ",", True)
                                sql &= CheckString(drRow(7).ToString(), ",", True)
                                sql &= CheckString(drRow(8).ToString(), ",", True)
                                sql &= CheckString(drRow(9).ToString(), ",", True)
                                sql &= CheckString(drRow(10).ToString(), ",", True)
                                sql &= CheckString(drRow(3).ToString(), ",", True)
                                sql &= CheckString(drRow(11).ToString(), ")", True)
                                If objdb.Execute(sql) < 0 Then Throw New Exception("a row could not be stored")
                            Next
                        End If
                    Catch ex As Exception
                        MessageBox.Show("The import stopped: " & ex.Message, Me.Text)
                    End Try
                    myConnection.Close()
                Catch ex As Exception
                    MessageBox.Show("The source could not be opened: " & ex.Message, Me.Text)
                End Try
                myConnection.Dispose()
                myConnection = Nothing
            Else
                Me.Cursor = Cursors.Default
                Return
            End If


            Dim sPerm = objdb.GetValue("Select Permissions From Clients Where ClientID=1", "-9999")
            Dim dsClientsEmpty = objdb.ExecuteDataTable("Select  *  From Clients Where (Select Count(*) From Locations Where Locations.ClientID=Clients.ClientID)=0 order by name;")
            If Not dsClientsEmpty Is Nothing Then
                If dsClientsEmpty.Tables(0).Rows.Count > 0 Then
                    For Each drRow As DataRow In dsClientsEmpty.Tables(0).Rows
                        Dim Failed As String = "client " & drRow("Name").ToString() & " could not be given its permissions, location and contact"
                        '1. Copy permissions
                        Dim _PermID = objdb.GetValue("Select MAX(PermID)+1 from Permissions;", "-9999")
                        Dim _Permissions = objdb.GetValue("Select GROUP_CONCAT(concat('(" & _PermID & ",',ClassID,',',Permission,')')) From Permissions Where PermID=" & sPerm, "-9999")
                        If objdb.Execute("Insert Into Permissions (PermID,ClassID,Permission) Values " & _Permissions) < 0 Then Throw New Exception(Failed)
                        '2.Assign PermID
                        If objdb.Execute("Update Clients Set Permissions=" & _PermID & " Where ClientID=" & drRow("ClientID").ToString()) < 0 Then Throw New Exception(Failed)
                        '3. Create a location
                        Dim sql = "Insert into locations (ClientID,Name,Address,Address2,City,State,Zip,Country,Phone,Fax,ContactID,GroupID) Values(" & drRow("ClientID").ToString() & ",'Main office',"
                        sql &= CheckString(drRow("Address1").ToString(), ",", True)
                        sql &= CheckString(drRow("Address2").ToString(), ",", True)
                        sql &= CheckString(drRow("City").ToString(), ",", True)
                        sql &= CheckString(drRow("State").ToString(), ",", True)
                        sql &= CheckString(drRow("Zip").ToString(), ",", True)
                        sql &= CheckString(drRow("Country").ToString(), ",", True)
                        sql &= CheckString(drRow("Phone").ToString(), ",", True)
                        sql &= CheckString(drRow("Fax").ToString(), ",", True)
                        sql &= "0,1);"

                        Dim LocID = objdb.ExecuteSQLL(sql)
                        If LocID = 0 Then Throw New Exception(Failed)
                        '4. Create main contant for the location
                        sql = "Insert into contacts (ClientID,LocationID,firstname,lastname,address1,address2,city,state,zip,phone,fax,email) Values(" & drRow("ClientID").ToString() & "," & LocID & ","
                        sql &= CheckString(drRow("FirstName").ToString(), ",", True)
                        sql &= CheckString(drRow("LastName").ToString(), ",", True)
                        sql &= CheckString(drRow("Address1").ToString(), ",", True)
                        sql &= CheckString(drRow("Address2").ToString(), ",", True)
                        sql &= CheckString(drRow("City").ToString(), ",", True)
                        sql &= CheckString(drRow("State").ToString(), ",", True)
                        sql &= CheckString(drRow("Zip").ToString(), ",", True)
                        sql &= CheckString(drRow("Phone").ToString(), ",", True)
                        sql &= CheckString(drRow("Fax").ToString(), ",", True)
                        sql &= CheckString(drRow("Comment").ToString(), " ", True) ' coment instead email
                        sql &= ");"
                        Dim nContactID = objdb.ExecuteSQLL(sql)
                        If nContactID = 0 Then Throw New Exception(Failed)
                        '5.Update location
                        If objdb.Execute("Update Locations Set ContactID=" & nContactID & " Where LocationID=" & LocID) < 0 Then Throw New Exception(Failed)
                    Next
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' No transaction spans the import (the pooled connection allows none): what was stored
            ' before the failure stays, and the message says so.
            MessageBox.Show("The import stopped: " & ex.Message & vbCrLf & "The clients stored before it stay.", Me.Text)
        End Try
    End Sub

End Class
