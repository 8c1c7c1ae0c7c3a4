' Gathers the settings needed to open one tunnel to a computer into read-only properties. All of
' them are computed once, in the constructor, by SetInitialValues from the config plus the given
' computer and tunnel identifiers. The control-center and remote-agent tunnel ids come from
' TunnelTools using an EvvaLinSecurity keyed on the tunnel id. Relay and mediator endpoints are
' read from different config keys depending on whether new tunnels are in use. The fields are
' private and assigned only during construction, so the values never change afterwards.
Namespace RemoteConnections.Tunnels.Classes
Public Class TunnelProperties
#Region "Declarations"

    ''' <summary>
    ''' Most settings come from this passed-in config. EncryptTunnel and the PublicMediator lookups
    ''' read the global objConfig instead.
    ''' </summary>
    Private _clsConfig As clsConfig
    Private _security As EvvaLinSecurity
    Private _usingNewTunnels As Boolean

    Private _tunnelId As Integer
    Private _tunnelLicense As String
    Private _tunnelName As String
    Private _tunnelCount As Integer
    Private _tunnelMTU As String
    ''' <summary>
    ''' A bit sum: 1 for encryption, 2 for UPnP, 4 for threads and 8 for AES256.
    ''' </summary>
    Private _tunnelFlags As Long
    Private _encryption As Integer

    Private _computerId As Integer
    Private _computerName As String
    Private _computerPassword As String
    Private _userName As String

    Private _controlCenterTunnelId As String
    Private _remoteAgentTunnelId As String

    Private _relayAddress As String
    Private _relayPort As Integer

    Private _redirectorPasscode As String
    Private _redirectorPort As Integer

    Private _mediatorAddress As String
    Private _mediatorPort As Integer

    Private _tunnelUDPPort As Integer
    Private _tunnelTCPPort As Integer
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The fields are set before SetInitialValues runs because it reads TunnelId, ComputerId,
    ''' ComputerName and TunnelCount through their properties.
    ''' </summary>
    Public Sub New(clsConfig As clsConfig, computerId As Integer, computerName As String, computerPassword As String, tunnelId As Integer, tunnelCount As Integer, usingNewTunnels As Boolean)
        _clsConfig = clsConfig
        _computerId = computerId
        _computerName = computerName
        _computerPassword = computerPassword

        _tunnelId = tunnelId
        _tunnelCount = tunnelCount
        _usingNewTunnels = usingNewTunnels
        Me.SetInitialValues(usingNewTunnels)
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property UsingNewTunnels As Boolean
        Get
            Return _usingNewTunnels
        End Get
    End Property

    Public ReadOnly Property TunnelId As Integer
        Get
            Return _tunnelId
        End Get
    End Property

    Public ReadOnly Property TunnelLicense As String
        Get
            Return _tunnelLicense
        End Get
    End Property

    Public ReadOnly Property TunnelName As String
        Get
            Return _tunnelName
        End Get
    End Property

    Public ReadOnly Property TunnelCount As Integer
        Get
            Return _tunnelCount
        End Get
    End Property

    Public ReadOnly Property TunnelMTU As String
        Get
            Return _tunnelMTU
        End Get
    End Property

    Public ReadOnly Property TunnelFlags As Long
        Get
            Return _tunnelFlags
        End Get
    End Property

    Public ReadOnly Property Encryption As Integer
        Get
            Return _encryption
        End Get
    End Property

    Public ReadOnly Property ComputerId As Integer
        Get
            Return _computerId
        End Get
    End Property

    Public ReadOnly Property ComputerName As String
        Get
            Return _computerName
        End Get
    End Property

    Public ReadOnly Property ComputerPassword As String
        Get
            Return _computerPassword
        End Get
    End Property

    Public ReadOnly Property UserName As String
        Get
            Return _userName
        End Get
    End Property

    Public ReadOnly Property ControlCenterTunnelId As String
        Get
            Return _controlCenterTunnelId
        End Get
    End Property

    Public ReadOnly Property RemoteAgentTunnelId As String
        Get
            Return _remoteAgentTunnelId
        End Get
    End Property

    Public ReadOnly Property RelayAddress As String
        Get
            Return _relayAddress
        End Get
    End Property

    Public ReadOnly Property RelayPort As Integer
        Get
            Return _relayPort
        End Get
    End Property

    Public ReadOnly Property RedirectorPasscode As String
        Get
            Return _redirectorPasscode
        End Get
    End Property

    Public ReadOnly Property RedirectorPort As Integer
        Get
            Return _redirectorPort
        End Get
    End Property

    Public ReadOnly Property MediatorAddress As String
        Get
            Return _mediatorAddress
        End Get
    End Property

    Public ReadOnly Property MediatorPort As Integer
        Get
            Return _mediatorPort
        End Get
    End Property

    Public ReadOnly Property TunnelUDPPort As Integer
        Get
            Return _tunnelUDPPort
        End Get
    End Property

    Public ReadOnly Property TunnelTCPPort As Integer
        Get
            Return _tunnelTCPPort
        End Get
    End Property
#End Region

#Region "Methods"
    Private Sub SetInitialValues(usingNewTunnels As Boolean)
        ' Created first, because both tunnel id generators take it.
        _security = New EvvaLinSecurity(Me.TunnelId.ToString())
        ' Must be set before the id generation and the tag below, which read Me.UserName.
        _userName = _clsConfig.Username
        _controlCenterTunnelId = TunnelTools.GenerateControlCenterTunnelId(_security, Me.TunnelId, Me.UserName, Me.ComputerId, Me.TunnelCount)
        _remoteAgentTunnelId = TunnelTools.GenerateRemoteAgentTunnelId(_security, Me.TunnelId, Me.UserName, Me.ComputerId, Me.TunnelCount)
        ' Convert.ToInt32 throws on non-numeric config text. When a key is absent the defaults
        ' apply: 8002 for the relay and mediator ports and 1 for encryption.
        _relayPort = Convert.ToInt32(_clsConfig.Prop("NewTunnelRelayPort", "8002"))
        _encryption = Convert.ToInt32(_clsConfig.Prop("NewTunnelEncryption", "1"))
        _mediatorPort = Convert.ToInt32(_clsConfig.Prop("NewTunnelMediatorPort", "8002"))
        _tunnelName = TunnelTools.GetTunnelTag(Me.TunnelId, Me.UserName, Me.ComputerName, Me.ComputerId)
        ' Convert.ToInt32 turns True into 1. With the defaults (EncryptTunnel True, TunnelUPNP
        ' True, TunnelThreads True, TunnelAES256 False) the result is 1 + 2 + 4 + 0 = 7.
        ' Convert.ToBoolean throws on text other than "True" or "False".
        _tunnelFlags = Math.Abs(Convert.ToInt32(Convert.ToBoolean(objConfig.Prop("EncryptTunnel", "True")))) + Math.Abs(2 * Convert.ToInt32(Convert.ToBoolean(_clsConfig.Prop("TunnelUPNP", "True")))) + Math.Abs(4 * Convert.ToInt32(Convert.ToBoolean(_clsConfig.Prop("TunnelThreads", "True")))) + Math.Abs(8 * Convert.ToInt32(Convert.ToBoolean(_clsConfig.Prop("TunnelAES256", "False"))))
        _tunnelLicense = _clsConfig.Prop("NewTunnelLicense", "Something")
        ' The MTU is kept as the config text, defaulting to "1450".
        _tunnelMTU = _clsConfig.Prop("TUNNELMTU", "1450")
        ' Both ports default to 0 when the key is absent.
        _tunnelUDPPort = Convert.ToInt32(_clsConfig.Prop("NewTunnelUDPPort", "0"))
        _tunnelTCPPort = Convert.ToInt32(_clsConfig.Prop("NewTunnelTCPPort", "0"))
        ' Old-style tunnels read the relay host, redirector port and passcode from the Main
        ' settings. The redirector port then decides the mediator default: 8150 gives a fixed
        ' public host, and any other port gives RedirHost itself.
        If Not usingNewTunnels Then
            _relayAddress = _clsConfig.Main("RedirHost").ToString()
            _redirectorPort = Convert.ToInt32(_clsConfig.Main("RedirPort").ToString())
            _redirectorPasscode = _clsConfig.Main("RedirPassCode").ToString()
            If Me.RedirectorPort = 8150 Then
                _mediatorAddress = objConfig.Prop("PublicMediator", "public-mediator.example")
            Else
                _mediatorAddress = objConfig.Prop("PublicMediator", objConfig.Main("RedirHost").ToString())
            End If
        Else
            ' With new tunnels the mediator and relay come from the NewTunnel keys. The redirector
            ' port and passcode keep their defaults of 0 and Nothing.
            _mediatorAddress = _clsConfig.Prop("NewTunnelMediator", "mediator.weonlydo.com")
            _relayAddress = _clsConfig.Prop("NewTunnelRelay", "mediator.weonlydo.com")
        End If

    End Sub
#End Region
End Class
End Namespace
