Imports System.Windows.Controls
Imports System.Windows.Input

Namespace Controls
    ''' <summary>
    ''' A navigation tree: selecting an item runs the item's command with its parameter.
    ''' </summary>
    Public Class LTTreeNav
        Inherits TreeView

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New LTTreeNavItem()
        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is LTTreeNavItem
        End Function

        Protected Overrides Sub OnSelectedItemChanged(e As RoutedPropertyChangedEventArgs(Of Object))
            MyBase.OnSelectedItemChanged(e)
            Dim item = TryCast(e.NewValue, LTTreeNavItem)
            If item IsNot Nothing Then item.RunCommand()
        End Sub
    End Class

    ''' <summary>
    ''' An entry of an LTTreeNav: a header, the number of records behind it (DataCount, shown next
    ''' to the header) and the command selecting it runs.
    ''' </summary>
    Public Class LTTreeNavItem
        Inherits TreeViewItem

        Public Shared ReadOnly CommandProperty As DependencyProperty =
            DependencyProperty.Register("Command", GetType(ICommand), GetType(LTTreeNavItem))
        Public Shared ReadOnly CommandParameterProperty As DependencyProperty =
            DependencyProperty.Register("CommandParameter", GetType(Object), GetType(LTTreeNavItem))
        Public Shared ReadOnly DataCountProperty As DependencyProperty =
            DependencyProperty.Register("DataCount", GetType(Integer?), GetType(LTTreeNavItem))

        Public Property Command As ICommand
            Get
                Return DirectCast(GetValue(CommandProperty), ICommand)
            End Get
            Set(value As ICommand)
                SetValue(CommandProperty, value)
            End Set
        End Property

        Public Property CommandParameter As Object
            Get
                Return GetValue(CommandParameterProperty)
            End Get
            Set(value As Object)
                SetValue(CommandParameterProperty, value)
            End Set
        End Property

        Public Property DataCount As Integer?
            Get
                Return DirectCast(GetValue(DataCountProperty), Integer?)
            End Get
            Set(value As Integer?)
                SetValue(DataCountProperty, value)
            End Set
        End Property

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New LTTreeNavItem()
        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is LTTreeNavItem
        End Function

        ''' <summary>
        ''' Runs the command when it may run for the parameter.
        ''' </summary>
        Friend Sub RunCommand()
            Dim command = Me.Command
            If command IsNot Nothing AndAlso command.CanExecute(CommandParameter) Then command.Execute(CommandParameter)
        End Sub
    End Class

    ''' <summary>
    ''' The table view of the console's grids (patch approvals, patch groups): a DevExpress table
    ''' view that shows the row selection through its SelectedRowsSource.
    ''' </summary>
    Public Class LTTableView
        Inherits DevExpress.Xpf.Grid.TableView
    End Class
End Namespace
