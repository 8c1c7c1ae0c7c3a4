Public Class frmSelectID
    ''' <summary>
    ''' "0" means no ID is chosen; it stays so after Cancel or when nothing is selected.
    ''' </summary>
    Private m_ID As String = "0"
    Private m_ReplaceAll As Boolean = False
    Private m_Status As String = ""
    Private m_ItemEdit As Boolean = False
    ''' <summary>
    ''' </summary>
    ''' <param name="sql">should be the full SQL statement to get a dataset
    ''' that will provide the ID, Name, and Notes for the ID replacement</param>
    ''' <param name="status">optional label text to display status for this
    ''' form</param>
    ''' <param name="replaceall">optional boolean to enable checkbox and set default
    ''' value for the Replace All option checkbox</param>
    ''' <remarks></remarks>
    Public Sub New(Optional ByVal sql As String = "", Optional ByVal status As String = "", Optional ByVal replaceall As Boolean = False)
        ' This call is required by the Windows Form Designer.
        Call InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Status = status
        m_ReplaceAll = replaceall
        ' LoadList reads m_Status and m_ReplaceAll, so both must be assigned before this call.
        Call LoadList(sql)

    End Sub

    Private Sub LoadList(ByVal sql As String)
        Dim ds As DataSet
        Dim itemRow As DataRow
        Dim listItem As ListViewItem

        ' Set while filling so any selection events raised by the list are ignored by
        ' lstMain_ItemSelectionChanged.
        m_ItemEdit = True
        If m_Status.Length > 0 Then
            lblStatus.Text = m_Status
        Else
            lblStatus.Visible = False
        End If
        chkUseForAll.Checked = m_ReplaceAll

        ' Each row must have ID, Name and Notes columns or reading it throws; a Nothing result
        ' leaves the list unchanged.
        ds = objdbfrm.ExecuteDataTable(sql)
        If Not (ds Is Nothing) Then
            Call lstMain.Items.Clear()
            If (ds.Tables(0).Rows.Count > 0) Then
                For Each itemRow In ds.Tables(0).Rows
                    listItem = lstMain.Items.Add(itemRow("ID").ToString)
                    listItem.SubItems.Add(itemRow("Name").ToString)
                    listItem.SubItems.Add(itemRow("Notes").ToString)
                    listItem = Nothing
                Next itemRow
            End If
            Call ds.Dispose()
        End If
        ds = Nothing
        m_ItemEdit = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub lstMain_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstMain.ItemSelectionChanged
        If (m_ItemEdit = True) Then
            Exit Sub
        End If
        m_ItemEdit = True
        ' Deselecting the current item arrives here with its text equal to m_ID, so it resets to
        ' "0"; the newly selected item's event then stores its own ID.
        If (e.Item.Text <> "0") AndAlso (e.Item.Text = m_ID) Then
            m_ID = "0"
        Else
            m_ID = e.Item.Text
        End If
        m_ItemEdit = False
    End Sub

    Private Sub chkUseForAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUseForAll.CheckedChanged
        m_ReplaceAll = DirectCast(sender, CheckBox).Checked
    End Sub

    Public ReadOnly Property ID() As String
        Get
            Return m_ID
        End Get
    End Property

    Public ReadOnly Property ReplaceAll() As Boolean
        Get
            Return m_ReplaceAll
        End Get
    End Property

    Public ReadOnly Property Status() As String
        Get
            Return m_Status
        End Get
    End Property

End Class
