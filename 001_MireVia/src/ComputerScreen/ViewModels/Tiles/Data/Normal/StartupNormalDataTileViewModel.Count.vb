Imports EvvaLin.Data.Access.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Partial Public Class StartupNormalDataTileViewModel

        ''' <summary>
        ''' Counts the auto-startup entries of this computer (the same count QueryAppensions asks for).
        ''' </summary>
        Private Async Function GetAutoStartupsCount(unitOfWork As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`AutoStartID`) FROM `autostartup` WHERE `ComputerID` = {0};", ObjectId)
        End Function

    End Class
End Namespace
