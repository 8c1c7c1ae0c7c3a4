Imports EvvaLin.Data.Access.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Partial Public Class SelfCollectionNormalDataTileViewModel

        ''' <summary>
        ''' Counts the SNMP objects collected for this computer (the same count QueryAppensions
        ''' asks for).
        ''' </summary>
        Private Async Function GetCollectedObjectsCount(unitOfWork As IUnitOfWork) As Task(Of Integer)
            Return Await AsyncHelpers.GetInt32Async("SELECT COUNT(`ComputerID`) FROM `computercollectedsnmp` WHERE `ComputerID` = {0};", ObjectId)
        End Function

    End Class
End Namespace
