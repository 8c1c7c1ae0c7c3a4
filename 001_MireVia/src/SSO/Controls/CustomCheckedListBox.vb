' A check list box that draws each item with state None, so selection and focus highlighting are
' not shown.
Namespace SSO.Controls
Public Class CustomCheckedListBox
    Inherits CheckedListBox

    Protected Overrides Sub OnDrawItem(e As System.Windows.Forms.DrawItemEventArgs)
        MyBase.OnDrawItem(New DrawItemEventArgs(e.Graphics, e.Font, e.Bounds, e.Index, DrawItemState.None))
    End Sub

End Class
End Namespace
