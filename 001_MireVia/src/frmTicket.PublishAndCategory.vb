' Handles two ticket-form events: toggling the publish checkbox, which inserts or deletes the
' ticket's informationbase row after a yes/no prompt, and changing the time category, which
' updates a tooltip. The checkbox Tag holds the published state (1 or 0). Comparing it with
' Checked lets programmatic reverts pass through the handler without acting again.
Imports EvvaLin.Data
Imports EvvaLin.Controls
Imports EvvaLin.ApplicationUtility
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports EvvaLin.Library
Imports Microsoft.Win32
Imports MireVia.modMisc

Partial Public Class frmTicket
    Inherits System.Windows.Forms.Form

    Private Sub chkPublish_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPublish.CheckedChanged
        'Allow publish to Info Base
        Try
            ' A Nothing Tag skips this branch. CInt(Nothing) is 0, so it also skips the removal
            ' branch.
            If Not chkPublish.Tag Is Nothing AndAlso CInt(chkPublish.Tag) = 0 AndAlso chkPublish.Checked Then
                'Add to info base 
                If m_ClientID > 0 Then
                    If MsgBox("Add Ticket to the Information Base", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' Keyed by the ticket ID. Category 0, importance 5, rating 100, views 1,
                        ' article 0 and the current time are fixed; the author is the owner label
                        ' without its prefix.
                        objdb.Execute("Insert Into informationbase (ID,Title,Author,Category,Importance,Rating,Views,Article,DateUpdated,ClientLimited) Values(" & mTicketID & "," & CheckString(txtSubject.Text, ",", True) & CheckString(lblOwnerLabel.Text.Replace("Owner:  ", ""), ",", True) & "0,5,100,1,0,NOW()," & m_ClientID & ");")
                        txtInfoTitle.Text = txtSubject.Text
                        txtInfoAuthor.Text = lblOwnerLabel.Text.Replace("Owner:  ", "")
                        btnSaveInfo.Enabled = False
                        ' Tag 1 routes the next uncheck to the removal branch.
                        chkPublish.Tag = 1
                        pnlInfoData.Enabled = True
                    Else
                        ' Reverting re-raises the event; with Tag 0 and unchecked, neither branch
                        ' runs.
                        chkPublish.Checked = False
                    End If
                Else
                    MsgBox("Client must be set before publishing this aricle.", MsgBoxStyle.Exclamation)
                End If
            ElseIf CInt(chkPublish.Tag) = 1 AndAlso Not chkPublish.Checked Then
                'Remove from Info Base
                If MsgBox("Remove Ticket from the Information Base", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Deletes the row inserted above, matched by the same ticket ID.
                    objdb.Execute("Delete From informationbase Where ID=" & mTicketID)
                    txtInfoTitle.Text = ""
                    txtInfoAuthor.Text = ""
                    txtInfoData.Text = ""
                    txtInfoKeywords.Text = ""
                    chkInfoArticle.Checked = False
                    chkInfoPublic.Checked = False
                    cbxInfoCat.SelectedIndex = 0
                    cbxInfoSCat.SelectedIndex = 0
                    cbxInfoImportance.SelectedIndex = 4
                    btnSaveInfo.Enabled = False
                    chkPublish.Tag = 0
                    pnlInfoData.Enabled = False
                Else
                    ' Re-raises the event with Tag 1 and checked, which matches no branch.
                    chkPublish.Checked = True
                End If
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error on publish change. Ex: {0}", ex.Message))
            MsgBox("Information Base could not be updated: " & ex.Message, MsgBoxStyle.Exclamation)
            ' Puts Checked back in line with Tag, the last state the database accepted.
            chkPublish.Checked = (CInt(chkPublish.Tag) = 1)
        End Try
    End Sub

    Private Sub cbxTimeCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxTimeCategory.SelectedIndexChanged
        If cbxTimeCategory.SelectedIndex > -1 Then
            ' TimeTips is read by the same index as the combo items, so it must hold one entry per
            ' item.
            tTip.SetToolTip(cbxTimeCategory, TimeTips.Item(cbxTimeCategory.SelectedIndex).ToString)
        End If
    End Sub

End Class
