Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ViewModels.Tiles.Data

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
Partial Public Class ServicesMaximizedDataTileViewModel

    ''' <summary>
    ''' Reads the computer's services from the services table. A service is blacklisted (and the
    ''' blacklist enforced on the agent) while its name is in autoservicesblacklist.
    ''' </summary>
    Private Async Function GetServices(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of ServiceViewModel))
        Dim result As New ObservableCollection(Of ServiceViewModel)
        Using dataSet = Await AsyncHelpers.GetDataSetAsync("SELECT `services`.`ServiceID`, `services`.`ComputerID`, `services`.`Name`, `services`.`Display`, `services`.`State`, `services`.`Startup`, `services`.`PathName`, `services`.`ServiceType`, `services`.`UserName`, `services`.`Driver`, `services`.`Last_date`, `services`.`RunLevels`, (`autoservicesblacklist`.`ServiceID` IS NOT NULL) AS `Blacklisted` FROM `services` LEFT JOIN `autoservicesblacklist` ON `autoservicesblacklist`.`ServiceName` = `services`.`Name` WHERE `services`.`ComputerID` = {0} ORDER BY `services`.`Name`;", ObjectId)
            If dataSet Is Nothing OrElse dataSet.Tables.Count = 0 Then Return result
            For Each row As DataRow In dataSet.Tables(0).Rows
                Dim blacklisted As Boolean = Convert.ToInt32(row("Blacklisted")) <> 0
                result.Add(New ServiceViewModel(Convert.ToInt64(row("ServiceID")), Convert.ToInt32(row("ComputerID")),
                                                row("Name").ToString(), row("Display").ToString(), row("State").ToString(),
                                                row("Startup").ToString(), row("PathName").ToString(), row("ServiceType").ToString(),
                                                row("UserName").ToString(), Convert.ToInt32(row("Driver")),
                                                If(IsDBNull(row("Last_date")), Date.MinValue, CDate(row("Last_date"))),
                                                row("RunLevels").ToString(), blacklisted, blacklisted))
            Next
        End Using
        Return result
    End Function

End Class
End Namespace
