''' <summary>
''' Loading of the user window: connection, tool tips, saved
''' bounds, then the user's data (LoadData; user 0 is a new user).
''' </summary>
Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The system rights this window checks: adding or changing users, and setting the classes
    ''' (permissions) of a user.
    ''' </summary>
    Private Const USERS_ADD As UserPermissions = UserPermissions.UsersAdd
    Private Const USERS_PERMISSIONS As UserPermissions = UserPermissions.ManagingUserPermissions

    ''' <summary>
    ''' The user folder a new user is stored in (0 for none), and the data access the commands pass.
    ''' </summary>
    Private m_FolderID As Integer
    Private m_DAL As IControlCenterDAL

    ''' <summary>
    ''' The window of the user commands: userID 0 is a new user (stored in folderID), a negative
    ''' userID a new user copied from user -userID.
    ''' </summary>
    Public Sub New(ByVal userID As Integer, ByVal folderID As Integer, ByVal dal As IControlCenterDAL)
        Me.New(userID)
        m_FolderID = folderID
        m_DAL = dal
    End Sub

    Private Sub frmUsers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objDB = objdbfrm
        refreshToolTips()
        Settings.getObjectBounds(Me)
        If m_UserID < 0 Then
            ' A copy shows the source user's data and is saved as a new user.
            LoadData(-m_UserID)
            m_UserID = 0
            txtUserName.Text = "Copy of " & txtUserName.Text
        Else
            LoadData(m_UserID)
        End If
        ' btnOK_Click inserts ("ADD") a new user and updates ("SAVE") a stored one.
        btnOK.Tag = If(m_UserID > 0, "SAVE", "ADD")
    End Sub

    ''' <summary>
    ''' After the insert of a new user: puts it into the folder the window was opened for, and
    ''' makes the next save an update of it.
    ''' </summary>
    Private Sub NewUserAdded()
        If m_UserID <= 0 Then Exit Sub
        If m_FolderID > 0 Then
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "Update users Set FolderID=@folder Where UserID=@user"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@folder", m_FolderID.ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@user", m_UserID.ToString()))
            objDB.ParameterizedNonQuery(query)
        End If
        btnOK.Tag = "SAVE"
    End Sub

End Class
