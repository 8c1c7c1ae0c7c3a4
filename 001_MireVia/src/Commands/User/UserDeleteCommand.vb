' Pairs the DeleteUser dialog with a UserDeleteCommandBase that gets both the data access layer
' and the window service, and passes the two to ValidationCommand.
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.Commands.User

Namespace Commands.User
    Public Class UserDeleteCommand
        Inherits IxbeDor.Classes.ValidationCommand
        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
            MyBase.New(AddressOf CommandDialogs.DeleteUser, New UserDeleteCommandBase(dal, windowService))
        End Sub
    End Class
End Namespace
