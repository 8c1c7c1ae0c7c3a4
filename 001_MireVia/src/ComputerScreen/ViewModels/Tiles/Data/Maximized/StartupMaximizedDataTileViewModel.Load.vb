Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon.ManagedEnums

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    Partial Public Class StartupMaximizedDataTileViewModel

        ''' <summary>
        ''' The startup entries the agent last reported for this computer, each with the name,
        ''' registry location, location type and removal method of its startup definition. An entry
        ''' whose definition is unknown keeps an empty definition and the first location and
        ''' removal types.
        ''' </summary>
        Private Async Function GetAutoStartups(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of AutoStartupViewModel))
            Dim result As New ObservableCollection(Of AutoStartupViewModel)
            Using data = Await AsyncHelpers.GetDataSetAsync(
                "SELECT `autostartup`.`AutoStartID`, `autostartup`.`AutoDefID`, `autostartup`.`ComputerID`, `autostartup`.`Name`, `autostartup`.`Value`, `autostartup`.`Filename`, `autostartup`.`Last_date`, `autostartupdefs`.`Name` AS `Definition`, `autostartupdefs`.`Location`, `autostartupdefs`.`LType`, `autostartupdefs`.`RemoveMethod` FROM `autostartup` LEFT JOIN `autostartupdefs` ON `autostartupdefs`.`AUTODEFID` = `autostartup`.`AutoDefID` WHERE `autostartup`.`ComputerID` = {0} ORDER BY `autostartup`.`Name`;",
                ObjectId)
                For Each row As DataRow In data.Tables(0).Rows
                    result.Add(New AutoStartupViewModel With {
                        .AutoStartId = Convert.ToInt32(row("AutoStartID")),
                        .AutoDefId = If(IsDBNull(row("AutoDefID")), 0, Convert.ToInt32(row("AutoDefID"))),
                        .ComputerId = Convert.ToInt32(row("ComputerID")),
                        .Name = row("Name").ToString(),
                        .Value = row("Value").ToString(),
                        .FileName = row("Filename").ToString(),
                        .LastDate = If(IsDBNull(row("Last_date")), Date.MinValue, Convert.ToDateTime(row("Last_date"))),
                        .Definition = row("Definition").ToString(),
                        .Location = row("Location").ToString(),
                        .LocationType = If(IsDBNull(row("LType")), AutoStartupLocationType.All_Users, CType(Convert.ToInt32(row("LType")), AutoStartupLocationType)),
                        .RemovalType = If(IsDBNull(row("RemoveMethod")), AutoStartupRemovalType.CreateAndRenameValueAndDA, CType(Convert.ToInt32(row("RemoveMethod")), AutoStartupRemovalType))
                    })
                Next
            End Using
            Return result
        End Function

    End Class
End Namespace
