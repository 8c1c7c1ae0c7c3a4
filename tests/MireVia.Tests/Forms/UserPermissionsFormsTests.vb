Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The user permissions window: its Scripts branch shows the scripts the inspected user's classes
''' may edit, each in its folder however deep. Rows of the tests are named uptest* and removed again.
''' </summary>
<Collection("Forms")>
Public Class UserPermissionsFormsTests
    Implements IDisposable
    Private Const UserId As Integer = 923701, ClassId As Integer = 923701, RootFolder As Integer = 923701, ScriptId As Integer = 923701

    Public Sub New()
        SignInForForms()
        RemoveRows()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveRows()
    End Sub

    Private Shared Sub RemoveRows()
        Run("DELETE FROM users WHERE UserID=@p0 AND Name='uptest-user'", UserId)
        Run("DELETE FROM userclasses WHERE ClassID=@p0 AND Name='uptest class'", ClassId)
        Run("DELETE FROM scriptfolders WHERE Name LIKE 'uptest%'")
        Run("DELETE FROM lt_scripts WHERE ScriptID=@p0 AND ScriptName='uptest script'", ScriptId)
    End Sub

    <Fact>
    Public Sub ScriptsBranch_ShowsTheUsersScriptInItsNestedFolder()
        ' The user's one class gives Scripts access only; the script is theirs to edit, not admin's.
        Run("INSERT INTO userclasses (ClassID, Name, Permissions) VALUES (@p0, 'uptest class', @p1)", ClassId, 1L << CInt(PermissionsManager.UserPermissions.Script_Access))
        Run("INSERT INTO users (UserID, Name, ClientID) VALUES (@p0, 'uptest-user', @p1)", UserId, ClassId & ",")
        ' "uptest b" sits in "uptest a" and sorts after it, so it is read before its parent.
        Run("INSERT INTO scriptfolders (FolderID, ParentID, Name) VALUES (@p0, 0, 'uptest root'), (@p0 + 1, @p0, 'uptest a'), (@p0 + 2, @p0 + 1, 'uptest b')", RootFolder)
        Run("INSERT INTO lt_scripts (ScriptID, ScriptName, FolderID, EditPermission) VALUES (@p0, 'uptest script', @p1, @p2)", ScriptId, RootFolder + 2, ClassId & ",")
        Using frm As New frmUserPerm(0)
            ShowWindow(frm)
            frm.LoadUser(UserId)
            Dim root As TreeNode = frm.tvMain.Nodes(3).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "uptest root")
            Assert.Equal("uptest a\uptest b\uptest script", root.Nodes(0).Nodes(0).Nodes(0).FullPath.Substring(root.FullPath.Length + 1))
        End Using
    End Sub
End Class
