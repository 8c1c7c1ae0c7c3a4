' Stand-in for the DevExpress WPF date editor (DevExpress.Xpf.Editors.DateEdit), built on the WPF
' DatePicker.
Namespace DevExpress.Xpf.Editors
    Public Class DateEdit
        Inherits System.Windows.Controls.DatePicker
    End Class
End Namespace
