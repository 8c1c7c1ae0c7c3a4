''' <summary>
''' The Back / Next buttons of the WMI query and executable pages, in the way of the other
''' pages: Back returns to the first page, Next checks the page and goes
''' on to the comparison page (11), whose Back returns here (PrevTab2).
''' </summary>
Partial Public Class frmAgentWizard

    Private Sub btnWMIBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWMIBack.Click, btnEXEBack.Click
        TabControl1.SelectedIndex = 0
    End Sub

    Private Sub btnWMINext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWMINext.Click
        If cbxWMIQuery.Text.Trim().Length > 0 Then
            TabControl1.SelectedIndex = 11
            PrevTab2 = 17
        Else
            MsgBox("Please enter a WMI Query.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub btnEXENext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEXENext.Click
        If cbxExeToRun.Text.Trim().Length > 0 Then
            TabControl1.SelectedIndex = 11
            PrevTab2 = 18
        Else
            MsgBox("Please select an Executable to run.", MsgBoxStyle.Information)
        End If
    End Sub

End Class

''' <summary>
''' The environment variables menu of the path boxes: the chosen
''' variable is typed into the box the menu was opened on, at the caret. F1 opens the help and F8
''' closes the wizard, as in the other windows.
''' </summary>
Partial Public Class frmAgentWizard

    Private Sub EnvironmentMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click, MenuItem11.Click, MenuItem12.Click, MenuItem13.Click, MenuItem14.Click,
            MenuItem15.Click, MenuItem16.Click, MenuItem17.Click, MenuItem18.Click, MenuItem19.Click
        Dim box As TextBox = TryCast(mnuEnvironment.SourceControl, TextBox)
        If box Is Nothing Then Exit Sub
        box.SelectedText = CType(sender, MenuItem).Text
        box.Focus()
    End Sub

    Private Sub frmAgentWizard_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                OpenHelp(Me.Name)
            Case Keys.F8
                Me.Close()
        End Select
    End Sub

End Class
