' Event data that carries a page index, assigned after construction.
Imports System.Windows.Controls

Namespace WizardControl
Public Class PageActivatedEventArgs
    Inherits System.EventArgs
    Public Sub New()

    End Sub
    Public Property PageIndex As Integer
End Class
End Namespace
