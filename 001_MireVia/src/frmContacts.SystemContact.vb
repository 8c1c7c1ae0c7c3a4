''' <summary>
''' System contacts (the System Contacts grid): contacts of no client, client 0. Their window
''' keeps the client and location at Not Specified.
''' </summary>
Partial Public Class frmContacts

    Private m_IsSystemContact As Boolean

    Public Sub New(ByVal ContactID As Integer, ByVal isSystemContact As Boolean)
        Me.New(ContactID)
        m_IsSystemContact = isSystemContact
    End Sub

    Public Sub New(ByVal ID As Integer, ByVal Mode As Integer, ByVal isSystemContact As Boolean)
        Me.New(ID, Mode)
        m_IsSystemContact = isSystemContact
    End Sub

    ''' <summary>
    ''' After the Load handlers filled the form, a system contact has its client and location
    ''' fixed at Not Specified (id 0).
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        If Not m_IsSystemContact OrElse IsDisposed Then Exit Sub
        If cbxClients.Items.Count > 0 Then cbxClients.SelectedIndex = 0
        If cbxLocations.Items.Count > 0 Then cbxLocations.SelectedIndex = 0
        cbxClients.Enabled = False
        cbxLocations.Enabled = False
        Me.Text &= " (System Contact)"
    End Sub

End Class
