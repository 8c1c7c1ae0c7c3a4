Imports System.Data.Common
Imports EvvaLin.Data.Access.Models

Namespace Access
    Partial Public Class AccessDBContext
        Public Property Processes As DbSet(Of Process)
        Public Property ProcessDefinitions As DbSet(Of ProcessDefinition)
        Public Property V_PatchGroupInfos As DbSet(Of V_PatchGroupInfo)
        Public Property EventLogs As DbSet(Of EventLog)
        Public Property ExtraFieldDefinitions As DbSet(Of Global.EvvaLin.Data.Models.ExtraField)
        Public Property Drives As DbSet(Of Drive)
        Public Property ScheduledTasks As DbSet(Of ScheduledTask)
        Public Property InventoryDevices As DbSet(Of Global.EvvaLin.Data.Models.InventoryDevice)
        Public Property ComputerRoleDefinitions As DbSet(Of Global.EvvaLin.Data.Models.ComputerRoleDefinition)
        Public Property FoundDevices As DbSet(Of FoundDevice)
        Public Property ComputerPatchingStatsHistory As DbSet(Of ComputerPatchingStatsHistory)
        Public Property AppCareLicenses As DbSet(Of AppCareLicense)
        Public Property ReceivedSnmpTraps As DbSet(Of ReceivedSnmpTrap)
        Public Property Software As DbSet(Of Software)
        Public Property DeviceCollectionAgentInfoFT As DbSet(Of DeviceCollectionAgentInfoFT)
        Public Property SyslogMonitors As DbSet(Of SyslogMonitor)
        Public Property SnmpTrapAcceptanceCriterias As DbSet(Of SnmpTrapAcceptanceCriteria)
        Public Property HotfixGroups As DbSet(Of HotfixGroup)
        Public Property NetworkDevices As DbSet(Of NetworkDeviceRecord)

        ''' <summary>
        ''' The first column of the first row of the statement, as T (its default for no row or
        ''' NULL), read without blocking the caller.
        ''' </summary>
        Friend Function ScalarAsync(Of T)(sql As String, ParamArray args() As KeyValuePair(Of String, Object)) As Task(Of T)
            Return Task.Run(
                Function()
                    Dim command As DbCommand = Database.Connection.CreateCommand()
                    command.CommandText = sql
                    For Each arg In args
                        Dim parameter As DbParameter = command.CreateParameter()
                        parameter.ParameterName = arg.Key
                        parameter.Value = arg.Value
                        command.Parameters.Add(parameter)
                    Next
                    If Database.Connection.State <> ConnectionState.Open Then Database.Connection.Open()
                    Dim value As Object = command.ExecuteScalar()
                    If value Is Nothing OrElse TypeOf value Is DBNull Then Return CType(Nothing, T)
                    Dim target As Type = If(Nullable.GetUnderlyingType(GetType(T)), GetType(T))
                    Return CType(Convert.ChangeType(value, target, Globalization.CultureInfo.InvariantCulture), T)
                End Function)
        End Function
    End Class
End Namespace
