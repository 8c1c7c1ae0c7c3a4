''' <summary>
''' A multi-page wizard that collects the settings for deploying an install file, filling its combo
''' boxes from database queries and moving the user between tab pages tp1 to tp6. Load fills the
''' lists and selects their first entries, and those selections fire change handlers that set
''' default parameters and tick chkSendFile. Page tp3 is visited only when cbxType index 2 is
''' chosen, and tp5 only when rbCheckApp is checked. Each Back button repeats the test of the
''' matching Next button, so both directions take the same path. Closing releases the shared objdb
''' connection and saves the window bounds.
''' </summary>
Public Class frmDeployWizard


    Private objdb As New db

    Private tTip As ToolTip

#Region "Tooltips"

    Private Sub refreshToolTips()
        tTip = New ToolTip
    End Sub

#End Region

    Private Sub frmDeployWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Settings.getObjectBounds(Me)

        refreshToolTips()

        ' cbxISSFile gets only server files whose names start with InstallScripts. cbxAppName gets
        ' up to 500 distinct software names that appear on some computer, leaving out names that
        ' end in '*' or are blank after trimming.
        Me.cbxFileName.Items.AddRange(objdb.GetValues("Select Name From ServerFiles Order By Name").ToArray)
        Me.cbxISSFile.Items.AddRange(objdb.GetValues("Select Name From ServerFiles where Name like 'InstallScripts%' Order By Name").ToArray)
        Me.cbxAppName.Items.AddRange(objdb.GetValues("Select DISTINCT software.Name From software join computers c on c.computerid=software.computerid where software.name not like '%*' and trim(software.name)<>''  Order by software.Name LIMIT 500;").ToArray)

        ' Setting SelectedIndex fires the SelectedIndexChanged handlers, so txtParams becomes "/q"
        ' and chkSendFile is ticked. If a list is empty, the assignment throws and the catch skips
        ' the remaining selections.
        Try
            cbxType.SelectedIndex = 0
            cbxFileName.SelectedIndex = 0
            cbxISSFile.SelectedIndex = 0
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The connection is closed and cleared before the bounds are saved and the window is reported
    ''' closed to g_OpenWindows.
    ''' </summary>
    Private Sub frmDeployWizard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.objdb.Close()
        Me.objdb = Nothing

        Settings.setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnNext1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        Try
            ' A server install takes its file from the server list in cbxFileName. Any other
            ' choice takes a typed path in txtFileName and shows the chkCopy option.
            If rbServerInstall.Checked Then
                cbxFileName.Visible = True
                txtFileName.Visible = False
                chkCopy.Visible = False
            Else
                chkCopy.Visible = True
                cbxFileName.Visible = False
                txtFileName.Visible = True
            End If

            tabMain.SelectedTab = tp2
        Catch
        End Try
    End Sub

    Private Sub btnBack2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack2.Click
        tabMain.SelectedTab = tp1
    End Sub

    Private Sub btnNext2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext2.Click
        Try
            ' Only the control that btnNext1 made visible is checked. For example, a server
            ' install with an empty cbxFileName shows the message and the page does not change.
            If (Not rbServerInstall.Checked AndAlso txtFileName.Text.Length > 0) OrElse (rbServerInstall.Checked AndAlso cbxFileName.Text.Length > 0) Then
                If cbxType.SelectedIndex = 2 Then
                    tabMain.SelectedTab = tp3
                Else
                    tabMain.SelectedTab = tp4
                End If
            Else

                MsgBox("You must Enter an Install File.", MsgBoxStyle.Exclamation)

            End If
        Catch
        End Try
    End Sub

    Private Sub btnNext3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext3.Click
        Try
            tabMain.SelectedTab = tp4
        Catch
        End Try
    End Sub

    Private Sub btnBack3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack3.Click
        Try
            tabMain.SelectedTab = tp2
        Catch
        End Try
    End Sub

    Private Sub btnNext4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext4.Click
        Try
            If rbCheckApp.Checked Then
                ' If cbxAppName has no items, this line throws and the catch leaves the wizard on
                ' tp4.
                cbxAppName.SelectedIndex = 0
                tabMain.SelectedTab = tp5
            Else
                tabMain.SelectedTab = tp6
            End If

        Catch
        End Try
    End Sub

    Private Sub btnBack4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack4.Click
        Try
            ' Mirrors the branch in btnNext2, so stepping back skips tp3 unless type index 2 sent
            ' the user through it.
            If cbxType.SelectedIndex = 2 Then
                tabMain.SelectedTab = tp3
            Else
                tabMain.SelectedTab = tp2
            End If
        Catch
        End Try
    End Sub

    Private Sub btnNext5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext5.Click
        Try
            tabMain.SelectedTab = tp6
        Catch
        End Try
    End Sub

    Private Sub btnBack5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack5.Click
        Try
            tabMain.SelectedTab = tp4
        Catch
        End Try
    End Sub

    Private Sub btnBack6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack6.Click
        Try
            ' Mirrors btnNext4, returning to tp5 only when the app check path was taken.
            If rbCheckApp.Checked Then
                tabMain.SelectedTab = tp5
            Else
                tabMain.SelectedTab = tp4
            End If
        Catch
        End Try
    End Sub


    Private Sub cbxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxType.SelectedIndexChanged
        Try
            txtParams.Enabled = True

            ' Index 2 gets a fixed parameter string with editing turned off. Index 3 clears the
            ' text. Any other index leaves the current text but keeps it editable.
            If cbxType.SelectedIndex = 0 Then
                txtParams.Text = "/q"
            ElseIf cbxType.SelectedIndex = 1 Then
                txtParams.Text = "/s"
            ElseIf cbxType.SelectedIndex = 2 Then
                txtParams.Text = "/s /a /s /f1""Selected File"""
                txtParams.Enabled = False
            ElseIf cbxType.SelectedIndex = 3 Then
                txtParams.Text = ""
            End If
        Catch
        End Try

    End Sub

    Private Sub cbxISSFile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxISSFile.SelectedIndexChanged
        Try
            ' Any change of script, including the one made during Load, ticks chkSendFile again,
            ' even if the user had cleared it.
            chkSendFile.Checked = True
        Catch
        End Try
    End Sub

    Private Sub MEKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F7
                    ' Spell checking runs only when the global checker has been created. F8 closes
                    ' the form, F1 opens help by form name, and F12 runs the search.
                    If g_SpellCheck Is Nothing = False Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    Me.Close()
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F12
                    Search(Me)
                Case Keys.F2, Keys.F3, Keys.F4, Keys.F5, Keys.F6, Keys.F9, Keys.F10, Keys.F11
            End Select

        Catch
        End Try

    End Sub
End Class
