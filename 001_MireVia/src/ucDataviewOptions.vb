''' <summary>
''' Lets a user pick a dataview, the scope it applies to, and an optional extra filter. On load it
''' fills the view list from the database and selects the first scope type. Changing that type
''' refills the item list. Changing the view, the type or the item raises IconChanged. The ViewType
''' setter fills the item list, so it must run before the TypeID setter.
''' </summary>
Public Class ucDataviewOptions
    Dim m_Icon As Image

    Public Event IconChanged(sender As Object, e As EventArgs)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub ucDataviewOptions_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            If objdbfrm Is Nothing Then Exit Sub
            ' Each entry is folder\view name, a NUL character, then the DataViewID, so one string
            ' carries both the name and the ID.
            cbxViewID.Items.AddRange(objdbfrm.GetValues("Select convert(concat(dataviewfolders.`Name`,'\\',dataviews.`Name`,CHAR(0),`DataViewID`) using UTF8) from dataviews join dataviewfolders using (FolderID) order by dataviewfolders.`Name`, dataviews.`Name`").ToArray)
            cbxType.SelectedIndex = 0
        Catch ex As Exception
            ' Even when the query fails, the first scope type is selected so the item panel is set
            ' up before the warning appears.
            If cbxType.SelectedIndex = -1 AndAlso cbxType.Items.Count > 0 Then cbxType.SelectedIndex = 0
            MessageBox.Show("Unable to load the dataview list: " & ex.Message, "Dataview Options", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub cbxViewID_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbxViewID.SelectedIndexChanged
        Try
            Dim iconIndex As Integer = -1, iconString As String

            ' IconControl holds an image index before a '|'. A missing row gives the default
            ' '-1|', and an empty value becomes -1; both leave the previous icon unchanged.
            ' Example: '5|x' selects image 5 of the navigation list. A non-numeric prefix throws,
            ' and the empty Catch drops the change.
            iconString = objdbfrm.GetValue("select IconControl from dataviews where DataViewID=" & ViewID, "-1|")
            If iconString.Length = 0 Then iconString = "-1"
            iconIndex = iconString.Split("|"c)(0)
            iconString = Nothing

            If iconIndex > -1 Then
                m_Icon = objFrmMain.imgListNav.Images(iconIndex)
            End If

            iconIndex = 0

            ' The icon image itself is the sender, and no event args are passed.
            RaiseEvent IconChanged(m_Icon, Nothing)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub cbxType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxType.SelectedIndexChanged
        lblTypeID.Text = "Select an Item"
        ' Index 0 means no scope, so the item panel is hidden. Indexes 1 to 4 load clients,
        ' locations, agents or groups.
        pnlTypeID.Visible = cbxType.SelectedIndex > 0
        cbxTypeID.Text = ""
        cbxTypeID.Items.Clear()
        Select Case cbxType.SelectedIndex
            Case 0
                RaiseEvent IconChanged(sender, e)
            Case 1
                cbxTypeID.Items.AddRange(objCache.ClientList.ToArray)
                lblTypeID.Text = "Select a Client"
            Case 2
                cbxTypeID.Items.AddRange(objCache.LocationsList.ToArray)
                lblTypeID.Text = "Select a Location"
            Case 3
                ' Agent entries use the same name, NUL, ID layout as the view list.
                cbxTypeID.Items.AddRange(objdbfrm.GetValues("select convert(concat(`Name`,CHAR(0),`ComputerID`) using UTF8) from computers order by `Name`").ToArray)
                lblTypeID.Text = "Select an Agent"
            Case 4
                cbxTypeID.Items.AddRange(objCache.GroupList.ToArray)
                lblTypeID.Text = "Select a Group"
        End Select

    End Sub

    Private Sub cbxTypeID_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxTypeID.SelectedIndexChanged
        RaiseEvent IconChanged(sender, e)
    End Sub

    Public Property Icon() As Image
        Get
            Return m_Icon
        End Get
        Set(ByVal value As Image)
            m_Icon = value
        End Set
    End Property
    Public Property ViewID() As Integer
        Get
            Dim val As Integer = GetIDFromCombo(cbxViewID)

            Return val
        End Get
        Set(ByVal value As Integer)
            cbxViewID.SelectedIndex = getComboSelectedIndex(cbxViewID, value)
        End Set
    End Property
    Public Property ViewType() As Integer
        Get
            Return cbxType.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' -1 (no selection) is mapped to the first type.
            If value = -1 Then value = 0
            cbxType.SelectedIndex = value
        End Set
    End Property
    Public Property TypeID() As Integer
        Get
            Return GetIDFromCombo(cbxTypeID)
        End Get
        Set(ByVal value As Integer)
            ' This does nothing while the item list is empty or when the ID is zero or less.
            If cbxTypeID.Items.Count > 0 AndAlso value > 0 Then cbxTypeID.SelectedIndex = getComboSelectedIndex(cbxTypeID, value)
        End Set
    End Property
    Public Property ExtraWhere() As String
        Get
            Return txtExtraWhere.Text
        End Get
        Set(ByVal value As String)
            txtExtraWhere.Text = value
        End Set
    End Property
    Public Property ExtraWhereOnly() As Boolean
        Get
            Return chkExtraWhereOnly.Checked
        End Get
        Set(ByVal value As Boolean)
            chkExtraWhereOnly.Checked = value
        End Set
    End Property

End Class
