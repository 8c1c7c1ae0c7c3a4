Imports System.Net
Imports EvvaLin.Data.Access
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The files the server keeps for an agent, read through the data access (ElnoLinFiles) from
    ''' the server stand-in (stubs/Server), as the computer screen's agent status tile lists them.
    ''' </summary>
    Public Class AccessServerFilesTests
        Implements IDisposable

        Private ReadOnly _files As String = IO.Path.Combine(IO.Path.GetTempPath(), "A-server-files-" & Guid.NewGuid().ToString("N"))
        Private ReadOnly _folder As String
        Private ReadOnly _host As Global.Server.ServerHost
        Private ReadOnly _address As String

        Public Sub New()
            _folder = IO.Path.Combine(_files, "Uploads", "Files client", "files-pc-91221")
            Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            _host = New Global.Server.ServerHost(New Global.Server.ServerSettings With {.Port = port, .FilesFolder = _files, .Database = TestDatabase.ConnectionString})
            _host.Start()
            _address = _host.Prefix.TrimEnd("/"c)
            Cleanup()
            Execute("INSERT INTO clients (ClientID, Name) VALUES (91222, 'Files client')")
            Execute("INSERT INTO computers (ComputerID, ClientID, Name) VALUES (91221, 91222, 'files-pc'), (91223, 91222, 'empty-pc')")
            IO.Directory.CreateDirectory(_folder)
            IO.File.WriteAllBytes(IO.Path.Combine(_folder, "report.txt"), {65, 66, 0, 67})
        End Sub

        <Fact>
        Public Sub UploadedFiles_AreListedAndRead_AndAComputerWithoutFilesSaysSo()
            Using uow = New UnitOfWorkFactory(_address, "admin", "admin").CreateUnitOfWork()
                Assert.Equal({"report.txt"}, uow.ElnoLinFiles.GetUploadedFileListForComputer(91221).Result.ToArray())
                Dim file = uow.ElnoLinFiles.GetUploadedFile(91221, "report.txt").Result
                Assert.Equal(New Byte() {65, 66, 0, 67}, file.Data)
                Assert.Equal(4L, file.Size)

                Dim refused = Assert.ThrowsAny(Of Exception)(Function() uow.ElnoLinFiles.GetUploadedFileListForComputer(91223).Result)
                ' The agent status tile reads the answer as a DirectoryNotFoundException.
                Dim answer As String = refused.InnerException.InnerException.Message
                Assert.NotNull(EvvaLin.Helper.JSONHelper.FromJSON(Of IO.DirectoryNotFoundException)(answer))
            End Using
        End Sub

        Private Shared Sub Execute(sql As String)
            TestDatabase.Scalar(sql)
        End Sub

        Private Sub Cleanup()
            Execute("DELETE FROM computers WHERE ComputerID IN (91221, 91223)")
            Execute("DELETE FROM clients WHERE ClientID = 91222")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Cleanup()
            _host.Dispose()
            If IO.Directory.Exists(_files) Then IO.Directory.Delete(_files, True)
        End Sub
    End Class
End Namespace
