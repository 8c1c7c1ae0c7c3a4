Imports EvvaLin.Data.Access.Models

Namespace ComputerScreen.ViewModels
    ''' <summary>
    ''' What the processes tile attaches to each process row: the process definitions of the same
    ''' name, whether the user may end the process, and the definition whose file the row's path
    ''' matches (Nothing when none does or the user may not view files).
    ''' </summary>
    Partial Public Class ProcessViewModel
        Property ProcessDefinitions As ObjectModel.ObservableCollection(Of ProcessDefinition)
        Property CanEndProcess As Boolean
        Property AssociatedProcessFile As ProcessDefinition
    End Class
End Namespace
