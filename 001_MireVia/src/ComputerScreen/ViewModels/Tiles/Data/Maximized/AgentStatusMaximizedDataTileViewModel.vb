Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Threading.Tasks
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Helper
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports Newtonsoft.Json
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Public Class AgentStatusMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        <DataTileBackingField>
        Private _uploadedFilesCollections As Dictionary(Of Integer, ObservableCollection(Of UploadedFileViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of UploadedFileViewModel))

        Public Sub New(generalComputerInfo As ComputerScreen.Classes.GeneralComputerInfo,
                       unitOfWorkFactory As IUnitOfWorkFactory,
                       dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        <DataboundViewProperty(GetType([Computer]))>
        Public ReadOnly Property AgentVersion() As String
            Get
                Dim c As [Computer] = Nothing
                If Depot.Computers.TryGetValue(ObjectId, c) Then Return c.ServiceVersion
                Return "--"
            End Get
        End Property

        <DataboundViewProperty(GetType([Computer]))>
        Public ReadOnly Property RunningCommandsCount() As Integer
            Get
                Dim c As [Computer] = Nothing
                If Depot.Computers.TryGetValue(ObjectId, c) Then Return c.RunningCommandsCount
                Return 0
            End Get
        End Property

        <DataboundViewProperty(GetType([Computer]))>
        Public ReadOnly Property PendingCommandsCount() As Integer
            Get
                Dim c As [Computer] = Nothing
                If Depot.Computers.TryGetValue(ObjectId, c) Then Return c.PendingCommandsCount
                Return 0
            End Get
        End Property

        <DataboundViewProperty(GetType([Computer]))>
        Public ReadOnly Property RemoteMonitorsRunning() As Integer
            Get
                Dim c As [Computer] = Nothing
                If Depot.Computers.TryGetValue(ObjectId, c) Then Return c.RemoteMonitorsRunningCount
                Return 0
            End Get
        End Property

        <DataboundViewProperty(GetType([Computer]))>
        Public ReadOnly Property ProbeScannerPosition() As String
            Get
                Dim c As [Computer] = Nothing
                If Depot.Computers.TryGetValue(ObjectId, c) Then Return c.ProbeScannerPosition
                Return Nothing
            End Get
        End Property

        <DataboundViewProperty(GetType([Computer]))>
        Public ReadOnly Property ActiveThreads() As Integer
            Get
                Dim c As [Computer] = Nothing
                If Depot.Computers.TryGetValue(ObjectId, c) Then Return c.ActiveThreadsCount
                Return 0
            End Get
        End Property

        <DataboundViewProperty(GetType([Computer]))>
        Public ReadOnly Property ServiceRunningTime() As Long
            Get
                Dim c As [Computer] = Nothing
                If Depot.Computers.TryGetValue(ObjectId, c) Then Return GetRunningTime(c.ServiceRunningTime)
                Return 0
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property UploadedFiles As ObservableCollection(Of UploadedFileViewModel)
            Get
                If _uploadedFilesCollections.ContainsKey(ObjectId) Then Return _uploadedFilesCollections(ObjectId)
                Return Nothing
            End Get
        End Property

        Private _isAgentStatusSelected As Boolean = True
        Public Property IsAgentStatusSelected As Boolean
            Get
                Return _isAgentStatusSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isAgentStatusSelected, value, "IsAgentStatusSelected")
            End Set
        End Property

        Private _isUploadedFilesSelected As Boolean
        Public Property IsUploadedFilesSelected As Boolean
            Get
                Return _isUploadedFilesSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isUploadedFilesSelected, value, "IsUploadedFilesSelected")
            End Set
        End Property

        Private _refreshCommand As System.Windows.Input.ICommand = New RelayCommand(AddressOf RefreshAction, Nothing, Nothing, False, Nothing)

        Public Overrides ReadOnly Property RefreshCommand As System.Windows.Input.ICommand
            Get
                Return _refreshCommand
            End Get
        End Property

        Private _openUploadedFileAction As System.Windows.Input.ICommand = New RelayCommand(AddressOf OpenUploadedFileAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property OpenUploadedFileCommand As System.Windows.Input.ICommand
            Get
                Return _openUploadedFileAction
            End Get
        End Property

        Private Sub OpenUploadedFileAction(sender As Object)
            If sender Is Nothing Then Return
            Dim filename = CType(sender, UploadedFileViewModel).Filename
            Dim data As Byte()
            Try
                data =
                    GetUnitOfWork() _
                        .ElnoLinFiles _
                        .GetUploadedFile(ObjectId, filename) _
                        .Result _
                        .Data
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
                Return
            End Try

            Dim path = $"{Environment.ExpandEnvironmentVariables("%temp%")}\{System.IO.Path.GetFileName(filename)}"
            Try
                If File.Exists(path) Then File.Delete(path)

                File.WriteAllBytes(path, data)
            Catch ex As IOException
                g_Logger.LogException(ex, Nothing)
                Return
            End Try

            Diagnostics.Process.Start(path)
        End Sub

        Private Function GetRunningTime(recordString As String) As Long
            Dim siteUpSince As DateTime
            If DateTime.TryParse(recordString, siteUpSince) Then
                Return Math.Abs(Convert.ToInt64(Date.Now.Subtract(siteUpSince).TotalSeconds))
            End If

            Dim ticks As Long
            If Long.TryParse(recordString, ticks) Then
                siteUpSince = DateTime.FromFileTimeUtc(ticks).ToLocalTime()
                Return Math.Abs(Convert.ToInt64(Date.Now.Subtract(siteUpSince).TotalSeconds))
            End If

            Return 0
        End Function

        Private Async Sub RefreshAction(param As Object)
            Await Load(True, True)
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False,
                                               Optional ignoreThrottle As Boolean = False) As Task

            DataAccessDate = DateTime.Now

            Try
                If Not _uploadedFilesCollections.ContainsKey(ObjectId) Then
                    _uploadedFilesCollections.Add(ObjectId, Await GetUploadedFiles())
                ElseIf getNewData Then
                    _uploadedFilesCollections(ObjectId) = Await GetUploadedFiles()
                End If
                Await Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle)
                NotifyViewPropertiesChanged()
                NotifyViewPropertiesChanged(Of Computer)()
            Catch ex As Exception
                UtilityMethods.LogException("AgentStatusMaximizedTile.SetProperties", ex, False)
            End Try
        End Function

        Private Async Function GetUploadedFiles() As Task(Of ObservableCollection(Of UploadedFileViewModel))
            Dim uploadedFiles As New List(Of UploadedFileViewModel)
            Dim shareFiles As IEnumerable(Of String) = Nothing
            Dim isDirectoryNotFound As Boolean = False
            Try
                shareFiles = Await GetUnitOfWork() _
                                    .ElnoLinFiles _
                                    .GetUploadedFileListForComputer(ObjectId)

            Catch ex As Exception
                If Not ex.InnerException Is Nothing Then
                    Try
                        If Not JSONHelper.FromJSON(Of DirectoryNotFoundException)(ex.InnerException.Message) Is Nothing Then
                            isDirectoryNotFound = True
                        End If
                    Catch
                        isDirectoryNotFound = False
                    End Try
                End If
                If isDirectoryNotFound Then
                    g_Logger.LogException(ex, $"Directory not found for computer {ObjectId}.")
                Else
                    g_Logger.LogException(ex, Nothing)
                End If
            End Try
            If shareFiles IsNot Nothing Then uploadedFiles.AddRange(shareFiles.Select(Function(s) New UploadedFileViewModel() With {.Filename = s}))
            Return New ObservableCollection(Of UploadedFileViewModel)(uploadedFiles)
        End Function
    End Class

End Namespace
