' Plain property bag for one named schedule: an id, a flag marking the current schedule, and a
' string for each inventory, scan or configuration category.
Namespace ComputerScreen.ViewModels
Public Class ScheduleViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property ScheduleId As Integer
    Public Property IsCurrentSchedule As Boolean
    Public Property ScheduleName As String
    ''' <summary>
    ''' Each category is kept as a raw string; nothing in this class parses or checks these values.
    ''' </summary>
    Public Property HardwareAndSystemInventory As String
    Public Property DiskAndDefragInventory As String
    Public Property ProcessAndTasksInventory As String
    Public Property StartupScan As String
    Public Property SoftwareInventory As String
    Public Property EventScan As String
    Public Property PrinterScan As String
    Public Property UpdateConfig As String
    Public Property NetworkAnalysis As String
    Public Property HotfixInventory As String
    Public Property ServiceStatusInventory As String
    Public Property NetworkTopologyInventory As String
    Public Property SystemInfoVirusScannerInventory As String

End Class
End Namespace
