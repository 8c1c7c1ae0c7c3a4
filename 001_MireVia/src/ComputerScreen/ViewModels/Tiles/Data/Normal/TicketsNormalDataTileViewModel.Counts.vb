Imports EvvaLin.Data.Access.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Partial Public Class TicketsNormalDataTileViewModel

        ' The four counts that SetProperties refreshes; each asks the same as its query in
        ' QueryAppensions, for this computer.

        Private Async Function GetNewTicketsCount(unitOfWork As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`TicketID`) FROM `tickets` WHERE `Status` = 1 AND `ComputerID` = {0};", ObjectId)
        End Function

        Private Async Function GetOpenTicketsCount(unitOfWork As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`TicketID`) FROM `tickets` WHERE `Status` = 2 AND `ComputerID` = {0};", ObjectId)
        End Function

        Private Async Function GetCreatedTicketsInPastSevenDaysCount(unitOfWork As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`TicketID`) FROM `tickets` WHERE `StartedDate` >= DATE_SUB(NOW(), INTERVAL 7 DAY) AND `Status` = 1 AND `ComputerID` = {0};", ObjectId)
        End Function

        Private Async Function GetClosedTicketsInPastSevenDaysCount(unitOfWork As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`TicketID`) FROM `tickets` LEFT JOIN `ticketdata` USING(`TicketID`) WHERE `DataType` = 6 AND `UpdateDate` >= DATE_SUB(NOW(), INTERVAL 7 DAY) AND `ComputerID` = {0};", ObjectId)
        End Function

    End Class
End Namespace
