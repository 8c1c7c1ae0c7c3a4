''' <summary>
''' A dialog that adds or edits one license record for a client. The constructor stores the client
''' and license IDs. Load fills the application list from software on that client's computers and
''' fills the product-key list. It then either loads the existing record or, after a permission
''' check, prepares an empty add form. The OK button's Tag, set in Load to "ADD" or "SAVE", decides
''' whether btnOK_Click inserts or updates. Edit handlers enable OK, and Closing and LoadData read
''' that enabled state as "unsaved changes" before offering to save.
''' </summary>
Public Class frmLicense

    Private m_ClientForm As frmClients
    ''' <summary>
    ''' Zero means a new license is being added; any other value is the row edited, and it selects
    ''' the Save path in Load.
    ''' </summary>
    Private m_LicenseID As Integer
    Private m_ClientID As Integer

    Public Sub New(ByVal ClientID As Integer, _
                   Optional ByVal LicenseID As Integer = 0, _
                   Optional ByVal ClientForm As frmClients = Nothing)
        MyBase.New()

        m_ClientID = ClientID
        m_LicenseID = LicenseID
        m_ClientForm = ClientForm

        InitializeComponent()
        ' Runs after InitializeComponent so the controls it works on already exist.
        ModCombos(Me)

    End Sub

    Private objDB As db
    Private tTip As ToolTip
    Private m_OrigDueDate As Date
    Private m_leaderID As Integer, m_ticketID As Integer

    ''' <summary>
    ''' A new ToolTip is created on each call, and tips are only set up when the ShowToolTips
    ''' setting is on. Closing disposes it, so Load must have called this first.
    ''' </summary>
    Private Sub refreshToolTips()
        tTip = New ToolTip
        If objConfig.Windows("ShowToolTips") Then
            tTip.RemoveAll()
            SetupToolTip(tTip, Me.Text, ToolTipType.Default)
        End If
    End Sub


#Region "Form Sub/Functions"
    Private Sub CloseMe()
        Me.Close()
    End Sub
    Private Sub frmLicense_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objDB = objdbfrm
        refreshToolTips()
        m_OrigDueDate = Now.Date

        ' loading the dropdwon box with list of application names in this client
        cbxAppName.Items.AddRange(objDB.GetValues("Select DISTINCT software.Name From software join computers c on c.computerid=software.computerid where software.name not like '%*' and c.clientid=" & m_ClientID & " Order by software.Name;").ToArray)

        'Adding all available products to dropdown box
        cbxProductKey.Items.Add("Not Selected" & Chr(0) & "0")
        ' Each product item uses the same layout as the placeholder above: text, then Chr(0), then
        ' the row ID. The placeholder therefore carries ID 0.
        cbxProductKey.Items.AddRange(objDB.GetValues("Select convert(concat(ProductName,' - ',License,CHAR(0),ID) using latin1) From productkeys Order by ProductName;").ToArray)
        cbxProductKey.SelectedIndex = 0

        If m_LicenseID <> 0 Then
            btnOK.Text = "Save"
            btnOK.Tag = "SAVE"
            ' OK starts disabled because filling the fields in LoadData fires the change handlers,
            ' which enable it; LoadData disables it again at the end.
            btnOK.Enabled = False
            Me.Text = "Modify an Existing License"
            LoadData()
           
        Else
            ' New records are refused here without permission. Closing is deferred through
            ' BeginInvoke because the form is still inside its Load handler.
            If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.EmailAccess, m_ClientID) = False Then
                MsgBox("You do not have permission to insert new items.", MsgBoxStyle.Critical)
                Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Exit Sub
            End If

            txtLicenseCount.Text = "0"
            btnOK.Text = "Add New"
            btnOK.Tag = "ADD"
            btnOK.Enabled = False
            Me.Text = "Add a New License"
        End If
    End Sub
    Private Sub frmLicense_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' An enabled OK button means unsaved edits. If SaveMessage returns True, the close is
        ' cancelled and the tooltip and window cleanup below is skipped.
        If btnOK.Enabled = True Then
            If SaveMessage() = True Then
                e.Cancel = True : Exit Sub
            End If
        End If

        tTip.Dispose()
        g_OpenWindows.Close(sender, e)
    End Sub

    Public Sub LoadData()
        Try
            ' The same unsaved-change prompt as Closing; a True result abandons the reload, for
            ' example from F5.
            If btnOK.Enabled = True Then
                If SaveMessage() = True Then Exit Sub
            End If

            objDB.SQLString = "Select l.Name,l.SearchString,l.LicenseCount,l.ProductKeyID from licensemanagement l left join productkeys p on p.id=l.productkeyid where l.ID=" & m_LicenseID

            Dim DS As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
            ' With no matching row the fields keep their current values.
            If DS IsNot Nothing AndAlso DS.Tables(0).Rows.Count > 0 Then
                For Each RS As DataRow In DS.Tables(0).Rows
                    cbxAppName.Text = RS.Item(0).ToString
                    txtSearch.Text = RS.Item(1).ToString
                    txtLicenseCount.Text = RS.Item(2).ToString
                    ' The stored ProductKeyID selects the combo position. A DBNull here makes CInt
                    ' throw, and the outer Try swallows it.
                    cbxProductKey.SelectedIndex = FindInCombo(cbxProductKey, CInt(RS.Item(3)), 0)
                Next
            End If
            ' If DS is Nothing, Dispose throws, and this inner Try lets execution still reach the
            ' reset below.
            Try
                DS.Dispose()
            Catch
            End Try
            DS = Nothing

        Catch ex As Exception
        End Try
        ' Runs even after a failed load, so freshly loaded values never count as unsaved changes.
        btnOK.Enabled = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim sSQL As String
            Select Case btnOK.Tag.ToString
                Case "ADD"
                    If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.EmailAccess, m_ClientID) = True Then
                        ' Values follow the column order ClientID, Name, SearchString,
                        ' LicenseCount, ProductKeyID, with the product key coming from the
                        ' selected combo item.
                        sSQL = "Insert into licensemanagement (ClientID,Name,SearchString,LicenseCount,ProductKeyID) Values(" & m_ClientID & ","
                        sSQL &= CheckString(cbxAppName.Text, ",", True)
                        sSQL &= CheckString(txtSearch.Text, ",", True)
                        sSQL &= CheckString(txtLicenseCount.Text, ",", True)
                        sSQL &= GetIDFromCombo(cbxProductKey) & ")"

                        objDB.Execute(sSQL)
                        g_Audit.AuditAction(cbxAppName.Text, AuditActions.AddLicense, m_LicenseID, objDB, "")
                    End If


                Case "SAVE"
                    If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.EmailAccess, m_ClientID) = True Then
                        sSQL = "Update licensemanagement Set "
                        sSQL &= "Name=" & CheckString(cbxAppName.Text, ",", True)
                        sSQL &= "SearchString=" & CheckString(txtSearch.Text, ",", True)
                        sSQL &= "LicenseCount=" & CheckString(txtLicenseCount.Text, ",", True)
                        sSQL &= "ProductKeyID=" & GetIDFromCombo(cbxProductKey) & " "
                        sSQL &= " Where ID=" & m_LicenseID
                        ' The backup from GenerateUpdateBackup is taken before the Update
                        ' executes, so the audit entry records the row as it was before the
                        ' change.
                        g_Audit.AuditAction(cbxAppName.Text, AuditActions.UpdatedLicense, m_LicenseID, objDB, GenerateUpdateBackup("licensemanagement", m_LicenseID, "ID", objDB))
                        objDB.Execute(sSQL)
                    End If

            End Select

            ' Disabling OK before closing keeps Closing from prompting to save again. Any
            ' exception above skips this step and leaves the form open.
            btnOK.Enabled = False
            Me.Close()
        Catch
        End Try
    End Sub

    Private Sub cbxAppName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxAppName.SelectedIndexChanged
        ' For a new license, picking an application copies its name into the search text; when
        ' editing, the stored search string is left as it is.
        If m_LicenseID = 0 Then txtSearch.Text = cbxAppName.Text
        If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.EmailAccess, m_ClientID) = True Then btnOK.Enabled = True
    End Sub

#End Region

#Region "Form Key Events"

    ''' <summary>
    ''' F6 and F8 use PerformClick, so keyboard use takes the same paths as the buttons. F7 does
    ''' nothing when no spell checker exists.
    ''' </summary>
    Private Sub MEKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F5
                    LoadData() : Exit Sub
                Case Keys.F7
                    If g_SpellCheck IsNot Nothing Then
                        g_SpellCheck.SpellCheck(Me) : Exit Sub
                    End If
                Case Keys.F8
                    btnCancel.PerformClick() : Exit Sub
                Case Keys.F6
                    btnOK.PerformClick() : Exit Sub
                Case Keys.F12
                    Search(Me) : Exit Sub
                Case Keys.F1
                    OpenHelp(Me.Name) : Exit Sub
            End Select
        Catch
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' One handler serves all four inputs. OK is only enabled for users with the client permission,
    ''' and that state in turn drives the unsaved-change prompts.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged, cbxProductKey.SelectedIndexChanged, cbxAppName.TextChanged, txtLicenseCount.TextChanged
        If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.EmailAccess, m_ClientID) = True Then btnOK.Enabled = True
    End Sub

End Class
