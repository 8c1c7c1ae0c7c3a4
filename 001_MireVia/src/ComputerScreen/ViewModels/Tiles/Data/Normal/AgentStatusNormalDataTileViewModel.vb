' Shows a computer's agent version and last contact time in a dashboard tile. It supplies two SQL
' queries keyed by the tile GUID and the computer's ObjectId. It reads the results from the
' Depot's cached Computer entries. On refresh it reloads that computer and raises change
' notifications for the properties marked with the Computer binding attribute.
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
Public Class AgentStatusNormalDataTileViewModel
    Inherits BaseClasses.ComputerScreenNormalDataTileViewModelBase
    Public Sub New(generalComputerInfo As Classes.GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
    End Sub

    Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
        Get
            ' Each column alias joins the property name and the tile GUID with a dot, and ObjectId
            ' is placed directly into the SQL text.
            Return {$"SELECT `ServiceVersion` AS `AgentVersion.{IxbeDor.Classes.Constants.AgentStatusTileGUID}` FROM `computers` WHERE `ComputerID` = {ObjectId};",
                $"SELECT `LastContact` AS `LastContact.{IxbeDor.Classes.Constants.AgentStatusTileGUID}` FROM `computers` WHERE `ComputerID` = {ObjectId};"}
        End Get
    End Property

    <DataboundViewProperty(GetType(Computer))>
    Public ReadOnly Property AgentVersion As String
        Get
            ' Until the initial load finishes, or if the computer is not cached, the tile shows
            ' "--".
            If Not InitialLoad Then
                Dim temp As Computer = Nothing
                If Depot.Computers.TryGetValue(ObjectId, temp) Then Return temp.ServiceVersion
            End If
            Return "--"
        End Get
    End Property

    <DataboundViewProperty(GetType(Computer))>
    Public ReadOnly Property LastContact As Date
        Get
            If Not InitialLoad Then
                Dim temp As Computer = Nothing
                If Depot.Computers.TryGetValue(ObjectId, temp) Then Return temp.LastContact.DateTime
            End If
            ' Returning Nothing from a Date property gives the default Date value, not a null.
            Return Nothing
        End Get
    End Property

    Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
        DataAccessDate = Date.Now
        Try
            ' A forced refresh is requested only when both getNewData and ignoreThrottle are true.
            Await Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle)
            NotifyViewPropertiesChanged(Of Computer)()
        Catch ex As Exception
            ' Errors are logged and swallowed, so the change notification is skipped.
            Classes.UtilityMethods.LogException("AgentStatusNormalTile.SetProperties", ex, False)
        End Try
    End Function
End Class
End Namespace
