Namespace ComputerScreen.ViewModels
''' <summary>
''' The free share of the drive, in percent; the storage tile sets it with PercentUsed so that the
''' two add up to 100.
''' </summary>
Partial Public Class HardDriveInfoViewModel
    Public Property PercentFree As Long
End Class
End Namespace
