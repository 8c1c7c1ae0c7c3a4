Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal

    ''' <summary>
    ''' Normal view of the software tile: how many applications the agent reported installed on
    ''' the computer. Counts are cached per computer ID, as the other tiles do. The tile adds no
    ''' query to the screen's first batch: SetProperties reads the count (the id a parameter).
    ''' </summary>
    Public Class SoftwareNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        Private Const SoftwareCountQuery As String = "SELECT COUNT(`AppId`) FROM `software` WHERE `ComputerID` = {0};"

        <DataTileBackingField()>
        Private _softwareCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        <DataboundViewProperty()>
        Public ReadOnly Property SoftwareCount As Integer
            Get
                Return If(_softwareCounts.ContainsKey(ObjectId), _softwareCounts(ObjectId), 0)
            End Get
        End Property

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            DataAccessDate = DateTime.Now
            Try
                If Not _softwareCounts.ContainsKey(ObjectId) OrElse getNewData Then
                    UtilityMethods.AddReplace(_softwareCounts, ObjectId, Await AsyncHelpers.GetInt32Async(SoftwareCountQuery, ObjectId))
                End If
            Catch ex As Exception
                UtilityMethods.LogException("SoftwareNormalTile.SetProperties", ex, False)
            Finally
                NotifyViewPropertiesChanged()
            End Try
        End Function
    End Class
End Namespace
