' Handles input on the get-started form. One shared handler watches twelve column-mapping combo
' boxes, stops any two of them from picking the same column, and turns on the import button only
' when the company, email, first-name and last-name mappings are all set. Other handlers open the
' agent link through the main form, launch a local ConnectWise instructions file, and filter
' keystrokes in the user-name, phone and fax text boxes.
Imports EvvaLin.Controls
Imports EvvaLin.Data
Imports EvvaLin.Extensions
Imports MireVia.AccountManagers
Imports System.Windows.Forms


Imports OfficeOpenXml

Partial Public Class frmGetStarted
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 0 means "not mapped" and any other index picks a source column. The import button is
    ''' disabled first, so every early exit below leaves it off.
    ''' </summary>
    Private Sub cbxCompany_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxAddress1.SelectedIndexChanged, cbxAddress2.SelectedIndexChanged, cbxCity.SelectedIndexChanged, cbxCompany.SelectedIndexChanged, cbxCountry.SelectedIndexChanged, cbxEmail.SelectedIndexChanged, cbxFax.SelectedIndexChanged, cbxFirstName.SelectedIndexChanged, cbxLastName.SelectedIndexChanged, cbxPhone.SelectedIndexChanged, cbxState.SelectedIndexChanged, cbxZip.SelectedIndexChanged
        Try
            btnImport.Enabled = False
            Dim mappingCombo As ComboBox = DirectCast(sender, ComboBox)
            ' Clearing a mapping needs no duplicate check, and import stays disabled.
            If mappingCombo.SelectedIndex = 0 Then
                Exit Sub
            End If

            ' Each check resets the changed combo to 0 if another combo already holds its column.
            ' For example, picking index 3 in cbxCity while cbxCompany holds 3 sets cbxCity back
            ' to 0. That assignment raises this handler again, which then takes the index-0 exit.
            ' Later checks then compare against 0 and can only reassign 0.
            If cbxAddress1 IsNot mappingCombo AndAlso cbxAddress1.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxAddress2 IsNot mappingCombo AndAlso cbxAddress2.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxCity IsNot mappingCombo AndAlso cbxCity.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxCountry IsNot mappingCombo AndAlso cbxCountry.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxCompany IsNot mappingCombo AndAlso cbxCompany.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxEmail IsNot mappingCombo AndAlso cbxEmail.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxFax IsNot mappingCombo AndAlso cbxFax.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxFirstName IsNot mappingCombo AndAlso cbxFirstName.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxLastName IsNot mappingCombo AndAlso cbxLastName.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxPhone IsNot mappingCombo AndAlso cbxPhone.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If
            If cbxState IsNot mappingCombo AndAlso cbxState.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If

            If cbxZip IsNot mappingCombo AndAlso cbxZip.SelectedIndex = mappingCombo.SelectedIndex Then
                mappingCombo.SelectedIndex = 0
            End If


            ' Only these four mappings are required; address, city, state, zip, country, phone and
            ' fax may stay unmapped.
            If cbxCompany.SelectedIndex = 0 Then
                Exit Sub
            End If
            If cbxEmail.SelectedIndex = 0 Then
                Exit Sub
            End If
            If cbxFirstName.SelectedIndex = 0 Then
                Exit Sub
            End If
            If cbxLastName.SelectedIndex = 0 Then
                Exit Sub
            End If


            ' Reached only when all four required mappings are non-zero. An exception thrown
            ' earlier is discarded by the empty Catch, which leaves the button disabled.
            btnImport.Enabled = True
        Catch
        End Try
    End Sub


    Private Sub lblAgentLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblAgentLink.LinkClicked
        ' The label's own displayed text is used as the link target.
        objFrmMain.OpenWindow_Link(lblAgentLink.Text, Nothing, False)
    End Sub

    Private Sub llConnectwiseHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llConnectwiseHelp.LinkClicked
        ' %programfiles% is expanded and the path is wrapped in quotes so that spaces in the
        ' folder name stay within one argument.
        RunProcess(Environment.ExpandEnvironmentVariables("""%programfiles%\Evvalin\ConnectWiseInstructions.mht"" "), "")
    End Sub

    Private Sub txtUserName_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtUserName.KeyPress
        Try
            ' Setting Handled drops a typed '@' from the user name. Pasted text does not raise
            ' KeyPress and is not filtered.
            If (e.KeyChar = "@"c) Then
                e.Handled = True
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub txtFax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPhone.KeyPress, txtFax.KeyPress, txtAPhone.KeyPress, txtAFax.KeyPress
        Try
            ' Digits, control keys such as Backspace, separators, whitespace and punctuation such
            ' as '(', '-' and '.' pass. Letters and symbols such as '+' are dropped, because '+'
            ' is a math symbol rather than punctuation.
            If (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar)) Then
            Else
                e.Handled = True
            End If

        Catch
        End Try
    End Sub

    Private Sub txtPhone_LocationChanged(sender As Object, e As EventArgs) Handles txtPhone.LocationChanged
    End Sub


End Class
