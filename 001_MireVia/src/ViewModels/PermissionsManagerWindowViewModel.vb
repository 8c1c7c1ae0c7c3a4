Namespace ViewModels
''' <summary>
''' The DataContext of PermissionsManagerWindow (the User Class Manager that ControlCenter's
''' OpenWindow opens): it holds the data access of the session that the window's user classes
''' and their permissions are read and saved through.
''' </summary>
Public Class PermissionsManagerWindowViewModel
    Inherits ViewModelBase

    Private ReadOnly _dal As IControlCenterDAL

    Public Sub New(restDal As IControlCenterDAL)
        _dal = restDal
    End Sub
End Class
End Namespace
