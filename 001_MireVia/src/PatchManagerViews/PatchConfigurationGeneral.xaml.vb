' Declares the view class with no logic of its own in code-behind.
Namespace PatchManagerViews
Public Class PatchConfigurationGeneral
End Class
End Namespace
