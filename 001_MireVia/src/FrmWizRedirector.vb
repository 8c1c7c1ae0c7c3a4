' Walks the user through setting up a redirector: the first tab takes a hostname and port, an
' optional second tab picks server and local IP addresses from the machine's adapters, and the
' third tab saves and tests. Settings go to the Config table and, for the IP choices, to registry
' values under the agent key, after which the redirector service is restarted. The Save button's
' caption also records which state the wizard is in: once a test has run it reads "Close" and the
' next click closes the form.
Imports System.ServiceProcess
Imports System.Drawing.Font
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO.Path
Imports System.Threading
Imports System.Environment
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

''' <summary>
''' Wizard To help the clients quickly setup a redirector on any machine
''' </summary>
Public Class frmWizRedirector
    Private Sub btnNext1_Click(sender As Object, e As EventArgs) Handles btnNext1.Click
        'Validate and go to the next tab
        Try
            ' Resolving the hostname is the validation step. Any exception in this Try block,
            ' including a failed lookup, shows the same message and keeps the user on the first
            ' tab.
            Dim IPEntry As IPHostEntry
            IPEntry = Dns.GetHostEntry(txtRHostname.Text)
            If chkConfigIP.Checked Then
                'add the ip registry and then show the screen
                LoadIP()
                BaseKey = Registry.LocalMachine.CreateSubKey("SOFTWARE" & RegPath & "\EvvaLin\Agent")
                Dim tmpStr As String = BaseKey.GetValue("REDIRIP", "").ToString
                ' Selects the combo entry matching the stored value after trimming. With no stored
                ' value, the "Default IP" entry chosen by LoadIP stays selected.
                For i As Integer = 0 To cbxServerIP.Items.Count - 1
                    If tmpStr.Trim = cbxServerIP.Items(i).ToString.Trim Then
                        cbxServerIP.SelectedIndex = i
                    End If
                Next
                tmpStr = BaseKey.GetValue("REDIRLocalIP", "").ToString
                For i As Integer = 0 To cbxLocalIP.Items.Count - 1
                    If tmpStr.Trim = cbxLocalIP.Items(i).ToString.Trim Then
                        cbxLocalIP.SelectedIndex = i
                    End If
                Next
                BaseKey.Close()

                tcMain.SelectedTab = tpSecond
            Else
                ' "&&" is needed because a single "&" in button text marks a keyboard shortcut.
                ' This also sets the caption back from "Close", so a test can run again.
                btnSave3.Text = "Save && Test"
                tcMain.SelectedTab = tpThird
            End If

        Catch ex As Exception
            MsgBox("The Redirector Hostname cannot be resolved.", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Fills both IP combos with "Default IP" at index 0, followed by every non-zero IPv4 address
    ''' on each adapter, then selects index 0. Later code treats index 0 as "use the default".
    ''' </summary>
    Public Sub LoadIP()
        'Add IP Data to the form
        cbxLocalIP.Items.Clear()
        cbxServerIP.Items.Clear()
        cbxLocalIP.Items.Add("Default IP")
        cbxServerIP.Items.Add("Default IP")
        Dim tmpSize As Integer = 0
        ' Called with no buffer, GetAdaptersInfo reports the required size in tmpSize. It returns
        ' 111, the Win32 buffer-overflow code, when adapters exist, so only 0 and 111 allow the
        ' method to continue.
        Dim RC As Integer = LibWrap.GetAdaptersInfo(Nothing, tmpSize)
        If RC <> 0 And RC <> 111 Then
            Exit Sub
        End If
        ' VB array bounds are inclusive, so this allocates tmpSize + 1 bytes, at least the size
        ' reported by the first call.
        Dim bBuffer(tmpSize) As Byte
        Dim AdapterInfo As IPAdapterInfo = New IPAdapterInfo

        RC = LibWrap.GetAdaptersInfo(bBuffer, tmpSize)
        ' If the second call fails, both combos hold only "Default IP" and no item is selected.
        If RC = 0 Then
            ' The first adapter record is copied out of the byte buffer. Later records are reached
            ' by following NextPointer.
            LibWrap.CopyMemoryIPAdapterInfo(AdapterInfo, bBuffer, Marshal.SizeOf(AdapterInfo))
            Dim tmpPtr As IntPtr = Nothing
            Do
                If AdapterInfo.IPAddressList.IPAddressString <> "0.0.0.0" Then
                    cbxLocalIP.Items.Add(AdapterInfo.IPAddressList.IPAddressString)
                    cbxServerIP.Items.Add(AdapterInfo.IPAddressList.IPAddressString)
                End If
                Dim NextPTR As IntPtr = Nothing
                ' Each adapter's first address is embedded in its record. Any extra addresses form
                ' a linked list that ends with a zero pointer.
                NextPTR = AdapterInfo.IPAddressList.NextPointer
                Dim IPAST As IPAddrString = New IPAddrString
                Do While NextPTR.ToInt32 <> 0
                    LibWrap.CopyMemoryIPAddrString(IPAST, NextPTR, Marshal.SizeOf(IPAST))
                    If IPAST.IPAddressString <> "0.0.0.0" Then
                        cbxLocalIP.Items.Add(IPAST.IPAddressString)
                        cbxServerIP.Items.Add(IPAST.IPAddressString)
                    End If
                    NextPTR = IPAST.NextPointer
                Loop
                IPAST = Nothing
                tmpPtr = AdapterInfo.NextPointer
                ' Copies the next adapter record only when a pointer exists. The loop condition
                ' then tests that same pointer, so it stops after the last adapter.
                If tmpPtr.ToInt32 <> 0 Then LibWrap.CopyMemoryIPAdapterInfoP(AdapterInfo, tmpPtr, Marshal.SizeOf(AdapterInfo))
            Loop While tmpPtr.ToInt32 <> 0
            AdapterInfo = Nothing
            cbxLocalIP.SelectedIndex = 0
            cbxServerIP.SelectedIndex = 0
        End If
    End Sub
    Private Sub btnBack2_Click(sender As Object, e As EventArgs) Handles btnBack2.Click
        'Go Back
        Try
            tcMain.SelectedTab = tpFirst
        Catch
        End Try
    End Sub

    Private Sub btnNext2_Click(sender As Object, e As EventArgs) Handles btnNext2.Click
        'Validate and go to next tab
        Try
            ' Index 0 is "Default IP" and is never looked up. For other entries, GetHostEntry
            ' throws on text it cannot resolve, which shows the invalid-address message.
            If cbxLocalIP.Text.Trim <> "0.0.0.0" And cbxLocalIP.SelectedIndex > 0 Then
                Dim tmpEntry As IPHostEntry
                tmpEntry = Dns.GetHostEntry(cbxLocalIP.Text.Trim)
            End If
            If cbxServerIP.Text.Trim <> "0.0.0.0" And cbxServerIP.SelectedIndex > 0 Then
                Dim tmpEntry As IPHostEntry
                tmpEntry = Dns.GetHostEntry(cbxServerIP.Text.Trim)
            End If
            btnSave3.Text = "Save && Test"
            tcMain.SelectedTab = tpThird
        Catch ex As Exception
            MsgBox("Not a Valid IP Address.", MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Goes back to the IP tab only when that tab was used, matching the route btnNext1 took
    ''' forward.
    ''' </summary>
    Private Sub btnBack3_Click(sender As Object, e As EventArgs) Handles btnBack3.Click
        'Go Back
        Try
            If chkConfigIP.Checked Then
                tcMain.SelectedTab = tpSecond
            Else
                tcMain.SelectedTab = tpFirst
            End If
        Catch
        End Try
    End Sub
    Private Sub KeepNumeric(sender As Object, e As KeyPressEventArgs) Handles txtRPort.KeyPress
        Try
            ' Only digits and control keys such as Backspace are let through. The port box can
            ' still be empty, and then CInt in btnSave3_Click throws and the outer Catch reports
            ' it.
            If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
                e.Handled = True
            End If
        Catch
        End Try
    End Sub

    Private Sub btnSave3_Click(sender As Object, e As EventArgs) Handles btnSave3.Click
        'Save and then Test
        Try
            ' "Close" is set only after a full save-and-test, so this branch covers the first run
            ' and any rerun.
            If btnSave3.Text <> "Close" Then
                Me.Cursor = Cursors.WaitCursor
                Dim scriptSQL As String = "Update Config Set "
                scriptSQL = scriptSQL & "RedirHostName=" & CheckString(Me.txtRHostname.Text, ",", True)
                scriptSQL = scriptSQL & "RedirPort=" & CInt(txtRPort.Text) & ";"
                objdbfrm.Execute(scriptSQL)
                If chkConfigIP.Checked Then
                    Dim BaseKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE" & RegPath & "\EvvaLin\Agent")
                    ' Choosing "Default IP" removes the value instead of storing it. Passing False
                    ' to DeleteValue avoids an exception when the value is already absent.
                    If cbxServerIP.SelectedIndex = 0 Then
                        BaseKey.DeleteValue("REDIRIP", False)
                    Else
                        BaseKey.SetValue("REDIRIP", cbxServerIP.Text)
                    End If
                    If cbxLocalIP.SelectedIndex = 0 Then
                        BaseKey.DeleteValue("REDIRLocalIP", False)
                    Else
                        BaseKey.SetValue("REDIRLocalIP", cbxLocalIP.Text)
                    End If
                    BaseKey.Close()
                    BaseKey = Nothing
                    ' The call waits with no timeout until both Net commands have finished, so the
                    ' service has restarted with the new registry values before the two-second
                    ' pause and the test.
                    Shell("cmd /c Net Stop LTRedirSvc & Net Start LTRedirSvc", AppWinStyle.Hide, True, -1)
                    Threading.Thread.Sleep(2000)
                End If
                ' Only the literal result "Timeout" counts as failure. The test connects to the
                ' first address returned for the hostname.
                Dim result As String = NetMonitor.GetTCPString(CInt(txtRPort.Text), Dns.GetHostEntry(txtRHostname.Text).AddressList(0), "test", 3, 60, False)
                If result <> "Timeout" Then
                    Console.WriteLine("SUCCESS: Redirector connect successfull to " & txtRHostname.Text & ":70")
                Else
                    Console.WriteLine("ERROR: Redirector Not listening on " & txtRHostname.Text & ":70")
                End If
                Dim tmpWC As New WebClient
                Try
                    ' Sends the hostname and port to a remote port-test page and shows its reply
                    ' without the pre tags. Any download failure is caught here, so the wizard
                    ' still reaches the "Close" state.
                    Dim tmpReturn As String = System.Text.Encoding.ASCII.GetString(tmpWC.DownloadData("http://license.evvalinsoft.com/license/porttest.aspx?scantype=1&hostname=" & txtRHostname.Text & "&port=" & txtRPort.Text))
                    txtResults.Text = tmpReturn.Replace("<pre>", "").Replace("</pre>", "")
                Catch
                    txtResults.Text = "ERROR: Unsuccessful connect to EvvaLin Test Page at www.evvalinsoftware.com " & vbCrLf
                End Try
                tmpWC.Dispose()
                tmpWC = Nothing
                Me.Cursor = Cursors.Default
                btnSave3.Text = "Close"
                result = Nothing
                scriptSQL = Nothing
            Else
                Me.Close()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("The Redirector settings could not be saved and tested: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub frmWizRedirector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            objdbfrm.SQLString = "Select MailServer,MailUser,MailPass,SubjectFilter,SupportEmail,SupportMessage,SiteName,FinishMessage,MessageFooter,RedirHostname,RedirPort,RedirPasscode,ElnoLin,LocalElnoLin From Config"
            Dim DS As DataSet = objdbfrm.ExecuteDataTable(objdbfrm.SQLString)
            If Not DS Is Nothing Then
                If DS.Tables(0).Rows.Count > 0 Then
                    For Each DR As DataRow In DS.Tables(0).Rows
                        With Me
                            ' Columns 9 and 10 are RedirHostname and RedirPort in the SELECT list
                            ' above. If there are several Config rows, the last one fills the
                            ' boxes.
                            If Not DR.IsNull(9) Then .txtRHostname.Text = DR.Item(9).ToString
                            If Not DR.IsNull(10) Then .txtRPort.Text = DR.Item(10).ToString
                        End With
                    Next
                End If
                Try
                    DS.Dispose()
                Catch
                End Try
            End If
            DS = Nothing
        Catch
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
