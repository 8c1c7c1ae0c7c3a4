' Shows and edits server settings kept as named values under two 64-bit HKLM registry subkeys,
' Global and Agent. Loading fills the form's checkboxes and text boxes from those values. Saving
' validates the two numeric fields, then writes every control back. Each of the two buttons saves
' first and only continues if the save succeeds: one then sends an elevated IIS reset, and the
' other stops and restarts the agent service.
Imports Microsoft.Win32

Public Class frmServerRegConfig
    Private Sub frmServerRegConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadValues()
    End Sub
    ''' <summary>
    ''' Each GetValue default applies only when the value is absent. A missing subkey leaves every
    ''' control it feeds at its designer state.
    ''' </summary>
    Sub LoadValues() 'Read the stored values from the registery
        ' Registry64 opens the 64-bit view whatever the process bitness, so a 32-bit build reads
        ' the same keys that SaveValues writes.
        Using Key As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            'HKEY_LOCAL_MACHINE\SOFTWARE\Evvalin
            Dim rkLT As RegistryKey = Key.OpenSubKey("SOFTWARE\EvvaLin\Global")
            ' OpenSubKey returns Nothing when the subkey does not exist, so the block is skipped
            ' rather than throwing.
            If rkLT IsNot Nothing Then
                Using rkLT
                    ' Booleans are saved as their text ("True"/"False"), which CBool converts back
                    ' on read.
                    chkLocationToIP.Checked = CBool(rkLT.GetValue("LocationToIP", "False"))
                    chkUninstall.Checked = CBool(rkLT.GetValue("Uninstall", "False"))
                    chkResignUp.Checked = CBool(rkLT.GetValue("ResignUp", "True"))
                    chkMacSignup.Checked = CBool(rkLT.GetValue("MacSignup", "True"))
                    chkAutoDeleteOnUninstall.Checked = CBool(rkLT.GetValue("AutoDeleteOnUninstall", "False"))
                    ' The time limit goes through CInt and back to text, so a stored "-4320" shows
                    ' as -4320.
                    txtMacSignupTimeLimit.Text = CInt(rkLT.GetValue("MacSignupTimeLimit", "-4320")).ToString
                    chkDEBUG.Checked = CBool(rkLT.GetValue("DEBUG", False))
                    chkLOGTIME.Checked = CBool(rkLT.GetValue("LOGTIME", False))
                    chkSUPERDEBUG.Checked = CBool(rkLT.GetValue("SUPERDEBUG", False))
                    chkLOGINERROR.Checked = CBool(rkLT.GetValue("LOGINERROR", True))
                    chkLOGSQL.Checked = CBool(rkLT.GetValue("LOGSQL", False))
                    ' The same size value drives the checkbox. CBool(0) gives False and any
                    ' non-zero size gives True, so a saved size of 0 reloads as unchecked.
                    chkMaxLogSize.Checked = CBool(rkLT.GetValue("LOGSQL_MAXSIZE", False))
                    txtMaxLogSize.Text = rkLT.GetValue("LOGSQL_MAXSIZE", 0).ToString
                    chkNativeLinux.Checked = CBool(rkLT.GetValue("NativeLinux", False))
                    txtMACBlackList.Text = rkLT.GetValue("MACBlackList", "").ToString
                    chkShowDefaultDeployment.Checked = CBool(rkLT.GetValue("ShowDefaultDeployment", "True"))
                    chkMOBILEDEBUG.Checked = CBool(rkLT.GetValue("MOBILEDEBUG", False))
                    rkLT.Close()
                End Using
            End If
            rkLT = Key.OpenSubKey("SOFTWARE\EvvaLin\Agent")
            If rkLT IsNot Nothing Then
                Using rkLT
                    chkNoDebug.Checked = CBool(rkLT.GetValue("NODEBUG", False))
                    chkSQLDebug.Checked = CBool(rkLT.GetValue("SQLDebug", False))
                    rkLT.Close()
                End Using
            End If
            Key.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Returns False, after showing a message, when validation fails or a registry write throws.
    ''' The button handlers use this result to stop before acting.
    ''' </summary>
    Private Function SaveValues() As Boolean 'Write the stored values to the registry
        Dim maxLogSize As Integer
        ' An empty box is accepted and later saved as 0. Non-numeric text, a number too large for
        ' Integer, or anything above 5000 is rejected. For example, "6000" fails and "4500"
        ' passes.
        If Not txtMaxLogSize.Text = "" AndAlso (Not Integer.TryParse(txtMaxLogSize.Text, maxLogSize) OrElse maxLogSize > 5000) Then
            MessageBox.Show("Max log size is 5MB (5000 kB)")
            Return False
        End If
        Dim macSignupTimeLimit As Integer
        ' Unlike the log size, this field must hold a whole number, and an empty box fails.
        If Not Integer.TryParse(txtMacSignupTimeLimit.Text, macSignupTimeLimit) Then
            MessageBox.Show("Mac signup time limit must be a whole number")
            Return False
        End If

        Cursor = Cursors.WaitCursor

        Try
            Using Key As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                'HKEY_LOCAL_MACHINE\SOFTWARE\Evvalin
                Dim rkLT As RegistryKey = Key.OpenSubKey("SOFTWARE\EvvaLin\Global", True)
                ' Opening for write under HKLM needs administrative rights. A denial throws and
                ' lands in the Catch below.
                If rkLT IsNot Nothing Then
                    Using rkLT
                        rkLT.SetValue("LocationToIP", chkLocationToIP.Checked)
                        rkLT.SetValue("Uninstall", chkUninstall.Checked)
                        rkLT.SetValue("ResignUp", chkResignUp.Checked)
                        rkLT.SetValue("MacSignup", chkMacSignup.Checked)
                        rkLT.SetValue("AutoDeleteOnUninstall", chkAutoDeleteOnUninstall.Checked)
                        ' This value is written as the raw text, which has already been checked as
                        ' parseable in the validation above.
                        rkLT.SetValue("MacSignupTimeLimit", txtMacSignupTimeLimit.Text)
                        rkLT.SetValue("DEBUG", chkDEBUG.Checked)
                        rkLT.SetValue("LOGTIME", chkLOGTIME.Checked)
                        rkLT.SetValue("SUPERDEBUG", chkSUPERDEBUG.Checked)
                        rkLT.SetValue("LOGINERROR", chkLOGINERROR.Checked)
                        rkLT.SetValue("LOGSQL", chkLOGSQL.Checked)
                        ' The size is stored as an integer only when the box is checked and
                        ' non-empty. Otherwise it is stored as 0, which the load step reads back
                        ' as an unchecked box.
                        rkLT.SetValue("LOGSQL_MAXSIZE", If(chkMaxLogSize.Checked And Not txtMaxLogSize.Text = "", CInt(txtMaxLogSize.Text), 0))
                        rkLT.SetValue("NativeLinux", chkNativeLinux.Checked)
                        rkLT.SetValue("MACBlackList", txtMACBlackList.Text)
                        rkLT.SetValue("ShowDefaultDeployment", chkShowDefaultDeployment.Checked)
                        rkLT.SetValue("MOBILEDEBUG", chkMOBILEDEBUG.Checked)
                        rkLT.Close()
                    End Using
                End If
                rkLT = Key.OpenSubKey("SOFTWARE\EvvaLin\Agent", True)
                If rkLT IsNot Nothing Then
                    Using rkLT
                        rkLT.SetValue("NODEBUG", chkNoDebug.Checked)
                        rkLT.SetValue("SQLDebug", chkSQLDebug.Checked)
                        rkLT.Close()
                    End Using
                End If
                Key.Close()
            End Using
        Catch ex As Exception
            ' The cursor is restored here because the Return skips the reset after the Try.
            Cursor = Cursors.Default

            MessageBox.Show("Unexpected error occurred when saving settings.")
            LogEvent("Error saving server settings: " & ex.ToString())

            Return False
        End Try

        Cursor = Cursors.Default

        Return True
    End Function
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Nothing further runs when the save reports failure.
            If Not SaveValues() Then
                Return
            End If

            Cursor = Cursors.WaitCursor

            ' UseShellExecute must be True for the "runas" verb to request elevation through a UAC
            ' prompt.
            Dim KillProcess As New ProcessStartInfo(Environment.ExpandEnvironmentVariables("%Windir%\System32\IISReset.exe"))
            KillProcess.UseShellExecute = True
            KillProcess.Verb = "runas"
            KillProcess.WindowStyle = ProcessWindowStyle.Hidden
            ' Declining the elevation prompt makes Process.Start throw. The empty Catch absorbs
            ' this, and the cursor is reset after it.
            Process.Start(KillProcess)

            Cursor = Cursors.Default

            MessageBox.Show("IIS reset signal sent")

        Catch ex As Exception

        End Try

        Cursor = Cursors.Default
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            If Not SaveValues() Then
                Return
            End If

            MessageBox.Show("Restarting LTAgent")
            ' Passing True as the third argument makes Shell wait for each command to finish, so
            ' the stop completes before the start begins. /Y answers yes to stopping dependent
            ' services.
            Shell(Environment.ExpandEnvironmentVariables("%Windir%\System32\NET1.exe STOP LTAgent /Y"), AppWinStyle.MinimizedFocus, True)
            Shell(Environment.ExpandEnvironmentVariables("%Windir%\System32\NET1.exe START LTAgent "), AppWinStyle.MinimizedFocus, True)
        Catch ex As Exception
            MessageBox.Show("Unexpected error occurred when restarting LTAgent.")
            LogEvent("Error restarting LTAgent: " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Only digits and control keys such as Backspace reach the box, which keeps typed input
    ''' numeric for the size check.
    ''' </summary>
    Private Sub txtMaxLogSize_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMaxLogSize.KeyPress
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
End Class
