' Defines the shared shape of every context-menu entry: display text, an arbitrary tag and an icon
' that may be Nothing, with change notification inherited from INotifyPropertyChanged.
Imports IxbeDor.Classes
Imports System.ComponentModel

Namespace Classes.ContextMenuHelper.Interfaces
    Public Interface IContextMenuBaseItem
        Inherits INotifyPropertyChanged
#Region " Properties "
        Property DisplayText As String
        Property Tag As Object
        Property Icon As Nullable(Of Constants.Icons)
#End Region
    End Interface
End Namespace
