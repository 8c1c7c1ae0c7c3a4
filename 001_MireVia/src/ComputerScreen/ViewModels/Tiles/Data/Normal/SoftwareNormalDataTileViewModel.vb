Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal

    ''' <summary>
    ''' Normal view of the software tile: how many applications the agent reported installed on
    ''' the computer. Counts are cached per computer ID, as the other tiles do.
    ''' </summary>
    Public Class SoftwareNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        Private Const SoftwareCountQuery As String = "SELECT COUNT(`AppId`) FROM `software` WHERE `ComputerID` = {0};"

        <DataTileBackingField()>
        Private _softwareCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                Return {
                    $"SELECT COUNT(`AppId`) AS `{UtilityMethods.GetPropertyName(Function() SoftwareCount)}.{IxbeDor.Classes.Constants.SoftwareTileGUID}` FROM `software` WHERE `ComputerID` = {ObjectId};"
                }
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property SoftwareCount As Integer
            Get
                Return If(_softwareCounts.ContainsKey(ObjectId), _softwareCounts(ObjectId), 0)
            End Get
        End Property

        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            If propertyName = UtilityMethods.GetPropertyName(Function() SoftwareCount) AndAlso Not _softwareCounts.ContainsKey(ObjectId) Then
                Try
                    _softwareCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                Catch ex As Exception
                    LogEvent(String.Format("Computer Screen: Software: Normal: Couldn't get SoftwareCount ({0})", ex.Message))
                End Try
            End If
        End Sub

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
