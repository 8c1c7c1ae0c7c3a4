' Plain model for a printer found on a computer. It has no Key attribute, so Entity Framework
' picks PrinterID as the key by its naming convention.
Namespace Models
  Public Class Printer
    Public Property PrinterID As Integer
    Public Property ComputerID As Integer
    Public Property Name As String
    Public Property Attributes As Integer
    Public Property PortName As String
    Public Property ShareName As String
    Public Property Resolution As String
    Public Property PaperTypes As String
    Public Property Last_Date As DateTime
    Public Property User As String
  End Class
End Namespace
