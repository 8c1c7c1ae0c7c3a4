''' <summary>
''' The last step of the deployment wizard: the script that installs the application.
''' </summary>
Partial Public Class frmDeployWizard

    ''' <summary>
    ''' Creates the install script from the wizard's pages, as steps that each run an agent
    ''' command (function 2: P1 the command, P2 its parameters): fetch the installer (and the
    ''' InstallShield answer file) into the agent's temp folder or copy it from the share, run it
    ''' with its parameters (as the user when chosen; skipped when the checked application is
    ''' already installed), then reboot if asked.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFinish.Click
        If txtScriptName.Text.Trim.Length = 0 Then
            MsgBox("Enter a name for the script.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Const TempFolder As String = "%windir%\temp\"
        Dim script As New clsPackedScript With {.ScriptName = txtScriptName.Text.Trim, .ScriptGuid = Guid.NewGuid().ToString(), .ComputerScript = 1,
            .ScriptNotes = "Application deployment created by the deployment wizard."}
        Dim installer As String
        If rbServerInstall.Checked Then
            installer = TempFolder & IO.Path.GetFileName(cbxFileName.Text.Replace("/", "\"))
            script.AddStep(2, CInt(modEnums.RemoteCommandIDs.DownLoad).ToString(), cbxFileName.Text & "|" & installer)
        ElseIf chkCopy.Checked Then
            installer = TempFolder & IO.Path.GetFileName(txtFileName.Text.TrimEnd("\"c))
            script.AddStep(2, CInt(modEnums.RemoteCommandIDs.Execute).ToString(), "cmd /c copy /y """ & txtFileName.Text & """ """ & installer & """")
        Else
            installer = txtFileName.Text
        End If
        Dim parameters As String = txtParams.Text
        If cbxType.SelectedIndex = 2 AndAlso chkSendFile.Checked AndAlso cbxISSFile.Text.Length > 0 Then
            Dim answerFile As String = TempFolder & IO.Path.GetFileName(cbxISSFile.Text.Replace("/", "\"))
            script.AddStep(2, CInt(modEnums.RemoteCommandIDs.DownLoad).ToString(), cbxISSFile.Text & "|" & answerFile)
            parameters = parameters.Replace("Selected File", answerFile)
        End If
        Dim commandLine As String
        If cbxType.SelectedIndex = 0 Then
            commandLine = "msiexec /i """ & installer & """ " & parameters
        Else
            commandLine = """" & installer & """ " & parameters
        End If
        If rbCheckApp.Checked AndAlso cbxAppName.Text.Trim.Length > 0 Then
            ' The installer runs only when Add/Remove Programs has no entry of that name.
            commandLine = "cmd /c wmic product where ""name like '" & cbxAppName.Text.Trim.Replace("'", "") & "'"" get name | find /i ""name"" >nul || " & commandLine
        End If
        Dim run As modEnums.RemoteCommandIDs = If(rbUserConsole.Checked, modEnums.RemoteCommandIDs.RunAsUser, modEnums.RemoteCommandIDs.Execute)
        script.AddStep(2, CInt(run).ToString(), commandLine.Trim)
        If chkReboot.Checked Then script.AddStep(2, CInt(modEnums.RemoteCommandIDs.Reboot).ToString(), "")
        Dim scriptID As Integer = objdb.ExecuteSQLL(script.BuildLtScriptsInsertStatement())
        If scriptID <= 0 Then
            MsgBox("The script could not be created.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        g_Audit.AuditAction("Deploy Script " & script.ScriptName, 23, scriptID, objdb, "")
        MsgBox("The script '" & script.ScriptName & "' was created.", MsgBoxStyle.Information)
        Me.Close()
    End Sub

End Class
