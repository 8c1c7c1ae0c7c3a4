Namespace ComputerScreen.ViewModels
    ''' <summary>
    ''' One name/value line of the chassis and BIOS page of the hardware tile.
    ''' </summary>
    Public Class ChassisBiosStatViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property Name As String
        Public Property Value As String
    End Class

    ''' <summary>
    ''' One probed fan/temperature/voltage sensor of a computer (inv_probefansensor).
    ''' </summary>
    Public Class SensorViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property SensorId As Integer
        Public Property Name As String
        Public Property DeviceType As EvvaLinCommon.ManagedEnums.AgentSensorCheckAction
        Public Property DeviceTypeName As String
        Public Property Monitor As String
        Public Property Unit As String
        Public Property Value As Decimal
        Public Property MaxValue As Decimal
    End Class

    ''' <summary>
    ''' One system slot of a computer (inv_systemslots).
    ''' </summary>
    Public Class SystemSlotViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property Id As Integer
        Public Property Name As String
        Public Property InUse As String
        Public Property Type As String
        Public Property BusWidth As String
        Public Property Length As String
        Public Property ThreeDotThreeVolts As Boolean
        Public Property FiveVolts As Boolean
        Public Property HotPlug As Boolean
        Public Property PowerManagement As Boolean
    End Class
End Namespace
