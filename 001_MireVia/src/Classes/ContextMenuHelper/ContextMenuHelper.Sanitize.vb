Namespace Classes.ContextMenuHelper
    Partial Public Class ContextMenuHelper

        ''' <summary>
        ''' The menu entries fit to show: Nothing entries are dropped, submenus are sanitized in
        ''' place, entries with neither a command nor children are dropped, and separators are kept
        ''' only between two kept entries.
        ''' </summary>
        Public Shared Function Sanitize(items As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)) As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)
            Dim result As New List(Of IxbeDor.Interfaces.IContextMenuItem)
            If items Is Nothing Then Return result
            Dim pendingSeparator As IxbeDor.Interfaces.IContextMenuItem = Nothing
            For Each item As IxbeDor.Interfaces.IContextMenuItem In items.ToList()
                If item Is Nothing Then Continue For
                If TypeOf item Is IxbeDor.Classes.ContextMenuSeparator Then
                    If result.Count > 0 Then pendingSeparator = item
                    Continue For
                End If
                If item.Children IsNot Nothing AndAlso item.Children.Count > 0 Then
                    item.Children.ReplaceWith(Sanitize(item.Children).ToList(), False)
                End If
                If item.Command Is Nothing AndAlso (item.Children Is Nothing OrElse item.Children.Count = 0) Then Continue For
                If pendingSeparator IsNot Nothing Then
                    result.Add(pendingSeparator)
                    pendingSeparator = Nothing
                End If
                result.Add(item)
            Next
            Return result
        End Function

    End Class
End Namespace
