' Relays changes in the contact dropdown's selection as an index-carrying event, unless Silent is
' set.
Option Strict On
Imports System.Windows.Controls

Namespace ComputerScreen.Controls
    Partial Public Class ComputerDetails
        Public Event ContactSelectionChanged(ByVal index As Integer)
        ''' <summary>
        ''' While True, dropdown selection changes raise no ContactSelectionChanged.
        ''' </summary>
        Public Silent As Boolean

        Private Sub ContactDropdown_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
            If Not Silent Then
                ' SelectedIndex is -1 when the dropdown has no selection.
                RaiseEvent ContactSelectionChanged(Me.ContactDropdown.SelectedIndex)
            End If
        End Sub
    End Class
End Namespace
