' Backs a computer-screen tile showing patch figures for the current computer, held per ObjectId
' in dictionaries so a value fetched once is reused until a refresh is asked for. Values arrive by
' two paths: SetPropertyValueByName fills them from a DataTable whose columns are named after the
' queries in QueryAppensions, and SetProperties runs each query itself through AsyncHelpers. Both
' paths write to the same dictionaries keyed by ObjectId. The databound properties only read those
' dictionaries, falling back to 0 or Nothing when the current ObjectId has no entry.
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports System.Windows
Imports MireVia.EvvaLinConnection

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class PatchingNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase
        Public Sub New(ByVal generalComputerInfo As GeneralComputerInfo, ByVal unitOfWorkFactory As IUnitOfWorkFactory, ByVal dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        ''' <summary>
        ''' Tile identifier used when building column aliases, so the aliases in QueryAppensions
        ''' match the names GetColumnValue looks up.
        ''' </summary>
        Private ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.PatchingTileGUID
            End Get
        End Property

        Private _factory As EvvaLinConnectionFactory = New EvvaLinConnectionFactory

        Private ReadOnly Property Factory As EvvaLinConnectionFactory
            Get
                Return _factory
            End Get
        End Property

        ''' <summary>
        ''' Each member's value is the position of its query in QueryAppensions (0 to 3), so the
        ''' order here and the order of the query list must stay the same.
        ''' </summary>
        Private Enum PatchQuery
            CountFailedPatches
            CountMissingPatches
            LastInstallPatch
            CountInstalledPatches
        End Enum

        ''' <summary>
        ''' Four SQL statements, one per patch figure, each aliasing its result column with
        ''' FullColumnName so SetPropertyValueByName can find it again. The third reads LastPatched
        ''' from the compliance stats table; the last counts hotfixes installed with a FinishedDate
        ''' in the past 30 days.
        ''' </summary>
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                Return {$"SELECT COUNT({ObjectId}) AS `{FullColumnName(NameOf(FailedPatchesCount), Guid, "Count")}` FROM `hotfix` WHERE `ComputerID` = {ObjectId} AND `Installed` = 0 AND `Failed` != 0;",
                        $"SELECT COUNT(*) AS `{FullColumnName(NameOf(MissingPatchesCount), Guid, "Count")}` FROM `hotfix` WHERE `ComputerID` = {ObjectId} AND `Installed` = 0 AND `Approved` = {2};",
                        $"SELECT `LastPatched` AS `{FullColumnName(NameOf(DeviceLastInstallWindow), Guid, "LastInstallWindow")}` FROM `computerpatchcompliancestats` WHERE `ComputerID` = {ObjectId};",
                        $"SELECT COUNT(*) AS `{FullColumnName(NameOf(InstalledPatchesCount), Guid, "Count")}` FROM `hotfix` WHERE `ComputerID` = {ObjectId} AND `Installed` = 1 AND `FinishedDate` >= DATE_SUB(CURDATE(), INTERVAL 30 DAY);"
                       }
            End Get
        End Property

#Region " Declarations "
        ''' <summary>
        ''' The fields below map ObjectId to a fetched value, so switching between computers keeps
        ''' each one's results without a new query.
        ''' </summary>
        <DataTileBackingField>
        Private _failedPatchesCounts As IDictionary(Of Int32, Int32) = New Dictionary(Of Int32, Int32)

        <DataTileBackingField>
        Private _missingPatchesCounts As IDictionary(Of Int32, Int32) = New Dictionary(Of Int32, Int32)

        <DataTileBackingField>
        Private _detailWindows As IDictionary(Of Int32, String) = New Dictionary(Of Int32, String)

        <DataTileBackingField>
        Private _deviceLastInstallWindows As IDictionary(Of Int32, DateTime?) = New Dictionary(Of Int32, DateTime?)

        <DataTileBackingField>
        Private _installedPatchesCounts As IDictionary(Of Int32, Int32) = New Dictionary(Of Int32, Int32)

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Returns 0 rather than failing when no value exists yet for the current ObjectId.
        ''' </summary>
        <DataboundViewProperty()>
        Public ReadOnly Property FailedPatchesCount() As Int32
            Get
                If _failedPatchesCounts.ContainsKey(ObjectId) Then
                    Return _failedPatchesCounts(ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property MissingPatchesCount() As Int32
            Get
                If _missingPatchesCounts.ContainsKey(ObjectId) Then
                    Return _missingPatchesCounts(ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property DetailWindow() As String
            Get
                If _detailWindows.ContainsKey(ObjectId) Then
                    Return _detailWindows(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Shows the detail area only when DetailWindow holds a non-empty string, so both a missing
        ''' entry and an empty string collapse it.
        ''' </summary>
        <DataboundViewProperty()>
        Public ReadOnly Property DetailWindowVisibility As Visibility
            Get
                If Not String.IsNullOrEmpty(DetailWindow) Then
                    Return Visibility.Visible
                End If
                Return Visibility.Collapsed
            End Get
        End Property

        ''' <summary>
        ''' Nullable so that a missing entry gives Nothing to the view.
        ''' </summary>
        <DataboundViewProperty()>
        Public ReadOnly Property DeviceLastInstallWindow() As DateTime?
            Get
                If _deviceLastInstallWindows.ContainsKey(ObjectId) Then
                    Return _deviceLastInstallWindows(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property InstalledPatchesCount() As Int32
            Get
                If _installedPatchesCounts.ContainsKey(ObjectId) Then
                    Return _installedPatchesCounts(ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Fills one figure from the first row of a DataTable, matching propertyName
        ''' case-insensitively. A figure already cached for the current ObjectId is left as it is,
        ''' so this path never overwrites a value. A failed parse still stores the default, for
        ''' example an unparseable count stores 0. Any exception, such as a table with no rows, is
        ''' logged and nothing is added, so a later call can fill the entry.
        ''' </summary>
        Public Overrides Sub SetPropertyValueByName(ByVal propertyName As String, ByVal dataTable As DataTable)
            Try
                Select Case propertyName.ToLowerInvariant
                    Case "failedpatchescount"
                        If _failedPatchesCounts.ContainsKey(ObjectId) Then Exit Select
                        Dim value1 As Int32
                        Int32.TryParse(GetColumnValue(dataTable.Rows.Item(0), propertyName, "count", IxbeDor.Classes.Constants.PatchingTileGUID).ToString, value1)
                        _failedPatchesCounts.Add(ObjectId, value1)
                        NotifyPropertyChanged(NameOf(FailedPatchesCount))
                    Case "missingpatchescount"
                        If _missingPatchesCounts.ContainsKey(ObjectId) Then Exit Select
                        Dim value2 As Int32
                        Int32.TryParse(GetColumnValue(dataTable.Rows.Item(0), propertyName, "count", IxbeDor.Classes.Constants.PatchingTileGUID).ToString, value2)
                        _missingPatchesCounts.Add(ObjectId, value2)
                        NotifyPropertyChanged(NameOf(MissingPatchesCount))
                    Case "devicelastinstallwindow"
                        If _deviceLastInstallWindows.ContainsKey(ObjectId) Then Exit Select
                        ' If parsing fails, value3 stays at DateTime.MinValue, which is stored as
                        ' a real value and not as Nothing.
                        Dim value3 As DateTime
                        DateTime.TryParse(GetColumnValue(dataTable.Rows.Item(0), propertyName, "lastinstallwindow", IxbeDor.Classes.Constants.PatchingTileGUID).ToString, value3)
                        _deviceLastInstallWindows.Add(ObjectId, value3)
                        NotifyPropertyChanged(NameOf(DeviceLastInstallWindow))
                    Case "installedpatchescount"
                        If _installedPatchesCounts.ContainsKey(ObjectId) Then Exit Select
                        Dim value4 As Int32
                        Int32.TryParse(GetColumnValue(dataTable.Rows.Item(0), propertyName, "count", IxbeDor.Classes.Constants.PatchingTileGUID).ToString, value4)
                        _installedPatchesCounts.Add(ObjectId, value4)
                        NotifyPropertyChanged(NameOf(InstalledPatchesCount))
                End Select
            Catch ex As Exception
                LogEvent("Computer Screen: Unable to perform initial load on commands datatile. Error Message: " & ex.Message)
            End Try
        End Sub

#End Region

#Region " Protected Methods "

        ''' <summary>
        ''' Loads every figure that has no cached value for the current ObjectId, or all four when
        ''' getNewData is set, because AddReplace overwrites existing entries. DataAccessDate is
        ''' stamped before the work starts. ignoreThrottle is not read here.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional ByVal getNewData As Boolean = False, Optional ByVal ignoreThrottle As Boolean = False) As Task
            DataAccessDate = Now
            Try
                ' Runs the four queries in parallel only when the configured server name starts
                ' with "http" and parses to a URI with a host. Any other server name takes the
                ' sequential branch. A name that starts with "http" but is not a valid URI throws
                ' here and is handled by the Catch below.
                If modMain.objConfig.ServerName.Trim.ToLowerInvariant.StartsWith("http") AndAlso (Not String.IsNullOrWhiteSpace(New Uri(modMain.objConfig.ServerName.Trim).Host)) Then
                    Dim tasks = New List(Of Task)
                    ' Captures the ObjectId at the start, so results land under the computer they
                    ' were fetched for, even if ObjectId changes before the continuations run.
                    Dim loadObjectId = ObjectId
                    ' Runs the continuations on the caller's synchronization context when there is
                    ' one, so the dictionary writes happen on that thread and not on a pool
                    ' thread.
                    Dim scheduler = If(System.Threading.SynchronizationContext.Current IsNot Nothing, TaskScheduler.FromCurrentSynchronizationContext(), TaskScheduler.Current)
                    If Not _failedPatchesCounts.ContainsKey(ObjectId) OrElse getNewData Then
                        ' getTask.Result does not throw here, because each Get function catches
                        ' its own errors and returns a default value.
                        tasks.Add(GetFailedPatchesCount().ContinueWith(Sub(getTask)
                                                                           UtilityMethods.AddReplace(_failedPatchesCounts, loadObjectId, getTask.Result)
                                                                       End Sub, scheduler))
                    End If
                    If Not _missingPatchesCounts.ContainsKey(ObjectId) OrElse getNewData Then
                        tasks.Add(GetMissingPatchesCount().ContinueWith(Sub(getTask)
                                                                            UtilityMethods.AddReplace(_missingPatchesCounts, loadObjectId, getTask.Result)
                                                                        End Sub, scheduler))
                    End If
                    If Not _deviceLastInstallWindows.ContainsKey(ObjectId) OrElse getNewData Then
                        tasks.Add(GetDeviceLastInstallWindow().ContinueWith(Sub(getTask)
                                                                                UtilityMethods.AddReplace(Of Int32, DateTime?)(_deviceLastInstallWindows, loadObjectId, getTask.Result)
                                                                            End Sub, scheduler))
                    End If
                    If Not _installedPatchesCounts.ContainsKey(ObjectId) OrElse getNewData Then
                        tasks.Add(GetInstalledPatchesCount().ContinueWith(Sub(getTask)
                                                                              UtilityMethods.AddReplace(_installedPatchesCounts, loadObjectId, getTask.Result)
                                                                          End Sub, scheduler))
                    End If
                    ' Waits for the continuations, not just the queries, so every dictionary write
                    ' is finished before the view is notified.
                    Await Task.WhenAll(tasks.ToArray)
                Else
                    ' The sequential branch keys by the live ObjectId and awaits each query in
                    ' turn.
                    If Not _failedPatchesCounts.ContainsKey(ObjectId) OrElse getNewData Then UtilityMethods.AddReplace(_failedPatchesCounts, ObjectId, Await GetFailedPatchesCount())
                    If Not _missingPatchesCounts.ContainsKey(ObjectId) OrElse getNewData Then UtilityMethods.AddReplace(_missingPatchesCounts, ObjectId, Await GetMissingPatchesCount())
                    If Not _deviceLastInstallWindows.ContainsKey(ObjectId) OrElse getNewData Then UtilityMethods.AddReplace(Of Int32, DateTime?)(_deviceLastInstallWindows, ObjectId, Await GetDeviceLastInstallWindow())
                    If Not _installedPatchesCounts.ContainsKey(ObjectId) OrElse getNewData Then UtilityMethods.AddReplace(_installedPatchesCounts, ObjectId, Await GetInstalledPatchesCount())
                End If
            Catch ex As Exception
                UtilityMethods.LogException("PatchingNormalTile.SetProperties", ex, False)
            Finally
                ' Runs on success and failure alike, so the view always re-reads whatever values
                ' are present.
                NotifyViewPropertiesChanged()
            End Try
        End Function

        ''' <summary>
        ''' Runs the failed-patches query and returns its count, or 0 after logging if the call
        ''' throws. This means an error looks the same as a count of zero.
        ''' </summary>
        Private Async Function GetFailedPatchesCount() As Task(Of Int32)
            Try
                Return Await AsyncHelpers.GetInt32Async(QueryAppensions(PatchQuery.CountFailedPatches))
            Catch ex As Exception
                g_Logger.LogException(ex, "PatchingNormalTile.GetFailedPatchesCount")
                Return 0
            End Try
        End Function

        Private Async Function GetMissingPatchesCount() As Task(Of Int32)
            Try
                Return Await AsyncHelpers.GetInt32Async(QueryAppensions(PatchQuery.CountMissingPatches))
            Catch ex As Exception
                g_Logger.LogException(ex, "PatchingNormalTile.GetMissingPatchesCount")
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' On error this returns Nothing for a non-nullable DateTime, which is DateTime.MinValue.
        ''' The caller therefore stores that date rather than an empty value.
        ''' </summary>
        Private Async Function GetDeviceLastInstallWindow() As Task(Of DateTime)
            Try
                Return Await AsyncHelpers.GetValueAsync(Of DateTime)(QueryAppensions(PatchQuery.LastInstallPatch))
            Catch ex As Exception
                g_Logger.LogException(ex, "PatchingNormalTile.GetDeviceLastInstallWindow")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Counts patches installed in the last 30 days, falling back to 0 after logging any
        ''' exception.
        ''' </summary>
        Private Async Function GetInstalledPatchesCount() As Task(Of Int32)
            Try
                Return Await AsyncHelpers.GetInt32Async(QueryAppensions(PatchQuery.CountInstalledPatches))
            Catch ex As Exception
                g_Logger.LogException(ex, "PatchingNormalTile.GetInstalledPatchesCount")
                Return 0
            End Try
        End Function

#End Region

    End Class
End Namespace
