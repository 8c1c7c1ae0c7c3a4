Imports MireVia

' The console's globals (objConfig, g_Permissions, objCache ...) are shared by the tests: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: Xunit.TestFramework("MireVia.Tests.ProviderTableFirstFramework", "MireVia.Tests")>

''' <summary>
''' xunit's test framework, which first reads the ADO.NET provider table (system.data) once, before
''' any test starts a thread: Mono builds that table once, and built late in a run, with threads
''' of earlier tests still running, it was seen to lack App.config's MySQL provider, which every
''' later Entity Framework test then failed to find.
''' </summary>
Public Class ProviderTableFirstFramework
    Inherits Xunit.Sdk.XunitTestFramework

    Public Sub New(messageSink As Xunit.Abstractions.IMessageSink)
        MyBase.New(messageSink)
        System.Data.Common.DbProviderFactories.GetFactoryClasses()
    End Sub
End Class

''' <summary>
''' The session globals the console code reads (objConfig, g_Logger), pointed at the test
''' database, and a plain connection for arranging rows.
''' </summary>
Friend Module TestSession
    Friend Const ConnectionString As String = "Server=127.0.0.1;Port=3306;Database=evvalin;User Id=admin;Password=admin;Allow User Variables=True;"

    Friend Function NewConfig(Optional password As String = "admin") As clsConfig
        Dim cfg As New clsConfig()
        cfg.ServerName = "127.0.0.1"
        cfg.Port = 3306
        cfg.Database = "evvalin"
        cfg.Username = "admin"
        cfg.Password = password
        cfg.SaveLocalData = False
        Return cfg
    End Function

    ''' <summary>
    ''' Signs the session in as admin (objConfig, g_Logger), as StartMe does after the login window.
    ''' </summary>
    Friend Sub SignIn()
        ' modMain's globals open HKCU\SOFTWARE when the module starts.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE").Close()
        If modMain.g_Logger Is Nothing Then modMain.g_Logger = New clsLogger("MireVia.Tests")
        modMain.objConfig = NewConfig()
    End Sub

    Friend Function Run(sql As String, ParamArray values() As Object) As Object
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(ConnectionString)
            cn.Open()
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, cn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
