''' <summary>
''' Holds SNMP credentials for either a community-based login (versions 1 and 2) or a user-based one
''' (version 3), and turns them into one encrypted string and back. GetEncodedAccessString joins the
''' version and fields with "|" and passes each free-text field through
''' StringUtilities.EvvaLinStringEncode before encrypting the whole with EvvaLinHash.Encrypt. The
''' shared DecodeAccessString reverses those steps into a new instance. HasValidSnmpConnectionInfo
''' only checks that the field the chosen version needs is non-empty. A new instance starts as
''' version 1 with community "public" and empty version-3 fields.
''' </summary>
Public Class SnmpAccess
    Private _snmpVersion As Integer = 1
    Private _communityName As String = "public"
    Private _encryptMethod As Integer = 0
    Private _encryptKey As String = ""
    Private _authMethod As Integer = 0
    Private _authKey As String = ""
    Private _userName As String = ""

    Public Property SnmpVersion() As Integer
        Get
            Return _snmpVersion
        End Get
        Set(ByVal Value As Integer)
            _snmpVersion = Value
        End Set
    End Property

    Public Property CommunityName() As String
        Get
            Return _communityName
        End Get
        Set(ByVal Value As String)
            _communityName = Value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal Value As String)
            _userName = Value
        End Set
    End Property

    Public Property EncryptMethod() As Integer
        Get
            Return _encryptMethod
        End Get
        Set(ByVal Value As Integer)
            _encryptMethod = Value
        End Set
    End Property

    Public Property EncryptKey() As String
        Get
            Return _encryptKey
        End Get
        Set(ByVal Value As String)
            _encryptKey = Value
        End Set
    End Property

    Public Property AuthMethod() As Integer
        Get
            Return _authMethod
        End Get
        Set(ByVal Value As Integer)
            _authMethod = Value
        End Set
    End Property

    Public Property AuthKey() As String
        Get
            Return _authKey
        End Get
        Set(ByVal Value As String)
            _authKey = Value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets only the version and the community, and the version is not checked, so this constructor
    ''' fits versions 1 and 2 while the user, key and method fields keep their empty or zero
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal argVersion As Integer, ByVal argCommunity As String)
        SnmpVersion = argVersion
        CommunityName = argCommunity
    End Sub

    ''' <summary>
    ''' Forces version 3. The arguments put auth before encrypt, but GetEncodedAccessString writes
    ''' the encrypt fields before the auth fields, so keep both orders in mind when changing either
    ''' one.
    ''' </summary>
    Public Sub New(ByVal argUser As String, ByVal argAuthMethod As Integer, ByVal argAuthKey As String, ByVal argEncryptMethod As Integer, ByVal argEncryptKey As String)
        SnmpVersion = 3
        UserName = argUser
        EncryptMethod = argEncryptMethod
        EncryptKey = argEncryptKey
        AuthMethod = argAuthMethod
        AuthKey = argAuthKey
    End Sub

    ''' <summary>
    ''' Any version other than 1, 2 or 3 gives False. Length is read directly, so a CommunityName or
    ''' UserName set to Nothing throws instead of returning False.
    ''' </summary>
    Public Function HasValidSnmpConnectionInfo() As Boolean
        Dim result As Boolean = False
        Select Case SnmpVersion
            Case 1, 2
                result = CommunityName.Length > 0
            Case 3
                result = UserName.Length > 0
            Case Else
                'Do nothing
        End Select
        Return result
    End Function

    Public Function GetEncodedAccessString() As String
        Dim displayFormat As String = ""

        ' For example, version 2 with community X becomes "2|" plus the encoded X. Version 3
        ' becomes six fields: 3|user|encryptMethod|encryptKey|authMethod|authKey.
        ' DecodeAccessString reads these same positions.
        Select Case SnmpVersion
            Case 1, 2
                displayFormat = SnmpVersion.ToString & "|" & StringUtilities.EvvaLinStringEncode(CommunityName)
            Case 3
                displayFormat = String.Format("3|{0}|{1}|{2}|{3}|{4}", StringUtilities.EvvaLinStringEncode(UserName), EncryptMethod, StringUtilities.EvvaLinStringEncode(EncryptKey), AuthMethod, StringUtilities.EvvaLinStringEncode(AuthKey))
            Case Else
                ' Any other version is written as a fixed version-1 record instead of its own
                ' fields.
                displayFormat = "1|public"
        End Select

        Return EvvaLinHash.Encrypt(displayFormat, "", "", "PLACEHOLDER_PASSPHRASE")
    End Function

    Public Shared Function DecodeAccessString(ByVal argAccessString As String) As SnmpAccess
        ' A default instance, so input that yields fewer than two fields comes back unchanged as
        ' version 1 with community "public".
        Dim result As New SnmpAccess
        Dim decodedString As String

        decodedString = EvvaLinHash.Decrypt(argAccessString, "", "PLACEHOLDER_PASSPHRASE")
        Dim credentialArray As String() = Split(decodedString, "|")
        If credentialArray.Length > 1 Then
            ' TryParse writes 0 when it fails, and VB copies a property passed ByRef back after
            ' the call. A non-numeric first field therefore leaves SnmpVersion at 0, which no case
            ' below handles and HasValidSnmpConnectionInfo reports as invalid.
            If Int32.TryParse(credentialArray(0), result.SnmpVersion) Then
                Select Case result.SnmpVersion
                    Case 1, 2
                        result.CommunityName = StringUtilities.EvvaLinStringDecode(credentialArray(1))
                    Case 3
                        ' Version 3 needs all six fields. With fewer, the result stays version 3
                        ' with an empty user name, so HasValidSnmpConnectionInfo returns False for
                        ' it.
                        If credentialArray.Length > 5 Then
                            result.UserName = StringUtilities.EvvaLinStringDecode(credentialArray(1))
                            ' A method field that fails to parse becomes 0, by the same ByRef
                            ' write-back as the version field.
                            Int32.TryParse(credentialArray(2), result.EncryptMethod)
                            result.EncryptKey = StringUtilities.EvvaLinStringDecode(credentialArray(3))
                            Int32.TryParse(credentialArray(4), result.AuthMethod)
                            result.AuthKey = StringUtilities.EvvaLinStringDecode(credentialArray(5))
                        End If
                End Select
            End If
        End If

        Return result
    End Function
End Class
