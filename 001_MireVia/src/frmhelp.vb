''' <summary>
''' Help form that becomes an MDI child of the form passed to its constructor.
''' </summary>
Public Class frmHelp

    Public Sub New(ByVal parent As Form)
        InitializeComponent()
        Me.MdiParent = parent
    End Sub

End Class
