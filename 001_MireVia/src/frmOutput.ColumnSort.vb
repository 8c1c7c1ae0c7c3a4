''' <summary>
''' A click on a column header sorts the list by that column (SetListViewSorter), as in the
''' other lists of the program.
''' </summary>
Partial Public Class frmOutput

    Private Sub List_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lstDrivers.ColumnClick, lstDrives.ColumnClick, lstJobDetails.ColumnClick, lstLocalTFTP.ColumnClick, lstMemory.ColumnClick,
            lstNic.ColumnClick, lstPrinters.ColumnClick, lstProbeCommands.ColumnClick, lstProbeEvents.ColumnClick, lstProcesses.ColumnClick,
            lstProcessors.ColumnClick, lstSAgentDisplay.ColumnClick, lstSCSI.ColumnClick, lstSNMPTraps.ColumnClick, lstSNMPTrapsReceived.ColumnClick,
            lstScripts.ColumnClick, lstSmart.ColumnClick, lstSound.ColumnClick, lstSyslogTraps.ColumnClick, lstTapes.ColumnClick,
            lstTasks.ColumnClick, lstUPS.ColumnClick, lstUSB.ColumnClick, lstVideo.ColumnClick, lstVideoDetails.ColumnClick
        SetListViewSorter(sender, e)
    End Sub

End Class
