Imports MireVia
Imports Xunit

''' <summary>
''' StartMe's sign-in path after the login window (permissions, config, cache), in its order,
''' against the loaded database: no step may log a SQL error.
''' </summary>
Public Class SignInPathTests
    Private Class SqlErrorListener
        Inherits TraceListener

        Public ReadOnly Errors As New List(Of String)

        Public Overrides Sub Write(message As String)
        End Sub

        Public Overrides Sub WriteLine(message As String)
            If message.Contains("SQL Error") Then Errors.Add(message)
        End Sub
    End Class

    <Fact>
    Public Sub AfterTheLoginWindow_PermissionsConfigAndCacheLoadWithoutASqlError()
        SignIn()
        Dim listener As New SqlErrorListener
        Trace.Listeners.Add(listener)
        Try
            modMain.objConfig.SetServer()
            Using objdbLogin As New db
                objdbLogin.ExecuteDataTable("Select Filename,lastedit from Documents where DocumentID=-1 Limit 1;")
                Dim evvalinContext As New Global.EvvaLinCommon.ManagedSqlContext(New ManagedSQLConnection(modMain.objConfig))
                Dim permissionRepository As New Global.EvvaLinCommon.PermissionRepository(modMain.objConfig, New EvvaLinConnection.EvvaLinConnectionFactory, evvalinContext)
                modMain.g_Permissions = New PermissionsManager(modMain.objConfig.Username, permissionRepository)
                modMain.objdbfrm = objdbLogin
                modMain.objConfig.LoadRegistryfromDB(objdbLogin)
                modMain.objConfig.LoadConfig(objdbLogin, False)
                modMain.objCache = New clsCache
                modMain.objCache.LoadCache(objdbLogin)
                modMain.objCache.ReloadCache(objdbLogin)

                Assert.True(CInt(objdbLogin.GetValue("Select Count(*) From UserSec Where UserID=" & modMain.g_Permissions.User.UserID, "-9999")) >= 1)
            End Using
            Assert.Empty(listener.Errors)
        Finally
            Trace.Listeners.Remove(listener)
        End Try
    End Sub
End Class
