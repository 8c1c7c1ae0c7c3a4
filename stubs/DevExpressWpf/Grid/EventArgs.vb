' Stand-in for the event data of the DevExpress WPF grid (DevExpress.Xpf.Grid): custom column sort,
' row double click and the grid's context menu.
Imports System.Windows.Input

Namespace DevExpress.Xpf.Grid

    Public Delegate Sub CustomColumnSortEventHandler(sender As Object, e As CustomColumnSortEventArgs)

    ''' <summary>
    ''' Two rows to order for a column. A handler sets Result (negative: first row ahead) and
    ''' Handled, so the grid takes Result instead of comparing the values itself.
    ''' </summary>
    Public Class CustomColumnSortEventArgs
        Inherits RoutedEventArgs

        Public Sub New(column As ColumnBase, listSourceRowIndex1 As Integer, listSourceRowIndex2 As Integer, value1 As Object, value2 As Object)
            Me.Column = column
            Me.ListSourceRowIndex1 = listSourceRowIndex1
            Me.ListSourceRowIndex2 = listSourceRowIndex2
            Me.Value1 = value1
            Me.Value2 = value2
        End Sub

        Public ReadOnly Property Column As ColumnBase
        Public ReadOnly Property ListSourceRowIndex1 As Integer
        Public ReadOnly Property ListSourceRowIndex2 As Integer
        Public ReadOnly Property Value1 As Object
        Public ReadOnly Property Value2 As Object
        Public Property Result As Integer
    End Class

    Public Class RowDoubleClickEventArgs
        Inherits RoutedEventArgs

        Public Sub New(changedButton As MouseButton)
            Me.ChangedButton = changedButton
        End Sub

        Public ReadOnly Property ChangedButton As MouseButton
    End Class

    ''' <summary>The menu a grid is about to show and the element it was opened on.</summary>
    Public Class GridMenuInfo
        Public Sub New(menu As DevExpress.Xpf.Bars.CustomizablePopupMenuBase)
            Me.Menu = menu
        End Sub

        Public ReadOnly Property Menu As DevExpress.Xpf.Bars.CustomizablePopupMenuBase
    End Class

    Public Class GridMenuEventArgs
        Inherits RoutedEventArgs

        Public Sub New(menuInfo As GridMenuInfo, targetElement As DependencyObject)
            Me.MenuInfo = menuInfo
            Me.TargetElement = targetElement
        End Sub

        Public ReadOnly Property MenuInfo As GridMenuInfo
        Public ReadOnly Property TargetElement As DependencyObject
    End Class

End Namespace
