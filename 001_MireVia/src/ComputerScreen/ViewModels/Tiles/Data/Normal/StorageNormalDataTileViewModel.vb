' Supplies a storage tile with one computer's drives that are internal, not missing and larger
' than zero, cached per ObjectId as an ObservableCollection of HardDriveInfoViewModel. The drives
' arrive on one of two paths. The SQL from QueryAppensions is parsed in SetPropertyValueByName.
' SetProperties loads Drive records from the repository and applies the same filters in memory.
' Both paths attach a Used/Unused pair to each drive for a chart. The first result for a computer
' is kept, and only SetProperties with getNewData replaces it.
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal

    Public Class StorageNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Private ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.StorageTileGUID
            End Get
        End Property

        ''' <summary>
        ''' Keyed by ObjectId, holding each computer's drive list.
        ''' </summary>
        <DataTileBackingField()>
        Private _topHardDrives As New Dictionary(Of Integer, ObservableCollection(Of HardDriveInfoViewModel))()

        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                ' Capacity is shown in GB with one decimal above 1023, so Size 2048 gives "2.0 GB"
                ' and Size 500 gives "500 MB". PercentUsed rounds the used share and then floors
                ' it, so Free 250 with Size 1000 gives 75. The Size > 0 condition keeps the
                ' division defined. At most three rows come back, sorted by letter. Every alias
                ' ends with the tile GUID so the parser can find its columns.
                Return {
                    String.Format("SELECT `DriveID` AS `TopHardDrives.DriveID.{0}`, `Letter` AS `TopHardDrives.Letter.{0}`, IF(`Size` > 1023, CONCAT(ROUND(`Size` / 1024, 1), ' GB'), CONCAT(`Size`, ' MB')) AS `TopHardDrives.Capacity.{0}`, FLOOR(ROUND((1 - (`Free` / `Size`)) * 100)) AS `TopHardDrives.PercentUsed.{0}` FROM `drives` WHERE `ComputerID` = {1} AND `Size` > 0 AND `Missing` = 0 AND `Internal` = 1 ORDER BY `TopHardDrives.Letter.{0}` ASC LIMIT 3;", IxbeDor.Classes.Constants.StorageTileGUID, ObjectId)
                }
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property TopHardDrives As ObservableCollection(Of HardDriveInfoViewModel)
            Get
                ' Nothing until a collection has been stored for this computer.
                If _topHardDrives.ContainsKey(ObjectId) Then
                    Return _topHardDrives(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Try
                ' The property name is compared case-insensitively. A computer that already has a
                ' collection is not parsed again.
                If propertyName.ToLowerInvariant() <> "topharddrives" OrElse _topHardDrives.ContainsKey(ObjectId) Then Return
                Dim hardDrives As New ObservableCollection(Of HardDriveInfoViewModel)
                For Each row As DataRow In dataTable.Rows
                    ' Each column is read by its GUID-suffixed alias. A missing column or a DBNull
                    ' throws into the handler before the Add, so no entry is stored and a later
                    ' call can try again. PercentFree is not filled on this path.
                    hardDrives.Add(New HardDriveInfoViewModel With {
                        .DriveId = Convert.ToInt32(row(String.Format("TopHardDrives.DriveID.{0}", Guid))),
                        .Capacity = row(String.Format("TopHardDrives.Capacity.{0}", Guid)).ToString,
                        .Letter = row(String.Format("TopHardDrives.Letter.{0}", Guid)).ToString,
                        .PercentUsed = Convert.ToInt64(row(String.Format("TopHardDrives.PercentUsed.{0}", Guid)))
                                       })
                Next
                For Each item In hardDrives
                    ' Used and Unused always add up to 100, so 75 gives 75 and 25.
                    item.SpaceData = New ObservableCollection(Of KeyValuePair(Of String, Long)) From {
                    New KeyValuePair(Of String, Long)("Used", item.PercentUsed),
                    New KeyValuePair(Of String, Long)("Unused", 100 - item.PercentUsed)
                }
                Next
                _topHardDrives.Add(ObjectId, hardDrives)
            Catch ex As Exception
                UtilityMethods.LogException("StorageNormalTile.SetPropertyValueByName", ex, False)
            End Try
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            DataAccessDate = DateTime.Now
            Try
                Dim uow = GetUnitOfWork()
                ' The first load adds an entry. An existing entry is rebuilt only when getNewData
                ' is true.
                If Not _topHardDrives.ContainsKey(ObjectId) Then
                    _topHardDrives.Add(ObjectId, Await GetTopHardDrives(uow))
                ElseIf getNewData Then
                    _topHardDrives(ObjectId) = Await GetTopHardDrives(uow)
                End If
            Catch ex As Exception
                UtilityMethods.LogException("StorageNormalTile.SetProperties", ex, False)
            Finally
                ' Runs in Finally, so the view re-reads TopHardDrives even after a failed load.
                NotifyViewPropertiesChanged()
            End Try
        End Function

        Private Async Function GetTopHardDrives(uow As IUnitOfWork) As Task(Of ObservableCollection(Of HardDriveInfoViewModel))
            Try
                ' Each Drive is projected through Let before the Where runs, and only drives that
                ' pass the filter are kept, ordered by letter. This path has no three-drive limit.
                ' GB is used only above 1024, so Size 1536 gives "1.5 GB" and Size 1024 gives
                ' "1024 MB". PercentUsed and PercentFree both come from FreePercentage.
                Dim filteredHardDrives = New ObservableCollection(Of HardDriveInfoViewModel)(From driveItem As Drive In (Await uow.Repository(Of Drive)().GetByComputerIdAsync(ObjectId)).OrderBy(Function(c) c.Letter)
                                                                                       Let i = New HardDriveInfoViewModel With {
                                                                                           .DriveId = driveItem.DriveID,
                                                                                           .Letter = driveItem.Letter,
                                                                                           .Capacity = If(driveItem.Size > 1024, $"{Math.Round(driveItem.Size / 1024, 1)} GB", $"{driveItem.Size} MB"),
                                                                                           .PercentUsed = 100 - driveItem.FreePercentage,
                                                                                           .PercentFree = driveItem.FreePercentage
                                                                                       }
                                                                                       Where driveItem.Size > 0 AndAlso Not driveItem.Missing AndAlso driveItem.Internal Select i)
                For Each item In filteredHardDrives
                    item.SpaceData = New ObservableCollection(Of KeyValuePair(Of String, Long)) From {
                    New KeyValuePair(Of String, Long)("Used", item.PercentUsed),
                    New KeyValuePair(Of String, Long)("Unused", 100 - item.PercentUsed)
                }
                Next
                Return filteredHardDrives
            Catch
                ' Rethrows the exception as it is, so the handler in SetProperties logs it and the
                ' cache keeps its previous state.
                Throw
            End Try
        End Function
    End Class
End Namespace
