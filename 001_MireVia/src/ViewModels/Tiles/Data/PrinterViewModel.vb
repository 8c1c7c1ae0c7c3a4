' Plain data holders with no logic: one describes a printer's identity, port, settings and last
' use, and the other pairs an attribute name with an enabled flag.
Namespace ViewModels.Tiles.Data
Public NotInheritable Class PrinterViewModel
    Public Property PrinterId As Integer

    Public Property PrinterName As String

    Public Property PrinterPort As String

    ''' <summary>
    ''' Held as a raw integer; nothing here converts it to PrinterAttributeViewModel entries.
    ''' </summary>
    Public Property Attributes As Integer

    Public Property Resolution As String

    Public Property PaperTypes As String

    Public Property Last_Date As Date

    Public Property User As String
End Class

Public NotInheritable Class PrinterAttributeViewModel
    Public Property AttributeName As String

    Public Property Enabled As Boolean
End Class
End Namespace
