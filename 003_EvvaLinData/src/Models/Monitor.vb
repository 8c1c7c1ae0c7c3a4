' Entity for a monitor row stored in the Agents table. It holds links to location, computer and
' client, check and alert settings, last scan and failure state, and two GUIDs. It is paired
' one-to-one with MonitorHistory: its key column AgentID is also the foreign key to the h_Agents
' row with the same value.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models

    <Table("Agents")>
    Public Class Monitor
        ''' <summary>
        ''' MonitorID maps to the AgentID column and is also the foreign key to History, so a
        ''' monitor and its history are matched by equal IDs rather than by a separate link column.
        ''' </summary>
        <Key()>
        <Column("AgentID")>
        <ForeignKey("History")>
        Public Property MonitorID As Integer
        Public Property Name As String
        Public Property LocID As Integer
        Public Property ComputerID As Integer
        Public Property ClientID As Integer
        Public Property DriveID As String
        Public Property CheckAction As Integer
        Public Property AlertAction As Integer
        Public Property AlertMessage As String
        Public Property ContactID As Integer
        Public Property interval As Integer
        Public Property Where As String
        Public Property What As String
        Public Property DataOut As String
        Public Property Comparor As Integer
        Public Property DataIn As String
        ''' <summary>
        ''' LastScan and LastFailed are non-nullable, so "never" has to be stored as some date
        ''' value, Date.MinValue by default.
        ''' </summary>
        Public Property LastScan As Date
        Public Property LastFailed As Date
        Public Property FailCount As Integer
        Public Property IDField As String
        Public Property AlertStyle As Integer
        Public Property Changed As Integer
        Public Property Last_Date As Date
        Public Property Last_User As String
        Public Property ReportCategory As Integer
        Public Property TicketCategory As Integer
        Public Property Flags As Integer

        ''' <summary>
        ''' GUID of specific monitor distinct from a GUID of the ScriptID 
        ''' </summary>
        Public Property GUID As String

        Public Property AgentDefaultGUID As String

        Public Property WarningCount As Integer

        Public Property DeviceId As Integer

        ''' <summary>
        ''' This restates the same shared-key link from the navigation side. Overridable allows a
        ''' lazy-loading proxy for History.
        ''' </summary>
        <ForeignKey("MonitorID")>
        Public Overridable Property History As MonitorHistory
    End Class

End Namespace
