' Declares a user control that adds no members to the UserControl it inherits.
Namespace PatchManagerViews
Public Class PatchDashboardPatchesPage
    Inherits System.Windows.Controls.UserControl

End Class
End Namespace
