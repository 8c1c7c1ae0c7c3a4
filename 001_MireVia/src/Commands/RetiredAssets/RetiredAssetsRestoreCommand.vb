' Pairs the RestoreRetiredAssets dialog with a RetiredAssetsRestoreCommandBase built on the given
' data access layer, and passes both to ValidationCommand.
Imports MireVia.Commands.RetiredAssets

Namespace Commands.RetiredAssets
    Public Class RetiredAssetsRestoreCommand
        Inherits IxbeDor.Classes.ValidationCommand
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(AddressOf CommandDialogs.RestoreRetiredAssets, New RetiredAssetsRestoreCommandBase(dal))
        End Sub
    End Class
End Namespace
