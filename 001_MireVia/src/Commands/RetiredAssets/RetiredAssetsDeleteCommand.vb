' Pairs the DeleteRetiredAssets dialog with a RetiredAssetsDeleteCommandBase built on the given
' data access layer, and passes both to ValidationCommand.
Imports MireVia.Commands.RetiredAssets

Namespace Commands.RetiredAssets
    Public Class RetiredAssetsDeleteCommand
        Inherits IxbeDor.Classes.ValidationCommand
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(AddressOf CommandDialogs.DeleteRetiredAssets, New RetiredAssetsDeleteCommandBase(dal))
        End Sub
    End Class
End Namespace
