' Backs a dashboard tile that shows one computer's total alert count and its five newest alerts.
' Data arrives by one of two paths: the SQL in QueryAppensions runs elsewhere and its result
' tables come back by name through SetPropertyValueByName, or SetProperties queries the unit of
' work directly. Both paths store results in dictionaries keyed by ObjectId, and the two bound
' properties read the entry for the current ObjectId. Only SetProperties replaces an existing
' entry, and only when getNewData is true.
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon.Utilities
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
Public Class AlertsNormalDataTileViewModel
    Inherits ComputerScreenNormalDataTileViewModelBase

    Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
    End Sub

    Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
        Get
            ' Each column alias ends with the tile GUID so result columns can be matched back to
            ' this tile. The alias prefixes correspond to the lowercased names handled in
            ' SetPropertyValueByName.
            Return New String() {
                String.Format("SELECT COUNT(`AlertID`) AS `TotalAlertsCount.{0}` FROM `alerts` WHERE `ComputerID` = {1};", IxbeDor.Classes.Constants.AlertsTileGUID, ObjectId),
                String.Format("SELECT `AlertID` AS `RecentAlerts.AlertId.{0}`, `Message` AS `RecentAlerts.Message.{0}`, `Severity` AS `RecentAlerts.Severity.{0}` FROM `alerts` WHERE `ComputerID` = {1} ORDER BY `AlertDate` DESC LIMIT 5;", IxbeDor.Classes.Constants.AlertsTileGUID, ObjectId)
            }
        End Get
    End Property

    <DataTileBackingField>
    Private _totalAlertsCounts As IDictionary(Of Integer, Long) = New Dictionary(Of Integer, Long)
    <DataboundViewProperty>
    Public ReadOnly Property TotalAlertsCount As Long
        Get
            ' Reports 0 until a count has been stored for the current computer.
            If _totalAlertsCounts.ContainsKey(ObjectId) Then
                Return _totalAlertsCounts(ObjectId)
            End If

            Return 0
        End Get
    End Property

    <DataTileBackingField>
    Private _recentAlertsLists As New Dictionary(Of Integer, ObservableCollection(Of AlertViewModel))
    <DataboundViewProperty>
    Public ReadOnly Property RecentAlerts As ObservableCollection(Of AlertViewModel)
        Get
            If _recentAlertsLists.ContainsKey(ObjectId) Then
                Return _recentAlertsLists(ObjectId)
            End If

            ' Nothing until alerts have been loaded for the current computer, so bindings must
            ' cope with a missing list.
            Return Nothing
        End Get
    End Property

    Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
        Try
            ' Lowercasing makes the match case-insensitive, so "RecentAlerts" and "recentalerts"
            ' take the same branch.
            Select Case propertyName.ToLowerInvariant()
                Case "recentalerts"
                    Dim temp As New ObservableCollection(Of AlertViewModel)
                    For Each row As DataRow In dataTable.Rows
                        ' Reads columns by the same GUID-suffixed aliases built in
                        ' QueryAppensions. DirectCast requires the exact boxed types; any mismatch
                        ' throws, which is logged below, and nothing is stored.
                        temp.Add(New AlertViewModel With {
                                 .AlertId = DirectCast(row(String.Format("RecentAlerts.AlertId.{0}", IxbeDor.Classes.Constants.AlertsTileGUID)), Integer),
                                 .AlertMessage = DirectCast(row(String.Format("RecentAlerts.Message.{0}", IxbeDor.Classes.Constants.AlertsTileGUID)), String),
                                 .AlertSeverity = HelperMethods.GetAlertSeverityProper(DirectCast(row(String.Format("RecentAlerts.Severity.{0}", IxbeDor.Classes.Constants.AlertsTileGUID)), AlertSeverity))
                        })
                    Next

                    ' An existing entry is kept, so this path never refreshes a computer that is
                    ' already loaded.
                    If _recentAlertsLists.ContainsKey(ObjectId) = False Then
                        _recentAlertsLists.Add(ObjectId, temp)
                    End If
                Case "totalalertscount"
                    If _totalAlertsCounts.ContainsKey(ObjectId) = False Then
                        ' The COUNT result is the first cell of the first row. An empty table
                        ' throws and is logged.
                        _totalAlertsCounts.Add(ObjectId, DirectCast(dataTable.Rows(0)(0), Long))
                    End If
            End Select
        Catch ex As Exception
            UtilityMethods.LogException("AlertsNormalTile.SetPropertyValueByName", ex, False)
        End Try
    End Sub

    Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
        ' The timestamp is set before querying, so it changes even if the query fails.
        DataAccessDate = DateTime.Now

        Try
            Dim uow = GetUnitOfWork()

            ' The first load for a computer always fetches. Later calls fetch again only when
            ' getNewData is true.
            If _totalAlertsCounts.ContainsKey(ObjectId) = False Then
                ' The Integer count is widened to Long to fit the dictionary.
                _totalAlertsCounts.Add(ObjectId, Await GetTotalAlertsCount(uow))
            ElseIf getNewData Then
                _totalAlertsCounts(ObjectId) = Await GetTotalAlertsCount(uow)
            End If

            If _recentAlertsLists.ContainsKey(ObjectId) = False Then
                _recentAlertsLists.Add(ObjectId, Await GetRecentAlerts(uow))
            ElseIf getNewData Then
                _recentAlertsLists(ObjectId) = Await GetRecentAlerts(uow)
            End If
        Catch ex As Exception
            UtilityMethods.LogException("AlertsNormalTile.SetProperties", ex, False)
        Finally
            ' Runs on success and failure alike, so bound views re-read whatever values are now
            ' stored.
            NotifyViewPropertiesChanged()
        End Try
    End Function

    Private Async Function GetTotalAlertsCount(unitOfWork As IUnitOfWork) As Task(Of Integer)
        Dim computerId = ObjectId
        ' The local copy fixes the computer id that the filter uses at call time.
        Return Await unitOfWork.Alerts.GetAll().Where(Function(a) a.ComputerID = computerId).CountAsync()
    End Function

    Private Async Function GetRecentAlerts(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of AlertViewModel))
        Dim computerId = ObjectId
        ' Newest first, at most five. With fewer alerts it returns fewer, and with none it returns
        ' an empty collection.
        Dim alertres = Await unitOfWork.Alerts.GetAll().Where(Function(a) a.ComputerID = computerId).OrderByDescending(Function(a) a.AlertDate).TakeAsync(5)
        Dim alerts = New ObservableCollection(Of AlertViewModel)(From a In alertres
                                                                    Select New AlertViewModel With {
                                                                    .AlertId = a.AlertID,
                                                                    .AlertMessage = a.Message,
                                                                    .AlertSeverity = HelperMethods.GetAlertSeverityProper(CType(a.Severity, AlertSeverity))
                                                                        })

        Return alerts
    End Function

End Class
End Namespace
