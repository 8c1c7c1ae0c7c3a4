' Members of the network device window that other code reads.
Partial Public Class frmNetDevice

    ''' <summary>The network device this window shows.</summary>
    Public Function GetDeviceID() As Integer
        Return m_DeviceID
    End Function

End Class
