''' <summary>
''' Edits one row of the routers table. The ID passed to the constructor (0 for a new router) is
''' kept in m_RouterID, and Load hands it to loadData. loadData fills the manufacturer list, then
''' either copies the stored row into the controls or blanks them. Picking a manufacturer refills
''' the model, version and port lists from rows with that manufacturer, and any text edit enables
''' Save. Save writes all fields with an insert that updates on a duplicate key and closes with OK,
''' while Cancel closes with Cancel.
''' </summary>
Public Class frmRouterDialog
    ''' <summary>
    ''' Router being edited, where 0 means a new record; set by the constructors and loadData and
    ''' reset when the form closes.
    ''' </summary>
    Dim m_RouterID As Int32

    Public Sub New()
        InitializeComponent()
        m_RouterID = 0
    End Sub
    Public Sub New(ByVal routerID As Int32)
        InitializeComponent()
        m_RouterID = routerID
    End Sub

    Private Sub frmRouterDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Because of this reset the field reads 0 after the dialog closes, even when Save has just
        ' stored a newly assigned ID in it.
        m_RouterID = 0
    End Sub

    Private Sub frmRouterDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadData(m_RouterID)
    End Sub
    ''' <summary>
    ''' Can be called from elsewhere in the assembly to switch the open dialog to another router;
    ''' calling it with no argument gives a blank new-router form. It returns at once while objdbfrm
    ''' is unset.
    ''' </summary>
    Friend Sub loadData(Optional ByVal routerID As Int32 = 0)
        Dim sql As String
        Dim ds As DataSet

        If objdbfrm Is Nothing Then Exit Sub

        m_RouterID = routerID

        ' %ITEM% is a column placeholder, so one query template serves several columns once the
        ' name is substituted.
        sql = "select distinct %ITEM% from routers order by MFG"
        cbxMFG.Items.Clear()
        cbxMFG.Items.AddRange(objdbfrm.GetValues(sql.Replace("%ITEM%", "MFG")).ToArray)

        If m_RouterID > 0 Then
            sql = "select MFG,Model,Version,Port,UserID,Pass from routers where RouterID=" & routerID
            ds = objdbfrm.ExecuteDataTable(sql)
            If Not ds Is Nothing Then
                ' When no row matches, the controls keep whatever they already held.
                If ds.Tables(0).Rows.Count > 0 Then
                    With ds.Tables(0).Rows(0)
                        cbxMFG.Text = .Item("MFG").ToString
                        cbxModel.Text = .Item("Model").ToString
                        cbxVersion.Text = .Item("Version").ToString
                        cbxPort.Text = .Item("Port").ToString
                        txtUser.Text = .Item("UserID").ToString
                        txtPassword.Text = .Item("Pass").ToString
                    End With
                End If
                ds.Dispose()
            End If
            ds = Nothing
        Else
            cbxMFG.SelectedIndex = -1
            cbxModel.SelectedIndex = -1
            cbxVersion.SelectedIndex = -1
            cbxPort.SelectedIndex = -1
            txtUser.Text = ""
            txtPassword.Text = ""
        End If
        sql = Nothing

        ' Filling the controls raises TextChanged, which enables Save, so Save is disabled last
        ' and the form opens with no pending edit.
        btnSave.Enabled = False
    End Sub
    Private Sub cbxMFG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxMFG.SelectedIndexChanged
        Dim sql As String
        If sender Is cbxMFG Then
            ' One where-clause template feeds all three dependent lists; each gets the distinct
            ' values for the chosen manufacturer, and its first entry is preselected.
            sql = "select distinct %ITEM% from routers where MFG=" & CheckString(cbxMFG.Text, ";", True)
            cbxModel.Items.Clear()
            cbxModel.Items.AddRange(objdbfrm.GetValues(sql.Replace("%ITEM%", "Model")).ToArray)
            If cbxModel.Items.Count > 0 Then cbxModel.SelectedIndex = 0
            cbxVersion.Items.Clear()
            cbxVersion.Items.AddRange(objdbfrm.GetValues(sql.Replace("%ITEM%", "Version")).ToArray)
            If cbxVersion.Items.Count > 0 Then cbxVersion.SelectedIndex = 0
            cbxPort.Items.Clear()
            cbxPort.Items.AddRange(objdbfrm.GetValues(sql.Replace("%ITEM%", "Port")).ToArray)
            If cbxPort.Items.Count > 0 Then cbxPort.SelectedIndex = 0
            sql = Nothing
        End If
    End Sub
    Private Sub cbxMFG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxMFG.TextChanged, cbxModel.TextChanged, cbxVersion.TextChanged, cbxPort.TextChanged, txtUser.TextChanged, txtPassword.TextChanged
        btnSave.Enabled = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sql As String
        sql = "insert into routers ("
        ' With an existing ID the key is written so the duplicate-key clause updates that row;
        ' without one the column is left out and the database assigns it.
        If m_RouterID > 0 Then sql &= "RouterID,"
        sql &= "MFG, Model,Version,Port,UserID,Pass) "
        sql &= "VALUES("
        ' The second argument is the text that follows each value, a comma for each one and a
        ' parenthesis for the last, which closes the VALUES list.
        If m_RouterID > 0 Then sql &= CheckString(CStr(m_RouterID), ",", True)
        sql &= CheckString(cbxMFG.Text, ",", True)
        sql &= CheckString(cbxModel.Text, ",", True)
        sql &= CheckString(cbxVersion.Text, ",", True)
        sql &= CheckString(cbxPort.Text, ",", True)
        sql &= CheckString(txtUser.Text, ",", True)
        sql &= CheckString(txtPassword.Text, ")", True)
        sql &= " on duplicate key update "
        If m_RouterID > 0 Then sql &= "`RouterID`=VALUES(`RouterID`),"
        sql &= "`MFG`=VALUES(`MFG`),`Model`=VALUES(`Model`),`Version`=VALUES(`Version`),`Port`=VALUES(`Port`),"
        sql &= "`UserID`=VALUES(`UserID`),`Pass`=VALUES(`Pass`)"
        objdbfrm.SQLString = sql
        ' Only a new record reads a result back, and ExecuteSQLL's return value is stored as
        ' m_RouterID.
        If m_RouterID > 0 Then
            objdbfrm.Execute(objdbfrm.SQLString)
        Else
            m_RouterID = objdbfrm.ExecuteSQLL(objdbfrm.SQLString)
        End If
        objdbfrm.SQLString = ""
        sql = Nothing
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
