Imports EvvaLin.Data.Access.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Partial Public Class RolesNormalDataTileViewModel

        ' The three counts that SetProperties refreshes; each asks the same as its query in
        ' QueryAppensions, for this computer.

        Private Async Function GetActiveRolesCount(context As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`ComputerID`) FROM `computerroledefinitions` WHERE `ComputerID` = {0} AND (`Type` = 1 OR (`CurrentlyDetected` = 1 AND `Type` = 0));", Me.ObjectId)
        End Function

        Private Async Function GetIgnoredRolesCount(context As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`ComputerID`) FROM `computerroledefinitions` WHERE `ComputerID` = {0} AND `Type` = 2;", Me.ObjectId)
        End Function

        Private Async Function GetUndetectedRolesCount(context As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`ComputerID`) FROM `computerroledefinitions` WHERE `ComputerID` = {0} AND `CurrentlyDetected` = 0;", Me.ObjectId)
        End Function

    End Class
End Namespace
