''' <summary>
''' Loading of the user window (its Load handler was missing): connection, tool tips, saved
''' bounds, then the user's data (LoadData; user 0 is a new user).
''' </summary>
Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form

    Private Sub frmUsers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objDB = objdbfrm
        refreshToolTips()
        Settings.getObjectBounds(Me)
        LoadData(m_UserID)
    End Sub

End Class
