Imports System.ComponentModel.DataAnnotations

Namespace Models
  ''' <summary>
  ''' A command queued for a computer's agent. RemoteCommandCode is the command number (the
  ''' Command column, one of the RemoteCommands rows); Status follows it through the queue.
  ''' </summary>
  Public Class Command
    <Key()>
    Public Property CmdID As Integer
    Public Property ComputerID As Integer
    <Column("Command")>
    Public Property RemoteCommandCode As Integer
    Public Property Parameters As String
    Public Property Output As String
    Public Property Status As Integer
    Public Property FastTalk As Integer

    <ForeignKey("ComputerID")>
    Public Overridable Property Computer As Computer

    ''' <summary>
    ''' Optional; MySQLDBContext makes Command the principal end, so the key column sits on the
    ''' history table.
    ''' </summary>
    Public Overridable Property History As CommandHistory
  End Class

  ''' <summary>
  ''' The h_commands row a finished command is moved to.
  ''' </summary>
  <Table("h_commands")>
  Public Class CommandHistory
    <Key()>
    Public Property CmdID As Integer
    Public Property ComputerID As Integer
    <Column("Command")>
    Public Property RemoteCommandCode As Integer
  End Class

  ''' <summary>
  ''' One row per command number an agent understands, with the permission level it needs.
  ''' </summary>
  Public Class RemoteCommand
    <Key()>
    Public Property ID As Integer
    Public Property Name As String
    Public Property Level As Integer
  End Class

  ''' <summary>
  ''' A user-defined command: a command number sent with fixed data.
  ''' </summary>
  Public Class CustomCommand
    <Key()>
    Public Property ID As Integer
    Public Property Name As String
    <Column("Command")>
    Public Property RemoteCommandCode As Integer
    Public Property DataToSend As String
    Public Property Parameters As Integer
    Public Property Local As Integer
  End Class
End Namespace
