''' <summary>
''' Holds a row handle, column name and one of two commands.
''' </summary>
Public Class MenuItemData
    Public Property RowHandle As Integer
    Public Property Command As CommandType
    Public Property Column As String
    Public Enum CommandType
        NewResource
        DeleteValue
    End Enum
End Class
