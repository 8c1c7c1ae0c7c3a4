Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal

    ''' <summary>
    ''' Normal view of the services tile: how many services the agent reported for the computer and
    ''' how many of them are running. Counts are cached per computer ID, as the other tiles do. The
    ''' tile adds no query to the screen's first batch: SetProperties reads the counts (the id a
    ''' parameter).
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
