' Maps a virusscanners row that describes one virus scanner as a set of text settings plus an OS
' type number. Each property passes straight through to its field, so the class stores the strings
' exactly as given. It applies no parsing, validation or path handling. Any meaning of the
' location, command, template and check strings comes from the code that reads them.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    <Table("virusscanners")>
    Public Class VirusScanner
        ''' <summary>
        ''' VScanID is the primary key. Every other property except OSType is a String that may be
        ''' Nothing. OSType is a non-nullable Integer that reads 0 on a new instance until it is
        ''' set.
        ''' </summary>
        Private _VScanID As Integer
        Private _Name As String
        Private _DefLocation As String
        Private _DefFileName As String
        Private _ProgLocation As String
        Private _UpdateCMD As String
        Private _ScanTemplate As String
        Private _AutoProtect As String
        Private _OSType As Integer
        Private _VersionCheck As String
        Private _VersionMask As String
        Private _InfectionCheck As String
        Private _InfectionMatch As String

        <Key>
        Public Property VScanID() As Integer
            Get
                Return _VScanID
            End Get
            Set(ByVal value As Integer)
                _VScanID = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        ''' <summary>
        ''' DefLocation and DefFileName are two separate strings, and nothing here joins them into
        ''' one path. Callers that combine them decide how to handle separators.
        ''' </summary>
        Public Property DefLocation() As String
            Get
                Return _DefLocation
            End Get
            Set(ByVal value As String)
                _DefLocation = value
            End Set
        End Property

        Public Property DefFileName() As String
            Get
                Return _DefFileName
            End Get
            Set(ByVal value As String)
                _DefFileName = value
            End Set
        End Property

        Public Property ProgLocation() As String
            Get
                Return _ProgLocation
            End Get
            Set(ByVal value As String)
                _ProgLocation = value
            End Set
        End Property

        ''' <summary>
        ''' UpdateCMD and ScanTemplate hold text exactly as stored; this class never runs or expands
        ''' them.
        ''' </summary>
        Public Property UpdateCMD() As String
            Get
                Return _UpdateCMD
            End Get
            Set(ByVal value As String)
                _UpdateCMD = value
            End Set
        End Property

        Public Property ScanTemplate() As String
            Get
                Return _ScanTemplate
            End Get
            Set(ByVal value As String)
                _ScanTemplate = value
            End Set
        End Property

        Public Property AutoProtect() As String
            Get
                Return _AutoProtect
            End Get
            Set(ByVal value As String)
                _AutoProtect = value
            End Set
        End Property

        Public Property OSType() As Integer
            Get
                Return _OSType
            End Get
            Set(ByVal value As Integer)
                _OSType = value
            End Set
        End Property

        Public Property VersionCheck() As String
            Get
                Return _VersionCheck
            End Get
            Set(ByVal value As String)
                _VersionCheck = value
            End Set
        End Property

        ''' <summary>
        ''' VersionCheck and VersionMask are separate columns, as are InfectionCheck and
        ''' InfectionMatch below, and nothing here links the members of either pair. Anyone changing
        ''' one value of a pair must check the code that reads them to keep the two consistent.
        ''' </summary>
        Public Property VersionMask() As String
            Get
                Return _VersionMask
            End Get
            Set(ByVal value As String)
                _VersionMask = value
            End Set
        End Property

        Public Property InfectionCheck() As String
            Get
                Return _InfectionCheck
            End Get
            Set(ByVal value As String)
                _InfectionCheck = value
            End Set
        End Property

        Public Property InfectionMatch() As String
            Get
                Return _InfectionMatch
            End Get
            Set(ByVal value As String)
                _InfectionMatch = value
            End Set
        End Property
    End Class
End Namespace
