' Loads the detail data a network probe's maximized tile shows, always scoped to the probe or
' computer identified by ObjectId. The netmask and gateway lookups find the computer in
' Depot.Computers, match its inventory network card by MAC through the passed unit of work, and
' fall back to "--" at any missing step. The SNMP, syslog and event log queries go through the
' same unit of work and map each row into an ObservableCollection, mostly of view models. Probe
' commands bypass the unit of work and run a raw SQL join through AsyncHelpers, and the resulting
' DataSet is disposed once its rows are mapped.
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Net
Imports DevExpress.Mvvm
Imports DevExpress.Xpf.Grid
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.DataExport.DataRequests
Imports EvvaLin.Presentation
Imports EvvaLinCommon
Imports IxbeDor.Common
Imports IxbeDor.Controls
Imports MireVia.VisibleLogic.Rules
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports Model = EvvaLin.Data.Access.Models

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        Implements IGridControlMenuProvider

#Region " Private Methods "

        Private Async Function GetNetMask(uow As IUnitOfWork) As Task(Of String)
            Dim computer As Model.Computer = Nothing
            ' A computer absent from Depot.Computers skips the database query entirely and yields
            ' the "--" placeholder.
            If Not Depot.Computers.TryGetValue(ObjectId, computer) Then Return "--"

            ' FirstOrDefaultAsync takes the first card with a matching MAC, so a MAC shared by
            ' several cards yields only one of them.
            Dim networkCard = Await uow.InventoryNetworkCards.GetAll.Where(Function(n) n.MAC = computer.MAC).FirstOrDefaultAsync()

            If networkCard Is Nothing Then Return "--"

            Return If(IPAddress.TryParse(networkCard.NetMask, Nothing), networkCard.NetMask, "--")
        End Function

        Private Async Function GetDefaultGateway(uow As IUnitOfWork) As Task(Of String)
            Dim computer As Model.Computer = Nothing
            If Not Depot.Computers.TryGetValue(ObjectId, computer) Then Return "--"

            ' Same card lookup as GetNetMask, repeated as a separate query on each call.
            Dim networkCard = Await uow.InventoryNetworkCards.GetAll.Where(Function(n) n.MAC = computer.MAC).FirstOrDefaultAsync()

            If networkCard Is Nothing Then Return "--"

            Return If(IPAddress.TryParse(networkCard.Gateway, Nothing), networkCard.Gateway, "--")
        End Function

        Private Async Function GetSnmpTrapAcceptanceCriterias(uow As IUnitOfWork) As Task(Of ObservableCollection(Of SnmpTrapAcceptanceCriteriaViewModel))
            Dim snmpTrapViewModels As New ObservableCollection(Of SnmpTrapAcceptanceCriteriaViewModel)
            ' Each criterion's ID, acceptance type, value and case flag are copied into a view
            ' model, with the type shown as StatusColumn.
            For Each snmpTrap As Model.SnmpTrapAcceptanceCriteria In Await uow.SnmpTrapAcceptanceCriterias.GetAll.Where(Function(sn) sn.NetworkProbeID = ObjectId).ToListAsync
                Dim snmpTrapViewModel As New SnmpTrapAcceptanceCriteriaViewModel With {.StatusId = snmpTrap.SnmpTrapAcceptanceCriteriaID, .StatusColumn = snmpTrap.AcceptanceType, .MatchValue = snmpTrap.Value, .IgnoreCase = snmpTrap.IgnoreCase}
                snmpTrapViewModels.Add(snmpTrapViewModel)
            Next
            Return snmpTrapViewModels
        End Function

        Private Async Function GetReceivedSnmpTraps(uow As IUnitOfWork) As Task(Of ObservableCollection(Of Model.ReceivedSnmpTrap))
            Dim networkProbeSnmpTraps As New ObservableCollection(Of Model.ReceivedSnmpTrap)
            ' Newest first by Created and capped at five, so the collection holds at most the five
            ' latest traps for this probe.
            For Each trap As Model.ReceivedSnmpTrap In Await uow.ReceivedSnmpTraps.GetAll.Where(Function(m) m.NetworkProbeID = ObjectId).OrderByDescending(Function(m) m.Created).Take(5).ToListAsync()
                networkProbeSnmpTraps.Add(trap)
            Next
            Return networkProbeSnmpTraps
        End Function

        Private Async Function GetSyslogMonitors(uow As IUnitOfWork) As Task(Of ObservableCollection(Of SyslogMonitorViewModel))
            Dim syslogMonitorViewModels As New ObservableCollection(Of SyslogMonitorViewModel)
            ' Monitors are matched by NetworkProbeID and returned in query order.
            For Each syslogMonitor As Model.SyslogMonitor In Await uow.SyslogMonitors.GetAll.Where(Function(sl) sl.NetworkProbeID = ObjectId).ToListAsync
                ' The stored facility id is shown as its name from EvvalinSysLog.Facilities.
                Dim syslogMonitorViewModel As New SyslogMonitorViewModel With {.Level = syslogMonitor.Level, .Keyword = syslogMonitor.Keyword, .Facility = EvvalinSysLog.Facilities.Find(Function(f) f.Id = syslogMonitor.Facility).Name, .ExcludeConfiguredActionsOnMatch = syslogMonitor.ExcludeConfiguredActionsOnMatch}
                syslogMonitorViewModels.Add(syslogMonitorViewModel)
            Next
            Return syslogMonitorViewModels
        End Function

        Private Async Function GetReceivedSyslogs(uow As IUnitOfWork) As Task(Of ObservableCollection(Of ReceivedSyslogViewModel))
            Dim receivedSyslogs As New ObservableCollection(Of ReceivedSyslogViewModel)
            ' Received syslogs come from the event log, keyed by the literal source "Syslog
            ' Monitor" and ComputerID equal to ObjectId, with no ordering or limit;
            ' FormattedSysLog starts empty.
            For Each receivedSyslog As Model.EventLog In Await uow.EventLogs.GetAll.Where(Function(e) e.EventSource = "Syslog Monitor" AndAlso e.ComputerID = ObjectId).ToListAsync()
                Dim syslogViewModel As New ReceivedSyslogViewModel With {.DateRecorded = receivedSyslog.TimeGen, .SysLog = receivedSyslog.Message, .FormattedSysLog = ""}
                receivedSyslogs.Add(syslogViewModel)
            Next
            Return receivedSyslogs
        End Function

        Private Async Function GetProbeCommands() As Task(Of ObservableCollection(Of ProbeCommandViewModel))
            Dim commands As New ObservableCollection(Of ProbeCommandViewModel)

            ' ObjectId is formatted into the SQL text; the inner JOIN keeps only commands with
            ' history rows, one result row per history entry, newest execution first.
            Dim result As DataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `probecommands`.`CmdId`, `probecommands`.`Command`, `probecommands`.`Parameters`, `probecommands`.`Status`, `h_probecommands`.`DateExecuted`, `h_probecommands`.`User`, `h_probecommands`.`DateFinished`, `h_probecommands`.`OutPut` FROM `probecommands` JOIN `h_probecommands` ON `probecommands`.`CmdId` = `h_probecommands`.`CmdID` WHERE `probecommands`.`ProbeId` = {0} order by `h_probecommands`.`DateExecuted` desc ;", ObjectId))

            ' Disposing the DataSet here is safe because every needed value is copied into view
            ' models before the block ends.
            Using result

                ' An unpopulated result leaves the collection empty rather than failing.
                If SqlHelper.IsDataSetPopulated(result) Then
                    For Each row As DataRow In result.Tables(0).Rows
                        Dim command As New ProbeCommandViewModel With {.CommandId = Convert.ToInt32(row("CmdId")), .Command = DirectCast(row("Command"), ManagedEnums.NetworkProbeCommandID), .Parameters = Convert.ToString(row("Parameters")), .Status = DirectCast(row("Status"), ManagedEnums.NetworkProbeCommandStatus), .DateCompleted = Convert.ToDateTime(row("DateFinished")), .DateExecuted = Convert.ToDateTime(row("DateExecuted")), .Output = Convert.ToString(row("OutPut"))}
                        ' Elapsed time is finish minus execution, e.g. executed 10:00:00 and
                        ' finished 10:00:30 gives 00:00:30.
                        command.TimeToComplete = command.DateCompleted - command.DateExecuted
                        command.User = Convert.ToString(row("User"))
                        ' Everything from the first "@" on is dropped, so "admin@host" is shown as
                        ' "admin".
                        If command.User.Contains("@") Then
                            command.User = command.User.Substring(0, command.User.IndexOf("@"))
                        End If
                        commands.Add(command)
                    Next
                End If
            End Using
            ' Returned in the SQL order, newest execution first.
            Return commands
        End Function

#End Region

    End Class

End Namespace
