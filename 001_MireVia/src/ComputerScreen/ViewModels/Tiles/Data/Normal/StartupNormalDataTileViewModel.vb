' Supplies a startup tile with the number of auto-start entries for one computer, cached in a
' dictionary keyed by ObjectId. The count arrives on one of two paths. The SQL from
' QueryAppensions returns a column whose alias carries the property name and this tile's GUID, and
' SetPropertyValueByName stores that result. SetProperties instead awaits GetAutoStartupsCount.
' Both paths add an entry only when none exists, and only SetProperties with getNewData replaces
' an existing entry.
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal

    Partial Public Class StartupNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Private ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.StartupTileGUID
            End Get
        End Property

        ''' <summary>
        ''' One count per ObjectId, so the instance can hold results for several computers without
        ''' mixing them.
        ''' </summary>
        <DataTileBackingField()>
        Private _autoStartupsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                ' The alias is the property name, a dot, then the tile GUID, so a result column
                ' reads like "AutoStartupsCount.<guid>". ObjectId is inlined as the numeric
                ' ComputerID filter.
                Return {
                    String.Format("SELECT COUNT(`AutoStartID`) AS `{2}.{0}` FROM `autostartup` WHERE `ComputerID` = {1};", Guid, ObjectId, UtilityMethods.GetPropertyName(Function() AutoStartupsCount))
                }
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property AutoStartupsCount As Integer
            Get
                ' Returns 0 while InitialLoad is true, even if a count is already cached, and also
                ' when nothing has been stored for this computer.
                If (Not InitialLoad) AndAlso _autoStartupsCounts.ContainsKey(ObjectId) Then
                    Return _autoStartupsCounts(ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            ' Only the first result for an ObjectId is kept, and later calls for the same computer
            ' are ignored, so a fresh value has to come through SetProperties with getNewData.
            If propertyName = UtilityMethods.GetPropertyName(Function() AutoStartupsCount) AndAlso (Not _autoStartupsCounts.ContainsKey(ObjectId)) Then
                Try
                    ' Reads the first cell of the first row. An empty table or a DBNull throws,
                    ' and the handler then stores 0, so the key exists and later calls skip this
                    ' computer.
                    _autoStartupsCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                Catch ex As Exception
                    LogEvent(String.Format("Computer Screen: Startup: Normal: Couldn't get AutoStartupsCount ({0})", ex.Message))
                    _autoStartupsCounts.Add(ObjectId, 0)
                End Try
            End If
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' The timestamp is set before the fetch, so it changes even when the fetch fails.
            DataAccessDate = DateTime.Now
            Try
                Dim uow = GetUnitOfWork()
                ' The first load adds an entry. An existing entry is refetched only when
                ' getNewData is true.
                If Not _autoStartupsCounts.ContainsKey(ObjectId) Then
                    _autoStartupsCounts.Add(ObjectId, Await GetAutoStartupsCount(uow))
                ElseIf getNewData Then
                    _autoStartupsCounts(ObjectId) = Await GetAutoStartupsCount(uow)
                End If
            Catch ex As Exception
                UtilityMethods.LogException("StartupNormalTile.SetProperties", ex, False)
            Finally
                ' Runs in Finally, so the view re-reads AutoStartupsCount even after a failed
                ' fetch.
                NotifyViewPropertiesChanged()
            End Try
        End Function
    End Class
End Namespace
