''' <summary>
''' Holds one computer's contact record: its ID, client ID, location ID, name and last contact, all
''' kept as strings. The constructor sets all five fields at once, and each property simply reads or
''' replaces one field with no validation or conversion.
''' </summary>
Public Class clsOffline
    Private strComputerID As String
    Private strClientID As String
    Private strLocationID As String
    Private strName As String
    ''' <summary>
    ''' Stored as text, so no date parsing or ordering is done here; comparing contact times is left
    ''' to whatever reads it.
    ''' </summary>
    Private strLastContact As String

    ' Define properties.
    Public Property ComputerID() As String
        Get
            Return strComputerID
        End Get
        Set(ByVal Value As String)
            strComputerID = Value
        End Set
    End Property

    Public Property ClientID() As String
        Get
            Return strClientID
        End Get
        Set(ByVal Value As String)
            strClientID = Value
        End Set
    End Property

    Public Property LocationID() As String
        Get
            Return strLocationID
        End Get
        Set(ByVal Value As String)
            strLocationID = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property

    Public Property LastContact() As String
        Get
            Return strLastContact
        End Get
        Set(ByVal Value As String)
            strLastContact = Value
        End Set
    End Property

    ' Constructor.
    Public Sub New(ByVal computerID As String, ByVal clientID As String, ByVal locationID As String, ByVal name As String, ByVal lastContact As String)
        ' Values are copied as given, including Nothing, and this constructor is the only one, so
        ' all five must be supplied.
        strComputerID = computerID
        strClientID = clientID
        strLocationID = locationID
        strName = name
        strLastContact = lastContact
    End Sub

End Class
