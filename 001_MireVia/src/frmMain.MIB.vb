' The SNMP MIB table the probe screens share (g_GlobalMIBDataTable), and the key handler of the
' messaging window.
Partial Public Class frmMain

    ''' <summary>
    ''' (Re)loads the MIB files of the MIBs folder next to the program into g_GlobalMIBDataTable;
    ''' loadCache True takes the folder's cache file when there is one.
    ''' </summary>
    Public Shared Sub LoadMIBFilesIntoGlobalTable(ByVal loadCache As Boolean)
        Try
            Dim library As New clsMibLibrary(IO.Path.Combine(Application.StartupPath, "MIBs"), loadCache, True)
            If library.ErrorString <> "" Then LogEvent("Error at 'frmMain.vb -> LoadMIBFilesIntoGlobalTable'.  Message: " & library.ErrorString)
            Dim old As DataTable = g_GlobalMIBDataTable
            g_GlobalMIBDataTable = library.MIBDataTable
            If old IsNot Nothing AndAlso old IsNot g_GlobalMIBDataTable Then old.Dispose()
        Catch ex As Exception
            LogEvent("Error at 'frmMain.vb -> LoadMIBFilesIntoGlobalTable'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Key handler of the messaging window (menuMain_Messages_Click): Escape closes it.
    Private Sub rz(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Escape AndAlso TypeOf sender Is Form Then DirectCast(sender, Form).Close()
    End Sub

End Class
