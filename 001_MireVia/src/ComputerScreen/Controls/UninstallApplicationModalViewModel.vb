' Carries one uninstall path string, which is set when the object is constructed.
Namespace ComputerScreen.Controls
    Public Class UninstallApplicationModalViewModel

        
        Public Sub New(ByVal uninstallPath As String)
            Me.UninstallPath = uninstallPath
        End Sub

        Property UninstallPath As String
    End Class
End Namespace
