Imports EvvaLin.Interfaces

''' <summary>
''' Members of the network device window that LoadData calls: the uptime
''' line, the SNMP v3 fields, the SNMP services text and the storage, printer and collected SNMP
''' data tabs (rows the probe stores per device).
''' </summary>
Partial Public Class frmNetDevice

    ''' <summary>
    ''' The uptime line of the main tab: -1 shut down, below -1 standby, else the time up
    ''' (seconds) and the bytes received and sent; an offline device shows Offline.
    ''' </summary>
    Private Sub SetUpTime(ByVal uptime As Object, ByVal dataIn As Object, ByVal dataOut As Object, ByVal status As Object)
        Dim seconds As Long = CLng(Val(If(uptime, 0).ToString()))
        Dim text As String
        If CInt(Val(If(status, 0).ToString())) = 0 Then
            text = "Offline"
        ElseIf seconds = -1 Then
            text = "Shutdown"
        ElseIf seconds < -1 Then
            text = "Standby"
        Else
            Dim span As TimeSpan = TimeSpan.FromSeconds(seconds)
            text = If(span.Days > 0, span.Days & "d ", "") & If(span.Hours > 0, span.Hours & "h ", "") & If(span.Minutes > 0, span.Minutes & "m ", "") & span.Seconds & "s"
        End If
        Dim bytesIn As Long = CLng(Val(If(dataIn, 0).ToString()))
        Dim bytesOut As Long = CLng(Val(If(dataOut, 0).ToString()))
        If bytesIn > 0 OrElse bytesOut > 0 Then text &= "   In: " & bytesIn.ToString("N0") & "   Out: " & bytesOut.ToString("N0")
        txtUpTime.Text = " " & text
    End Sub

    Private Sub SetCheckBox(ByVal box As CheckBox, ByVal value As Integer)
        box.Checked = (value <> 0)
    End Sub

    ''' <summary>
    ''' User name, passwords and methods count only for SNMP V3.
    ''' </summary>
    Private Sub EnableV3Controls(ByVal enable As Boolean)
        If SNMPV3Controls Is Nothing Then SNMPV3Controls = New Control() {txtSnmpV3Username, txtSnmpV3AuthPassword, txtSnmpV3EncPassword, cbxSnmpV3AuthMethod, cbxSnmpV3EncMethod, chkSnmpV3ShowPasswords}
        For Each ctl As Control In SNMPV3Controls
            ctl.Enabled = enable
        Next
    End Sub

    ''' <summary>
    ''' The layers of SNMP sysServices (bit n-1 set: the device offers layer n), e.g. 72 gives
    ''' "End-to-End, Applications".
    ''' </summary>
    Private Function GetSystemServicesString(ByVal services As Integer) As String
        Dim layers As New List(Of String)
        If (services And 1) <> 0 Then layers.Add("Physical")
        If (services And 2) <> 0 Then layers.Add("Datalink/Subnetwork")
        If (services And 4) <> 0 Then layers.Add("Internet")
        If (services And 8) <> 0 Then layers.Add("End-to-End")
        If (services And 16) <> 0 Then layers.Add("Session")
        If (services And 32) <> 0 Then layers.Add("Presentation")
        If (services And 64) <> 0 Then layers.Add("Applications")
        Return services & " (" & String.Join(", ", layers) & ")"
    End Function

    ''' <summary>
    ''' The storage areas the probe read from the device (HOST-RESOURCES hrStorage).
    ''' </summary>
    Private Sub LoadStorageDetailsTab()
        FillDeviceList(lvStorageDevices, "SELECT '' AS Color, StorageIndex, StorageType, Description, AllocationUnits, Size, Used, AllocationFailures FROM probeinternal_storageareas WHERE DeviceId=@device ORDER BY StorageIndex")
    End Sub

    ''' <summary>
    ''' The printer's supplies with their level, and its error states.
    ''' </summary>
    Private Sub LoadPrinterSuppliesTab()
        FillDeviceList(lvPrinterDetails, "SELECT SupplyIndex, Description, IF(MaxCapacity>0, CONCAT(ROUND(Level*100/MaxCapacity), '%'), Level) FROM probeinternal_printermarkersupplies WHERE DeviceId=@device ORDER BY SupplyIndex")
        FillDeviceList(lvPrinterStatuses, "SELECT Name, State FROM probeinternal_printererrors WHERE DeviceId=@device ORDER BY Name")
    End Sub

    ''' <summary>
    ''' The SNMP values the probe collects for the device (its collection template).
    ''' </summary>
    Private Sub LoadSNMPCollectedDataTab()
        FillDeviceList(lstSNMPCollectedData, "SELECT Oid, OidName, Value, ValueAverage, ValueCount, ValueMin, ValueMax, ValueLast, InterpretAs, LastUpdate FROM probecollectedsnmp WHERE DeviceId=@device ORDER BY Oid")
    End Sub

    ''' <summary>
    ''' One list item per row of the device's query (@device), the columns in the order of the
    ''' list's headers.
    ''' </summary>
    Private Sub FillDeviceList(ByVal list As ListView, ByVal sql As String)
        list.BeginUpdate()
        list.Items.Clear()
        Try
            Dim query As New ParameterizedQuery With {.Query = sql}
            query.Parameters.Add(New QueryParameter("@device", m_DeviceID.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(query, False)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim item As New ListViewItem(row(0).ToString())
                    For i As Integer = 1 To ds.Tables(0).Columns.Count - 1
                        item.SubItems.Add(row(i).ToString())
                    Next
                    list.Items.Add(item)
                Next
                ds.Dispose()
            End If
        Catch ex As Exception
            LogEvent("frmNetDevice " & list.Name & ": " & ex.Message)
        Finally
            list.EndUpdate()
        End Try
    End Sub

End Class
