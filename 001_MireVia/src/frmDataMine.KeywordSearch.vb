' Keyword and field searches for the data-mining form, with the handlers that start them from the
' keyboard. Pressing Enter in a search field calls the matching search button handler. Pressing
' Enter in the keyword box resets every category page counter to 1, rebuilds the list view
' headers, and runs psSearch. psSearch fills the list from one chosen category, or from all eight
' in a fixed order. The Selecting handler and _SwitchtoAdvancedSearch together bring back the
' advanced-search control after the keyword tab has forced the legacy one.
Partial Public Class frmDataMine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One page counter per search category; psResetPages sets each to 1 before every new keyword
    ''' search.
    ''' </summary>
    Public g_ComputersPage As Integer
    Public g_ContactsPage As Integer
    Public g_NetworkDevicesPage As Integer
    Public g_TicketsPage As Integer
    Public g_ClientsPage As Integer
    Public g_LocationsPage As Integer
    Public g_ProductKeysPage As Integer
    Public g_PasswordsPage As Integer

    ''' <summary>
    ''' True only while the legacy control is showing because the keyword tab forced it; leaving
    ''' that tab then restores the advanced control.
    ''' </summary>
    Private _SwitchtoAdvancedSearch As Boolean

#Region "Keyboard Shortcuts"

    ''' <summary>
    ''' The search handlers are called with Nothing for sender and e, so they must not read either
    ''' argument.
    ''' </summary>
    Private Sub HardSearch_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtAddress.KeyUp, txtCity.KeyUp, txtFax.KeyUp, txtName.KeyUp, txtPhone.KeyUp, txtState.KeyUp, txtSupportmin.KeyUp, txtZip.KeyUp
        Try
            If (e.KeyCode) = Keys.Enter Or (e.KeyCode) = Keys.Return Then
                Call btnSearch_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            LogException(ex, "Error in HardSearch_KeyUp: ")
        End Try
    End Sub

    Private Sub TikSearch_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbxSubject.KeyUp, cbxStatus.KeyUp, cbxOwner.KeyUp, txtData.KeyUp, txtTicketID.KeyUp
        Try
            If (e.KeyCode) = Keys.Enter Or (e.KeyCode) = Keys.Return Then
                Call btnTikSearch_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            LogException(ex, "Error in TikSearch_KeyUp: ")
        End Try
    End Sub

    Private Sub DriveSearch_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbxFree.KeyUp, cbxSize.KeyUp, cbxModel.KeyUp, cbxFrag.KeyUp, cbxMFT.KeyUp
        Try
            If (e.KeyCode) = Keys.Enter Or (e.KeyCode) = Keys.Return Then
                Call btnDriveSearch_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            LogException(ex, "Error in DriveSearch_KeyUp: ")
        End Try
    End Sub

#End Region

    Private Sub lvMain_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvMain.ColumnClick
        ' Column sorting is turned off while the first tab is selected.
        If TabControl1.SelectedIndex = 0 Then Exit Sub
        modUtil.SetListViewSorter(sender, e)
    End Sub

    Private Sub Tab_Select(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting

        If e.TabPage.Text = "Keyword" Then 'User may have clicked on the keyword search tab
            ' The list view is hidden while the advanced control is in use, so the switch to
            ' legacy happens only then.
            If lvMain.Visible = False Then 'really want to switch but i may want to remember previous control
                Call SwitchToLegacyControl(Nothing, Nothing)
                _SwitchtoAdvancedSearch = True
            End If
        Else 'User may have clicked on a tab other than the keyword search tab. 
            ' Switch back only when the keyword tab forced the legacy control; a legacy view the
            ' user chose stays as it is.
            If _SwitchtoAdvancedSearch = True Then 'is it why i switched to legacy?
                Call SwitchToAdvancedSearchControl(Nothing, Nothing)
                _SwitchtoAdvancedSearch = False
            End If
        End If
    End Sub

    Private Sub txtKeyword_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyword.KeyUp
        Try
            If (e.KeyCode) = Keys.Enter Then
                ' Page counters are reset first so that a new keyword starts each category at page
                ' 1.
                psResetPages()
                lvMain.Clear()
                psFillHeaders()
                ' Lets the cleared list and new headers paint before a search that may take a
                ' while.
                Application.DoEvents()

                psSearch()
            End If
        Catch ex As Exception
            LogException(ex, "Error in txtKeyword_KeyUp: ")
        End Try
    End Sub

    Sub psResetPages()
        g_ComputersPage = 1
        g_ContactsPage = 1
        g_NetworkDevicesPage = 1
        g_TicketsPage = 1
        g_ClientsPage = 1
        g_LocationsPage = 1
        g_ProductKeysPage = 1
        g_PasswordsPage = 1
    End Sub

    Sub psSearch()

        Try

            ' Text of only spaces gets past this test and is then searched as an empty keyword
            ' after trimming.
            If Me.txtKeyword.Text = "" Then

            Else

                Dim Keyword As String = Trim(Me.txtKeyword.Text)

                ' Each apostrophe is doubled, the standard escaping for a single-quoted SQL
                ' literal.
                Keyword = Keyword.Replace("'", "''")
                lvMain.BeginUpdate()
                Try

                ' The test ignores case. For the category "Tickets", the header index is looked up
                ' with "TICKETS", while psFillArea receives "Tickets".
                If UCase(Me.cboCategory.Text) <> "ALL" Then
                    psFillArea(psGetHeaderIndex(Trim(UCase(Me.cboCategory.Text))), Trim(Me.cboCategory.Text), Keyword)
                Else
                    psFillArea(psGetHeaderIndex("CLIENTS"), "CLIENTS", Keyword)
                    psFillArea(psGetHeaderIndex("CONTACTS"), "CONTACTS", Keyword)
                    psFillArea(psGetHeaderIndex("COMPUTERS"), "COMPUTERS", Keyword)
                    psFillArea(psGetHeaderIndex("NETWORK DEVICES"), "NETWORK DEVICES", Keyword)
                    psFillArea(psGetHeaderIndex("PASSWORDS"), "PASSWORDS", Keyword)
                    psFillArea(psGetHeaderIndex("PRODUCT KEYS"), "PRODUCT KEYS", Keyword)
                    psFillArea(psGetHeaderIndex("TICKETS"), "TICKETS", Keyword)
                    psFillArea(psGetHeaderIndex("LOCATIONS"), "LOCATIONS", Keyword)
                End If

                ' Runs only when every fill has succeeded; an exception skips it and goes to the
                ' outer Catch.
                modMainHelper.setColumnWidth(lvMain, 350)

                Finally
                ' Sits in Finally so that the list view redraws even when a fill throws.
                lvMain.EndUpdate()
                End Try

            End If

        Catch ex As Exception
            LogException(ex, "Error in psSearch: ")
        End Try

    End Sub

End Class
