' Writes timestamped command-log lines to objFrmConsole when it is set, otherwise to a private
' singleton's line list. WriteSentCommand and WriteFinishedCommand build their messages by
' resolving target names through the get*Name lookups, then pass them to WriteLine, which adds the
' time stamp.
Imports EvvaLin.Interfaces

Namespace ControlCenter.Classes
Public NotInheritable Class LegacyConsole
    Implements LegacyConsole.ILegacyConsole

    Friend Interface ILegacyConsole
        Sub AddLine(ByVal Optional text As String = "")
    End Interface

    ''' <summary>
    ''' Fallback storage; it is only filled when objFrmConsole is Nothing at the moment a line is
    ''' written.
    ''' </summary>
    Private ReadOnly _lines As New List(Of String)
    Private Shared ReadOnly _instance As New LegacyConsole()

    Private Sub New()
        'Only one instance can be created (see LegacyConsole.Console)
    End Sub

    Public Sub AddLine(ByVal Optional text As String = "") Implements ILegacyConsole.AddLine
        _lines.Add(text)
    End Sub

    ''' <summary>
    ''' Holds only these five keys. WriteSentCommand reads this table before it calls GetTargetName,
    ''' so any other ManagedType throws KeyNotFoundException there.
    ''' </summary>
    Private Shared ReadOnly targetTypeLookup As New Dictionary(Of ManagedType, String) From {
            {ManagedType.Client, "client"},
            {ManagedType.Location, "location"},
            {ManagedType.Group, "group"},
            {ManagedType.Searches_1, "search"},
            {ManagedType.Computer, "computer"}
        }

    ''' <summary>
    ''' If(a, b) returns objFrmConsole whenever it is not Nothing, so the target is chosen again on
    ''' every write.
    ''' </summary>
    Private Shared ReadOnly Property Console As ILegacyConsole
        Get
            ' Prefer FrmConsole instance if available, otherwise fall back to this console instance
            Return If(CType(objFrmConsole, ILegacyConsole), _instance)
        End Get
    End Property

    Public Shared Sub WriteLine(ByVal format As String, ByVal ParamArray params As Object())
        ' For example, WriteLine("Job {0} done", 7) gives "Job 7 done" and then prefixes it with
        ' DateTime.Now in local time and the current culture; too few params for the placeholders
        ' throws FormatException.
        Dim text As String = String.Format(format, params)
        Console.AddLine(String.Format("{0}: {1}", DateTime.Now, text))
    End Sub

    Public Shared Sub WriteSentCommand(ByVal commandName As String, ByVal targetId As Integer,
                                       ByVal targetType As ManagedType)
        ' For example, commandName "Reboot", targetId 42 and Computer give: Command "Reboot"
        ' issued to computer "<name of 42>" (ID: 42).
        WriteLine("Command ""{0}"" issued to {1} ""{2}"" (ID: {3})",
                  commandName, targetTypeLookup(targetType), GetTargetName(targetId, targetType), targetId)
    End Sub

    Public Shared Sub WriteFinishedCommand(
        ByVal status As EvvaLinCommon.ManagedEnums.RemoteCommandStatus,
        ByVal commandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs, ByVal computerId As Integer)
        ' commandId is logged both as its resolved name and as its integer; status is formatted
        ' through the enum's text form.
        WriteLine("Command ""{0}"" (ID: {1}) on {2} (ID: {3}): {4}",
                  getCommandName(CInt(commandId)), CInt(commandId), GetTargetName(computerId, ManagedType.Computer),
                  computerId, status)
    End Sub

    Private Shared Function GetTargetName(ByVal targetId As Integer, ByVal targetType As ManagedType) As String
        Select Case targetType
            Case ManagedType.Client : Return getClientName(targetId, "Not Selected")
            Case ManagedType.Computer : Return getComputerName(targetId)
            Case ManagedType.Group : Return getGroupName(targetId)
            Case ManagedType.Location : Return getLocationName(targetId, "Not Selected")
            Case ManagedType.Searches_1 : Return getSearchName(targetId)
        End Select

        ' Reached only for a targetType that none of the Case branches handle.
        Throw New ArgumentException("targetType is invalid")
    End Function

End Class
End Namespace
