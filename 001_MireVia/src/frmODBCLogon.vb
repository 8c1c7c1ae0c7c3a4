' Lists the ODBC data source names registered with the driver manager, builds an ODBC connection
' string from the chosen name and the user, password and database boxes, and loads that source's
' table names into a second list. Loading the form fills the DSN list. The connect button stores
' the string in the table list's Tag and fills that list. Changing the DSN disables the table list
' and OK until a real table is picked. OK and Cancel only set DialogResult, so callers read the
' choices from the controls.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Data
Friend Class frmODBCLogon
	Inherits System.Windows.Forms.Form
	
	
	Private Declare Function SQLDataSources Lib "ODBC32.DLL" (ByVal henv As Integer, ByVal fDirection As Short, ByVal szDSN As String, ByVal cbDSNMax As Short, ByRef pcbDSN As Short, ByVal szDescription As String, ByVal cbDescriptionMax As Short, ByRef pcbDescription As Short) As Short
	Private Declare Function SQLAllocEnv Lib "ODBC32.DLL" (ByRef env As Integer) As Short
	Private Declare Function SQLFreeEnv Lib "ODBC32.DLL" (ByVal env As Integer) As Short
	
	Private Const SQL_SUCCESS As Integer = 0
	Private Const SQL_FETCH_NEXT As Integer = 1
	
	
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
	
	Private Sub frmODBCLogon_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		GetDSNsAndDrivers()
	End Sub
	
	Public Sub GetDSNsAndDrivers()
		'---------------------------------------------------
		' DESCRIPTION:
		' Populates the DSNList listbox with the list of
		' DSNs known to the ODBC driver manager.
		'=-------------------------------------------------
		' NOTES:
		' Uses SQLDataSources API.
		'=-------------------------------------------------
		On Error Resume Next
		' "(None)" sits at index 0, which the connect handler treats as no DSN.
		cboDSNList.Items.Add("(None)")
		Dim retcode As Short
		Dim henv As Integer
		Dim direction As Short
		Dim DSN As String
		Dim desc As String
		Dim descText As String
		Dim DSNLen As Short
		Dim driverdesc As Short
		
		retcode = SQLAllocEnv(henv)
		If retcode <> -1 Then
			direction = SQL_FETCH_NEXT
			' The loop runs only while the last return code, including the allocation's, is
			' SQL_SUCCESS. It stops at the first call returning anything else, such as when no
			' sources remain.
			Do Until retcode <> SQL_SUCCESS
				' The buffers are refilled with 1024 spaces each pass because the API writes into
				' them, and the returned lengths cut out the text.
				DSN = New String(" ", 1024)
				desc = New String(" ", 1024)
				retcode = SQLDataSources(henv, direction, DSN, 1024, DSNLen, desc, 1024, driverdesc)
				descText = desc.Substring(0, CInt(driverdesc))
				' Blank names are skipped. A zero length compares two empty strings and is skipped
				' as well.
				If DSN.Substring(0, CInt(DSNLen)) <> Space(CInt(DSNLen)) Then
					cboDSNList.Items.Add(DSN.Substring(0, CInt(DSNLen)))
				End If
			Loop 
			SQLFreeEnv(henv)
		End If
		
		If cboDSNList.Items.Count > 0 Then
			With cboDSNList
				If .Items.Count > 1 Then
					' direction is reused as an index. Because IndexOf finds the first match,
					' later repeats are removed in place. For ["(None)","A","B","A"], index 3
					' finds "A" at 1 and is removed.
					direction = 0
					Do While direction < .Items.Count
						If .Items.IndexOf(.Items(direction)) < direction Then
							.Items.RemoveAt(direction)
						Else
							direction = direction + 1
						End If
					Loop 
				End If
			End With
		End If
		' This raises SelectedIndexChanged, which disables the table list and OK.
		cboDSNList.SelectedIndex = 0
	End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		
		'Connect to the listed datasource and get the list of tables.
		
		Dim ConnString As String
		Dim DSN As String
		ConnString = ""
		DSN = ""
		'IF the drop box is greater than 0 then a DSN is involved.
		If cboDSNList.SelectedIndex > 0 Then
			DSN = "DSN=" & cboDSNList.Text & ";"
		End If
		
		' UID and PWD are always sent, even when empty, as "UID=;PWD=;".
		ConnString = ConnString & "UID=" & Trim(txtUID.Text) & ";"
		ConnString = ConnString & "PWD=" & Trim(txtPWD.Text) & ";"
		
		If Len(txtDatabase.Text) > 0 Then
			ConnString = ConnString & "Database=" & Trim(txtDatabase.Text) & ";"
		End If
		
		cbxTables.Tag = DSN & ConnString
		
		
		Dim rstSQL As DataTable
		Dim BDOConnection As OdbcConnection = Nothing
		Try
			BDOConnection = New OdbcConnection(DSN & ConnString)
			Try
				BDOConnection.Open()
				Try
					rstSQL = BDOConnection.GetSchema("Tables")
					cbxTables.Items.Clear()
					' A placeholder at index 0, which the table selection handler ignores.
					cbxTables.Items.Add("Select Table")
					cbxTables.Enabled = True
					
					
					For Each rw As DataRow In rstSQL.Rows
						' Column 2 of the ODBC Tables schema is the table name.
						cbxTables.Items.Add(rw(2).ToString)
					Next
					
					Try
						rstSQL.Dispose()
						
					Catch
						
					End Try
				Catch ex As Exception
					MsgBox("Error Getting table list from ODBC. Error:" & ex.Message, MsgBoxStyle.Critical)
				End Try
				
				BDOConnection.Close()
			Catch ex As Exception
				MsgBox("Error Connecting to ODBC. Error:" & ex.Message, MsgBoxStyle.Critical)
			End Try
		Finally
			Try
				' Dispose is guarded because the connection stays Nothing if its constructor
				' threw.
				BDOConnection.Dispose()
			Catch
			End Try
			BDOConnection = Nothing
		End Try
	End Sub

	Private Sub cboDSNList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDSNList.SelectedIndexChanged
		cbxTables.Enabled = False
		cmdOK.Enabled = False
	End Sub

	Private Sub cbxTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxTables.SelectedIndexChanged
		' Once OK is enabled, it stays enabled until the DSN selection changes.
		If cbxTables.SelectedIndex > 0 Then
			cmdOK.Enabled = True
		End If
	End Sub
End Class
