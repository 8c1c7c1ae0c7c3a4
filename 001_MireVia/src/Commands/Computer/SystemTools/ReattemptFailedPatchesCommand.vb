' Re-runs failed patches by executing SQL against the database rather than messaging agents.
' Execute sets the new-patching flag, sends searches to SearchPerformCommand and any other
' parameter through a per-computer loop over ids resolved by HelperMethods, then audits the
' action. Search, client, location and group targets are each turned into a list of computer ids
' and run as one batched query through ExecuteAgainstComputerList. A single computer gets its own
' query. Each database call opens and disposes its own connection built from objConfig, and a
' failure for one target is logged without stopping the rest.
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.EvvaLinConnection
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports MireVia.Commands

Namespace Commands.Computer.SystemTools
    Public Class ReattemptFailedPatchesCommand
        Inherits RemoteCommandBase

        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Reattempt Failed Patches"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerReattemptFailedPatchesCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' One factory serves the whole command instance; each call below creates a fresh
        ''' connection from it and disposes it through Using.
        ''' </summary>
        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory()

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return CType(0, RemoteCommandIDs)
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return True
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' objConfig must be set because every execution path builds its connection from it.
            Return (objConfig IsNot Nothing) AndAlso MyBase.CanExecute(parameter)
        End Function

        Public Overrides Sub Execute(parameter As Object)
            _usingNewPatching = True

            ' A lone Search is wrapped in a one-item list so both search shapes share
            ' SearchPerformCommand; any other parameter is resolved to computer identifiers.
            If TypeOf parameter Is IEnumerable(Of Search) Then
                SearchPerformCommand(CType(parameter, IEnumerable(Of Search)))
            ElseIf TypeOf parameter Is Search Then
                SearchPerformCommand(New List(Of Search) From {CType(parameter, Search)})
            Else
                For Each computerId As Integer In HelperMethods.GetComputersList(parameter, CommandName, dal)
                    ComputerPerformCommand(computerId)
                Next
            End If

            ' The audit runs once after all targets, even if some failed, because per-target
            ' errors are caught and logged rather than rethrown.
            HelperMethods.PerformCommandAuditAfterAction(parameter, CommandName, dal)
        End Sub

        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            Try
                Using lt As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                    ' The computer id fills the {0} placeholder of SQL_FOR_COMPUTER.
                    lt.ExecuteNonQuery(String.Format(SQL_FOR_COMPUTER, targetId))
                End Using
            Catch ex As Exception
                ' The error is logged at Information level and swallowed, so the loop over many
                ' computers continues past a failing one.
                g_Logger.LogEvent(String.Format("Error performing {0} command for computer {1}: {2}", CommandName, targetId, ex.Message), EventLogEntryType.Information, 1, False)
            End Try
        End Sub

        Protected Overrides Sub SearchPerformCommand(searches As IEnumerable(Of Search))
            For Each search As Search In searches
                Try
                    ExecuteAgainstComputerList(HelperMethods.GetSearchComputerIds(search, EvvaLinConnectionFactory))
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Error performing {0} command for search {1}: {2}", CommandName, search.Id, ex.Message), EventLogEntryType.Information, 1, False)
                End Try
            Next
        End Sub

        Protected Overrides Sub ClientPerformCommand(clients As IEnumerable(Of EvvaLin.Models.Client))
            For Each client As EvvaLin.Models.Client In clients
                Try
                    ' Non-positive ids and duplicates are dropped before batching, so {5, 0, 5,
                    ' -1, 9} becomes {5, 9}.
                    ExecuteAgainstComputerList(dal.GetAllComputerIdsForClientId(Convert.ToInt32(client.Id)).Where(Function(i) i > 0).Distinct())
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Error performing {0} command for client {1}: {2}", CommandName, client.Id, ex.Message), EventLogEntryType.Information, 1, False)
                End Try
            Next
        End Sub

        Protected Overrides Sub LocationPerformCommand(locations As IEnumerable(Of EvvaLin.Models.Location))
            For Each location As EvvaLin.Models.Location In locations
                Try
                    ' Each location is queried separately inside its own Try, so a failure skips
                    ' only that location.
                    ExecuteAgainstComputerList(dal.GetAllComputerIdsForLocationId(Convert.ToInt32(location.Id)).Where(Function(i) i > 0).Distinct())
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Error performing {0} command for location {1}: {2}", CommandName, location.Id, ex.Message), EventLogEntryType.Information, 1, False)
                End Try
            Next
        End Sub

        Protected Overrides Sub GroupPerformCommand(groups As IEnumerable(Of Group))
            For Each group As Group In groups
                Try
                    ExecuteAgainstComputerList(dal.GetAllComputerIdsForGroupId(Convert.ToInt32(group.Id)).Where(Function(i) i > 0).Distinct())
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Error performing {0} command for group {1}: {2}", CommandName, group.Id, ex.Message), EventLogEntryType.Information, 1, False)
                End Try
            Next
        End Sub

        Private Sub ExecuteAgainstComputerList(computerIdList As IEnumerable(Of Integer))
            ' Returns without opening a connection when there is nothing to run, so the SQL never
            ' receives an empty id list.
            If computerIdList IsNot Nothing AndAlso computerIdList.Any() Then
                Using lt As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                    ' The ids are joined with commas, so {3, 7, 12} gives "3,7,12", which fills
                    ' the {0} placeholder of SQL_FOR_COMPUTER_LIST.
                    lt.ExecuteQuery(String.Format(SQL_FOR_COMPUTER_LIST, String.Join(",", computerIdList)))
                End Using
            End If
        End Sub
    End Class


End Namespace
