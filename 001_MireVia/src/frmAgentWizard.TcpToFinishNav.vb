' Drives the later pages of a tabbed wizard, from the TCP and SNMP pages through the compare,
' filter, interval, action and message pages to finish, by setting TabControl1.SelectedIndex in
' Back and Next handlers. Each Next handler checks its page's inputs and then either moves forward
' or shows a message and stays. PrevTab2 records whether the compare page was reached from the TCP
' page (9) or the SNMP page (10), and PrevTab records the compare page (11) for the filter page's
' Back. AgentType decides which pages are skipped, and the Back handlers mirror those skips. Any
' exception is discarded silently.
Partial Public Class frmAgentWizard
    Inherits System.Windows.Forms.Form

#Region "Page 10 - TCP PORT TCP PORT TCP PORT"

    Private Sub btnTCPNext_Click(sender As Object, e As EventArgs) Handles btnTCPNext.Click
        Try
            ' And does not short-circuit, so both tests run; an empty or non-numeric port keeps
            ' the user on this page.
            If cbxPort.Text.Length > 0 And IsNumeric(cbxPort.Text) Then
                PrevTab2 = 9
                ' Index 11 is the compare page, which the SNMP path also leads to.
                TabControl1.SelectedIndex = 11
                Exit Sub
            End If
            MsgBox("Select a Port to check.", MsgBoxStyle.Information)
        Catch
        End Try
    End Sub

    Private Sub btnTCPBack_Click(sender As Object, e As EventArgs) Handles btnTCPBack.Click
        Try
            TabControl1.SelectedIndex = 8
        Catch
        End Try
    End Sub

#End Region

#Region "Page 11 - SNMP SNMP SNMP SNMP SNMP"

    Private Sub btnSNMPBack_Click(sender As Object, e As EventArgs) Handles btnSNMPBack.Click
        Try
            TabControl1.SelectedIndex = 8
        Catch
        End Try
    End Sub

    Private Sub btnSNMPNext_Click(sender As Object, e As EventArgs) Handles btnSNMPNext.Click
        Try
            ' Each field needs at least two characters, so a one-character community or OID is
            ' refused.
            If txtNetCommunity.Text.Length > 1 And txtNetOID.Text.Length > 1 Then
                PrevTab2 = 10
                TabControl1.SelectedIndex = 11
                Exit Sub
            End If
            MsgBox("Please Fill in the Community and OID fields.", MsgBoxStyle.Information)
        Catch
        End Try
    End Sub

#End Region

#Region "Page 12 - COMPARE CONDITION"

    Private Sub btnCompareBack_Click(sender As Object, e As EventArgs) Handles btnCompareBack.Click
        Try
            ' Returns to the TCP or SNMP page, whichever Next handler last set PrevTab2.
            TabControl1.SelectedIndex = PrevTab2
        Catch
        End Try
    End Sub

    Private Sub btnCompareNext_Click(sender As Object, e As EventArgs) Handles btnCompareNext.Click
        Try
            If cbxComparor.SelectedIndex > -1 Then
                TabControl1.SelectedIndex = 12
                ' PrevTab lets the filter page's Back return here, and LoadWhere then fills the
                ' filter page.
                PrevTab = 11
                SQLAgent = False
                LoadWhere()
                Exit Sub
            End If
            MsgBox("Select a how to compare the results.", MsgBoxStyle.Information)
        Catch
        End Try
    End Sub

#End Region

#Region "Page 13 - FILTER WHERE A COMPUTER MEETS A CONDITION"

    Private Sub btnWhereBack_Click(sender As Object, e As EventArgs) Handles btnWhereBack.Click
        Try
            TabControl1.SelectedIndex = PrevTab
        Catch
        End Try
    End Sub

    Private Sub btnWhereNext_Click(sender As Object, e As EventArgs) Handles btnWhereNext.Click
        Try
            ' AgentType 4, and AgentType 3 when chkEvtLocal is unchecked, need no computer choice,
            ' so the interval list defaults to entry 2 and the interval page (13) follows.
            If AgentType = 4 Or (AgentType = 3 And Not chkEvtLocal.Checked) Then
                cbxInterval.SelectedIndex = 2
                TabControl1.SelectedIndex = 13
                Exit Sub
            End If
            ' A negative mComputerID or any list entry past the first counts as a chosen computer;
            ' for example, mComputerID 5 with entry 0 selected falls through to the message.
            If mComputerID < 0 OrElse cbxComputers.SelectedIndex > 0 Then
                cbxInterval.SelectedIndex = 4
                ' AgentType 3 skips the interval page and goes straight to the action page (14).
                If AgentType = 3 Then
                    TabControl1.SelectedIndex = 14
                Else
                    TabControl1.SelectedIndex = 13
                End If
                Exit Sub
            End If
            MsgBox("Network Monitors are setup per computer so you must select a computer.", MsgBoxStyle.Information)
        Catch
        End Try
    End Sub

#End Region

#Region "Page 14 - SET HOW OFTEN"

    Private Sub btnOftenBack_Click(sender As Object, e As EventArgs) Handles btnOftenBack.Click
        Try
            If mComputerID = 0 Then
                TabControl1.SelectedIndex = 12
                Exit Sub
            End If
            TabControl1.SelectedIndex = 12
            Exit Sub
        Catch
        End Try
    End Sub

    Private Sub btnOftenNext_Click(sender As Object, e As EventArgs) Handles btnOftenNext.Click
        Try
            ' IsNumeric accepts decimals, and CType rounds them, so "0.4" becomes 0 and is
            ' rejected. A value beyond Integer range is rejected before conversion and shows the
            ' message below.
            If IsNumeric(TxtInterval.Text) AndAlso TxtInterval.Text.Length > 0 AndAlso CDbl(TxtInterval.Text) > 0 AndAlso CDbl(TxtInterval.Text) < Integer.MaxValue + 0.5 AndAlso CType(TxtInterval.Text, Integer) > 0 Then
                ' AgentType 1 skips the action and message pages and goes straight to finish (16);
                ' btnFinishBack_Click mirrors this skip.
                If AgentType = 1 Then
                    TabControl1.SelectedIndex = 16
                    LoadFinish()
                Else
                    TabControl1.SelectedIndex = 14
                    LoadContact()
                End If
                Exit Sub
            End If
            MsgBox("Please select a valid interval for this action.", MsgBoxStyle.Information)
        Catch
        End Try
    End Sub

#End Region

#Region "Page 15 - WHAT TO DO"

    Private Sub btnContactBack_Click(sender As Object, e As EventArgs) Handles btnContactBack.Click
        Try
            TabControl1.SelectedIndex = 13
        Catch
        End Try
    End Sub

    Private Sub btnContactNext_Click(sender As Object, e As EventArgs) Handles btnContactNext.Click
        Try
            ' An ID of zero or below means no alert template has been chosen.
            If AlertTemplateSelector.AlertTemplateID > 0 Then
                TabControl1.SelectedIndex = 15
            Else
                MsgBox("Select an Alert Action.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

#End Region

#Region "Page 16 - ALERT MESSAGE"

    Private Sub btnMessageBack_Click(sender As Object, e As EventArgs) Handles btnMessageBack.Click
        Try
            TabControl1.SelectedIndex = 14
        Catch
        End Try
    End Sub

    Private Sub btnMessageNext_Click(sender As Object, e As EventArgs) Handles btnMessageNext.Click
        Try
            If txtAlertMessage.Text.Length > 1 AndAlso txtAlertMessageFailure.Text.Length > 1 Then
                ' Differing subjects only prompt the user: OK continues to finish, and Cancel
                ' stays on this page.
                If txtSubjectFailure.Text <> txtSubjectSuccess.Text Then
                    If MsgBox("Alert Subjects should be the same if you are creating Tickets or Alerts from this monitor." & ControlChars.NewLine & "Are you sure you want to continue?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If
                End If
                TabControl1.SelectedIndex = 16
                LoadFinish()
            Else
                MsgBox("Please Enter an Alert Message.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

#End Region

#Region "Page 17 - FINISH"

    Private Sub btnFinishBack_Click(sender As Object, e As EventArgs) Handles btnFinishBack.Click
        Try
            ' Matches the skip in btnOftenNext_Click, so AgentType 1 returns to the interval page
            ' instead of the message page (15).
            If AgentType = 1 Then
                TabControl1.SelectedIndex = 13
            Else
                TabControl1.SelectedIndex = 15
            End If
        Catch
        End Try
    End Sub

#End Region

End Class
