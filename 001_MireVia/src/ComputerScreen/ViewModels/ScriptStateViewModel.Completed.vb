Namespace ComputerScreen.ViewModels
''' <summary>
''' The same view model as a row of the scripts tile's last completed scripts: the row id of the
''' script's history entry, the script's name and its result state as text (read by position from
''' the tile's query; "1" is a failed run).
''' </summary>
Partial Public Class ScriptStateViewModel
    Public Property RelevantIdentifier As Integer
    Public Property ScriptName As String
    Public Property ScriptStateText As String
End Class
End Namespace
