Imports System.Windows.Controls

Namespace Services.ViewFinder
    ''' <summary>
    ''' Which view shows which view model in a dialog, as registered through DialogService and
    ''' WindowService. One table for both services.
    ''' </summary>
    Friend NotInheritable Class ViewRegistry
        Private Sub New()
        End Sub

        Private Shared ReadOnly _views As New Dictionary(Of Type, Type)
        Private Shared ReadOnly _lock As New Object

        Public Shared Sub Register(viewModelType As Type, viewType As Type)
            SyncLock _lock
                _views(viewModelType) = viewType
            End SyncLock
        End Sub

        ''' <summary>
        ''' The registered view for the view model (or for its nearest registered base type) with
        ''' the view model as DataContext; without one, a ContentControl that shows the view model
        ''' through the DataTemplates in the resources.
        ''' </summary>
        Public Shared Function CreateView(viewModel As Object) As FrameworkElement
            Dim viewType As Type = Nothing
            If viewModel IsNot Nothing Then
                SyncLock _lock
                    Dim t = viewModel.GetType()
                    While t IsNot Nothing AndAlso Not _views.TryGetValue(t, viewType)
                        t = t.BaseType
                    End While
                End SyncLock
            End If
            Dim view As FrameworkElement
            If viewType Is Nothing Then
                view = New ContentControl() With {.Content = viewModel}
            Else
                view = DirectCast(Activator.CreateInstance(viewType), FrameworkElement)
            End If
            view.DataContext = viewModel
            Return view
        End Function
    End Class
End Namespace
