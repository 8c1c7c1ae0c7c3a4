Imports EvvaLinCommon.ManagedEnums
Imports MireVia.Localization

Namespace MessagingService.NetworkProbeCommands
''' <summary>
''' Shared factory with no state. Each call builds a new message and looks up its display name in
''' the "NetworkProbeCommand" section at that moment.
''' </summary>
Public Class NetworkProbeCommandMessageEncoder

    ''' <summary>
    ''' Builds an UpdateConfiguration command, though its display name comes from the
    ''' "RefreshConfig" key. The enum member and the localization key are chosen separately in every
    ''' builder here, so renaming one does not change the other.
    ''' </summary>
    Public Shared Function CreateRefreshConfigNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        ' Like several commands below, the parameters are the probe id as decimal text, so 42
        ' gives "42". Commands without arguments send an empty string instead.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.UpdateConfiguration, .ProbeId = probeId, .Parameters = probeId.ToString(), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "RefreshConfig", True)}
    End Function

    ''' <summary>
    ''' Which probe gets the message is carried only by the ProbeId property, because the parameter
    ''' text is empty.
    ''' </summary>
    Public Shared Function CreateRetrieveOidNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        ' The display name is looked up under "GetOID" while the command id is RetrieveOid.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.RetrieveOid, .ProbeId = probeId, .Parameters = String.Empty, .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "GetOID", True)}
    End Function

    ''' <summary>
    ''' Takes only the probe id and sends no parameter text, so the message itself names no OID and
    ''' no value.
    ''' </summary>
    Public Shared Function CreateSetOidNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        ' Uses the SetOid command id with the "SetOID" display key.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.SetOid, .ProbeId = probeId, .Parameters = String.Empty, .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "SetOID", True)}
    End Function

    ''' <summary>
    ''' Only this builder and the TFTP builder send several "|"-separated fields, and only this one
    ''' encodes its input first.
    ''' </summary>
    Public Shared Function CreatePushRemoteAgentProbeCommandMessage(probeId As Integer, host As String) As INetworkProbeCommandMessage
        ' The host is URL-encoded so a "|" or a space in it cannot split fields; "a b" goes out as
        ' "a+b| | ". The two trailing fields are single spaces, so the message always has three
        ' fields.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.PushRemoteAgent, .ProbeId = probeId, .Parameters = String.Format("{0}| | ", System.Web.HttpUtility.UrlEncode(host)), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "PushEvvaLin", True)}
    End Function

    ''' <summary>
    ''' Sends StopServices with empty parameters, named from the "StopService" key.
    ''' </summary>
    Public Shared Function CreateForceServiceStopNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.StopServices, .ProbeId = probeId, .Parameters = String.Empty, .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "StopService", True)}
    End Function

    ''' <summary>
    ''' Probe 7 gives the parameter text "7", the same as ProbeId.
    ''' </summary>
    Public Shared Function CreateRescanNetworkNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        ' Display name comes from "InitiateNetworkScan", not from a key matching RescanNetwork.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.RescanNetwork, .ProbeId = probeId, .Parameters = probeId.ToString(), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "InitiateNetworkScan", True)}
    End Function

    ''' <summary>
    ''' The message carries PauseDevicePolling but is named from the "FasTalk" key. The If yields
    ''' the Integer 0 or 1, and ToString turns it into the one-character parameter text, so False
    ''' gives "1".
    ''' </summary>
    Public Shared Function CreateFasTalkNetworkProbeCommandMessage(probeId As Integer, fasTalkStatus As Boolean) As INetworkProbeCommandMessage
        ' The flag is sent inverted: True becomes "0" and False becomes "1". Swapping the If arms
        ' would flip the meaning for every caller.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.PauseDevicePolling, .ProbeId = probeId, .Parameters = (If(fasTalkStatus, 0, 1)).ToString(), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "FasTalk", True)}
    End Function


    ''' <summary>
    ''' Sends ResetCollectionTimers with empty parameters, named from the "CollectAsap" key.
    ''' </summary>
    Public Shared Function CreateResetCollectionTimersNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.ResetCollectionTimers, .ProbeId = probeId, .Parameters = String.Empty, .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "CollectAsap", True)}
    End Function

    ''' <summary>
    ''' Parameters gets exactly the reference passed in, so Nothing stays Nothing here. Every other
    ''' builder in this class always sets a non-null string.
    ''' </summary>
    Public Shared Function CreateToggleDebuggingNetworkProbeCommandMessage(probeId As Integer, formResultString As String) As INetworkProbeCommandMessage
        ' The string is passed through unchanged, so its format is set by whoever builds it.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.ToggleDebugging, .ProbeId = probeId, .Parameters = formResultString, .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "ToggleDebugging", True)}
    End Function

    ''' <summary>
    ''' Uses the ForceDetection id and the key of the same name, and ignores probeId when forming
    ''' the parameter text.
    ''' </summary>
    Public Shared Function CreateRedetectDevicesNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        ' This always sends the literal "0", not the probe id.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.ForceDetection, .ProbeId = probeId, .Parameters = "0", .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "ForceDetection", True)}
    End Function

    ''' <summary>
    ''' The two values are joined as given, with no encoding, so "a.bin" and "h" give "a.bin|h". A
    ''' "|" inside either value would show up as another separator.
    ''' </summary>
    Public Shared Function CreateTftpSendFileToDeviceProbeCommandMessage(probeId As Integer, fileName As String, ipAddress As String) As INetworkProbeCommandMessage
        ' Sends the NetworkProbeTFTPSend id, named from the "TFTPSend" key.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.NetworkProbeTFTPSend, .ProbeId = probeId, .Parameters = String.Format("{0}|{1}", fileName, ipAddress), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "TFTPSend", True)}
    End Function

    ''' <summary>
    ''' Takes only the probe id and sends no parameter text.
    ''' </summary>
    Public Shared Function CreateUpdateRemoteAgentNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        ' Uses the UpdateEvvaLinRemoteAgent id, with the display name from the "UpdateEvvaLin"
        ' key.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.UpdateEvvaLinRemoteAgent, .ProbeId = probeId, .Parameters = String.Empty, .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "UpdateEvvaLin", True)}
    End Function

    ''' <summary>
    ''' The probe id is sent twice, once in ProbeId and once as parameter text.
    ''' </summary>
    Public Shared Function CreateUpdateAgentInstallerNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        ' The UpdateLTInstallerSilent id is paired with the "RefreshLtSilent" display key.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.UpdateLTInstallerSilent, .ProbeId = probeId, .Parameters = probeId.ToString(), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "RefreshLtSilent", True)}
    End Function

    ''' <summary>
    ''' Probe 12 produces the parameters "12" for the NetworkProbeTraceDump command.
    ''' </summary>
    Public Shared Function CreateTraceDumpNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.NetworkProbeTraceDump, .ProbeId = probeId, .Parameters = probeId.ToString(), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "TraceDump", True)}
    End Function

    ''' <summary>
    ''' Enable and Disable build identical parameters from the probe id and differ only in command
    ''' id and display key.
    ''' </summary>
    Public Shared Function CreateEnableDeviceCollectionNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.EnableCollectOnDevice, .ProbeId = probeId, .Parameters = probeId.ToString(), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "EnableCollection", True)}
    End Function

    ''' <summary>
    ''' Mirrors the enable builder with the DisableCollectOnDevice id and the "DisableCollection"
    ''' key.
    ''' </summary>
    Public Shared Function CreateDisableDeviceCollectionNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.DisableCollectOnDevice, .ProbeId = probeId, .Parameters = probeId.ToString(), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "DisableCollection", True)}
    End Function

    ''' <summary>
    ''' Every other builder leaves IsMonitoredCommand and Output at the values
    ''' NetworkProbeCommandMessage gives them when constructed.
    ''' </summary>
    Public Shared Function CreatePurgeDevicesNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        ' This is the only command here that sets IsMonitoredCommand to False and fills Output up
        ' front. Output also comes from the localized "NetworkProbeCommand" strings.
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.PurgeAllDevices, .ProbeId = probeId, .Parameters = probeId.ToString(), .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "PurgeDevices", True), .IsMonitoredCommand = False, .Output = LocalizationService.Instance.GetString("NetworkProbeCommand", "PurgeDevicesOutput", True)}
    End Function

    ''' <summary>
    ''' Sends UnignoreAllDevices with empty parameters, named from the "UnignoreDevices" key, and
    ''' takes no device list.
    ''' </summary>
    Public Shared Function CreateUnignoreAllDevicesNetworkProbeCommandMessage(probeId As Integer) As INetworkProbeCommandMessage
        Return New NetworkProbeCommandMessage With {.NetworkProbeCommand = NetworkProbeCommandID.UnignoreAllDevices, .ProbeId = probeId, .Parameters = String.Empty, .CommandName = LocalizationService.Instance.GetString("NetworkProbeCommand", "UnignoreDevices", True)}
    End Function
End Class
End Namespace
