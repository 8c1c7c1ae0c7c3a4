Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal

    ''' <summary>
    ''' Normal view of the services tile: how many services the agent reported for the computer and
    ''' how many of them are running. Counts are cached per computer ID, as the other tiles do.
    ''' </summary>
    Public Class ServicesNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        Private Const ServicesCountQuery As String = "SELECT COUNT(`ServiceID`) FROM `services` WHERE `ComputerID` = {0};"
        Private Const RunningServicesCountQuery As String = "SELECT COUNT(`ServiceID`) FROM `services` WHERE `ComputerID` = {0} AND `State` = 'Running';"

        <DataTileBackingField()>
        Private _servicesCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()
        <DataTileBackingField()>
        Private _runningServicesCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                Dim tileGuid = IxbeDor.Classes.Constants.ServicesTileGUID
                Return {
                    $"SELECT COUNT(`ServiceID`) AS `{UtilityMethods.GetPropertyName(Function() ServicesCount)}.{tileGuid}` FROM `services` WHERE `ComputerID` = {ObjectId};",
                    $"SELECT COUNT(`ServiceID`) AS `{UtilityMethods.GetPropertyName(Function() RunningServicesCount)}.{tileGuid}` FROM `services` WHERE `ComputerID` = {ObjectId} AND `State` = 'Running';"
                }
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property ServicesCount As Integer
            Get
                Return If(_servicesCounts.ContainsKey(ObjectId), _servicesCounts(ObjectId), 0)
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property RunningServicesCount As Integer
            Get
                Return If(_runningServicesCounts.ContainsKey(ObjectId), _runningServicesCounts(ObjectId), 0)
            End Get
        End Property

        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Try
                If propertyName = UtilityMethods.GetPropertyName(Function() ServicesCount) AndAlso Not _servicesCounts.ContainsKey(ObjectId) Then
                    _servicesCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                ElseIf propertyName = UtilityMethods.GetPropertyName(Function() RunningServicesCount) AndAlso Not _runningServicesCounts.ContainsKey(ObjectId) Then
                    _runningServicesCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                End If
            Catch ex As Exception
                LogEvent(String.Format("Computer Screen: Services: Normal: Couldn't get {0} ({1})", propertyName, ex.Message))
            End Try
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            DataAccessDate = DateTime.Now
            Try
                If Not _servicesCounts.ContainsKey(ObjectId) OrElse getNewData Then
                    UtilityMethods.AddReplace(_servicesCounts, ObjectId, Await AsyncHelpers.GetInt32Async(ServicesCountQuery, ObjectId))
                End If
                If Not _runningServicesCounts.ContainsKey(ObjectId) OrElse getNewData Then
                    UtilityMethods.AddReplace(_runningServicesCounts, ObjectId, Await AsyncHelpers.GetInt32Async(RunningServicesCountQuery, ObjectId))
                End If
            Catch ex As Exception
                UtilityMethods.LogException("ServicesNormalTile.SetProperties", ex, False)
            Finally
                NotifyViewPropertiesChanged()
            End Try
        End Function
    End Class
End Namespace
