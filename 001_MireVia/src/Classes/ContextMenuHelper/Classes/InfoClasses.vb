' Plain data holders. Each one bundles the ids and options for a single context menu action, using
' public fields and few defaults.
Imports EvvaLinCommon

Namespace Classes.ContextMenuHelper.Classes
Public Class OpenFileExplorerInfo
    Public ComputerId As Integer
End Class

Public Class OpenRegistryEditorInfo
    Public ComputerId As Integer
End Class

Public Class ProbeCommandInfo
    Public ProbeId As Integer
    Public ProbeCommandId As ManagedEnums.NetworkProbeCommandID
End Class

Public Class RedirectorRunInfo
    Public TargetType As ManagedEnums.ManagedTargetType
    Public TargetId As Integer
    Public RedirectorId As Integer
    Public consoleId As Integer
    ''' <summary>
    ''' These defaults keep a parameterless instance usable: no shift key and an empty IP address,
    ''' with all ids left at 0.
    ''' </summary>
    Public ShiftKey As Boolean = False
    Public IpAddress As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Fills in only the target and the redirector; consoleId, ShiftKey and IpAddress keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(targetType As ManagedEnums.ManagedTargetType, targetId As Integer, redirectorId As Integer)
        Me.TargetType = targetType
        Me.TargetId = targetId
        Me.RedirectorId = redirectorId
    End Sub
End Class

Public Class ScriptRunInfo
    Public ComputerId As Integer
    Public ComputerName As String
    Public NetworkDeviceId As Integer
    Public NetworkDeviceName As String
    Public LocationId As Integer
    Public ScriptId As Integer
    Public ScriptName As String
    Public Type As MessagingService.Constants.TargetTypes
    ''' <summary>
    ''' Stays Nothing until a caller assigns a list.
    ''' </summary>
    Public Ids As List(Of Integer)
End Class

Public Class TargetedComputer : Implements Interfaces.ITargetedObject
    Public Property TargetId As Integer Implements Interfaces.ITargetedObject.TargetId
    ''' <summary>
    ''' Defaults to Computer, so the constructor only has to set the id; ConsoleId stays 0 unless it
    ''' is assigned.
    ''' </summary>
    Public Property TargetType As MessagingService.Constants.TargetTypes = MessagingService.Constants.TargetTypes.Computer Implements Interfaces.ITargetedObject.TargetType
    Public Property ConsoleId As Integer

    Public Sub New(computerId As Integer)
        Me.TargetId = computerId
    End Sub
End Class

Public Class ViewReportInfo
    Public ComputerId As Integer
    Public ReportName As String

    Public Sub New(computerId As Integer, reportName As String)
        Me.ComputerId = computerId
        ' Replaces spaces with underscores, so "Disk Usage" is stored as "Disk_Usage"; a Nothing
        ' name throws here.
        Me.ReportName = reportName.Replace(" ", "_")
    End Sub

End Class

Public Class VirusDefinitionInfo
    Public VirusDefinitionId As Integer
    Public ScanCommand As String
    Public ScanTemplate As String
    Public UpdateCommand As String
End Class

End Namespace
