' Gathers a network probe's full settings under UpdateNetworkProbeSettings. The constructor takes
' only the probe id, so every setting must be assigned through its property afterwards. Any
' property left unset keeps its type default: Nothing, 0 or False.
Namespace MessagingService.InternalCommands.NetworkProbe
  Public Class UpdateSettingsMessage
    Inherits NetworkProbeInternalCommandMessageBase

    Public Sub New(probeId As Integer)
      MyBase.New(probeId)
    End Sub

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.UpdateNetworkProbeSettings
      End Get
    End Property
    ''' <summary>
    ''' Each range pairs an IpAddress with an unsigned integer. The list, like the other lists, is
    ''' Nothing until assigned.
    ''' </summary>
    Public Property IpRanges As IList(Of KeyValuePair(Of MireVia.Classes.IpAddress, UInteger))
    Public Property Ports As IList(Of Integer)
    Public Property Frequency As Integer
    Public Property PingTimeout As Integer
    Public Property PortScanTimeout As Integer
    Public Property EnableScanWindow As Boolean
    ''' <summary>
    ''' The scan window times are plain strings, so no time format is checked here.
    ''' </summary>
    Public Property ScanWindowStartTime As String
    Public Property ScanWindowEndTime As String
    Public Property EnableCollection As Boolean
    Public Property AutoNetworkInstallation As Boolean
    Public Property PasswordsToAttempt As IList(Of Integer)
    ''' <summary>
    ''' The get and set community strings are each one string rather than a list.
    ''' </summary>
    Public Property CommunityGetStrings As String
    Public Property CommunitySetStrings As String
    Public Property TrapPort As Integer
    Public Property SnmpTimeout As Integer
    Public Property SnmpV3Username As String
    Public Property SnmpV3AuthPassword As String
    Public Property SnmpV3AuthMethod As EvvaLinCommon.ManagedEnums.SnmpV3AuthType
    Public Property SnmpV3EncPassword As String
    Public Property SnmpV3EncMethod As EvvaLinCommon.ManagedEnums.SnmpV3EncryptionType
    Public Property SyslogIpFilter As String
    Public Property SyslogListeningPort As Integer
    Public Property TftpIpFilter As String
    Public Property TftpListeningPort As Integer
    Public Property AllowUpload As Boolean
  End Class
End Namespace
