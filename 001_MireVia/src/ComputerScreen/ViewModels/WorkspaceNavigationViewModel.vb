Namespace ComputerScreen.ViewModels
  Public Class WorkspaceNavigationViewModel
    Inherits NavigationCommandViewModel

    ' <Summary>
    '   A specilized version of the NavigationCommandViewModel designed to represent the currently loaded Workspace
    ' </Summary>
    Private _WorkspaceGUID As System.Guid
    ''' <summary>
    ''' With no access modifier this property is Public, the Visual Basic default for class
    ''' properties.
    ''' </summary>
    Property WorkspaceGUID As System.Guid
      Get
        Return _WorkspaceGUID
      End Get
      Set(value As System.Guid)
        _WorkspaceGUID = value
      End Set
    End Property

  End Class
End Namespace
