' Represents an address as four bytes that can be built from bytes, integers, a packed 32-bit
' value or dotted text. Arithmetic and every comparison operator go through ToUInt, which packs
' the octets big-endian. So equality and ordering follow numeric address order and ignore Version.
' Arithmetic results are rebuilt through the UInteger constructor, which splits the value back
' into octets. TryParse checks text against IpRegexV4 before parsing it, while Parse does no such
' check.
Namespace Classes
    Public Class IpAddress
        Public Enum IpVersion
            IpV4
            IpV6
        End Enum

        ''' <summary>
        ''' Holds exactly four octets, most significant first; every constructor fills it with a new
        ''' array.
        ''' </summary>
        Private _octets As IEnumerable(Of Byte)
        Private _version As IpVersion = IpVersion.IpV4

        ''' <summary>
        ''' Rejects any sequence that is not exactly four long, then copies the four values so the
        ''' address no longer depends on the caller's sequence.
        ''' </summary>
        Public Sub New(bytes As IEnumerable(Of Byte), Optional ByVal version As IpVersion = IpVersion.IpV4)
            If bytes.Count <> 4 Then
                Throw New ArgumentException($"IpAddress: ({String.Join(",", bytes)}) doesn't have 4 elements")
            End If

            _octets = {bytes.ElementAt(0), bytes.ElementAt(1), bytes.ElementAt(2), bytes.ElementAt(3)}
            _version = version
        End Sub

        Public Sub New(bytes As IEnumerable(Of Integer), Optional ByVal version As IpVersion = IpVersion.IpV4)
            If bytes.Count <> 4 Then
                Throw New ArgumentException($"IpAddress: ({String.Join(",", bytes)}) doesn't have 4 elements")
            End If

            ' Convert.ToByte throws OverflowException for any value outside 0 to 255, for example
            ' 256.
            _octets = bytes.Select(Function(i) Convert.ToByte(i)).ToArray()
            _version = version
        End Sub

        Public Sub New(octet1 As Byte, octet2 As Byte, octet3 As Byte, octet4 As Byte, Optional ByVal version As IpVersion = IpVersion.IpV4)
            _octets = {octet1, octet2, octet3, octet4}
            _version = version
        End Sub

        Public Sub New(octet1 As Integer, octet2 As Integer, octet3 As Integer, octet4 As Integer, Optional ByVal version As IpVersion = IpVersion.IpV4)
            _octets = {Convert.ToByte(octet1), Convert.ToByte(octet2), Convert.ToByte(octet3), Convert.ToByte(octet4)}
            _version = version
        End Sub

        Public Sub New(intValue As UInteger, Optional ByVal version As IpVersion = IpVersion.IpV4)
            ' Unpacks a big-endian value: 3232235777 yields 192, 168, 1, 1. Shifts bind tighter
            ' than And, so each term masks the shifted value down to its low byte.
            _octets = {Convert.ToByte(intValue >> 24), Convert.ToByte(intValue >> 16 And 255UI), Convert.ToByte(intValue >> 8 And 255UI), Convert.ToByte(intValue And 255UI)}
            _version = version
        End Sub

        Public Function ToUInt() As UInteger
            Return (Convert.ToUInt32(Octets.ElementAt(0)) << 24) Or (Convert.ToUInt32(Octets.ElementAt(1)) << 16) Or (Convert.ToUInt32(Octets.ElementAt(2)) << 8) Or Convert.ToUInt32(Octets.ElementAt(3))
        End Function

        Public Overrides Function ToString() As String
            Return String.Join(".", Octets)
        End Function

        Public Shared Function Parse(ipString As String) As IpAddress
            ' Parses without checking the text first. A non-numeric or over-255 part makes
            ' Byte.Parse throw, and a part count other than four makes the constructor throw
            ' ArgumentException.
            Dim ipParts = ipString.Split("."c)
            Return New IpAddress(ipParts.Select(Function(s) Byte.Parse(s)), IpVersion.IpV4)
        End Function

        Public Shared Function TryParse(ipString As String, ByRef ipAddress As IpAddress) As Boolean
            If Not IsValidIpV4Address(ipString) Then
                Return False
            End If
            Dim ipParts = ipString.Split("."c)
            ipAddress = New IpAddress(ipParts.Select(Function(s) Byte.Parse(s)), IpVersion.IpV4)
            Return True
        End Function

        Public Shared Function IsValidIpV4Address(ipString As String) As Boolean
            Return System.Text.RegularExpressions.Regex.IsMatch(ipString, IpRegexV4)
        End Function


        Public Shared Operator +(ip As IpAddress, count As UInteger) As IpAddress
            Return New IpAddress(ip.ToUInt() + count, IpVersion.IpV4)
        End Operator

        Public Shared Operator +(firstIp As IpAddress, secondIp As IpAddress) As IpAddress
            Return New IpAddress(firstIp.ToUInt() + secondIp.ToUInt(), IpVersion.IpV4)
        End Operator

        Public Shared Operator -(firstIp As IpAddress, secondIp As IpAddress) As UInteger
            Return firstIp.ToUInt() - secondIp.ToUInt()
        End Operator

        Public Shared Operator =(firstIp As IpAddress, secondIp As IpAddress) As Boolean
            Return firstIp.ToUInt() = secondIp.ToUInt()
        End Operator

        Public Shared Operator <>(firstIp As IpAddress, secondIp As IpAddress) As Boolean
            Return Not firstIp.ToUInt() = secondIp.ToUInt()
        End Operator

        Public Shared Operator >(firstIp As IpAddress, secondIp As IpAddress) As Boolean
            Return firstIp.ToUInt() > secondIp.ToUInt()
        End Operator

        Public Shared Operator <(firstIp As IpAddress, secondIp As IpAddress) As Boolean
            Return firstIp.ToUInt() < secondIp.ToUInt()
        End Operator

        Public Shared Operator >=(firstIp As IpAddress, secondIp As IpAddress) As Boolean
            Return firstIp.ToUInt() >= secondIp.ToUInt()
        End Operator

        Public Shared Operator <=(firstIp As IpAddress, secondIp As IpAddress) As Boolean
            Return firstIp.ToUInt() <= secondIp.ToUInt()
        End Operator

        ReadOnly Property Version As IpVersion
            Get
                Return _version
            End Get
        End Property

        Public ReadOnly Property Octets As IEnumerable(Of Byte)
            Get
                Return _octets
            End Get
        End Property

        Public Shared ReadOnly Property IpRegexV4 As String
            Get
                Return "^((25[0-5]|2[0-4][0-9]|[01]?[0-9][0-9]?)\.){3}(25[0-5]|2[0-4][0-9]|[01]?[0-9][0-9]?)$"
            End Get
        End Property

        Private Shared ReadOnly _maxValue As IpAddress = New IpAddress(255, 255, 255, 255, IpVersion.IpV4)

        Public Shared ReadOnly Property MaxValue As IpAddress
            Get
                Return _maxValue
            End Get
        End Property

        Private Shared ReadOnly _minValue As IpAddress = New IpAddress(0, 0, 0, 0, IpVersion.IpV4)

        Public Shared ReadOnly Property MinValue As IpAddress
            Get
                Return _minValue
            End Get
        End Property
    End Class
End Namespace
