''' <summary>
''' Holds one computer's log record: an integer computer ID, the text of seven log categories and
''' the date it was added, all as plain values in memory. The constructor fills every field in one
''' call, and each property then reads or replaces a single field with no checks, conversion or side
''' effects. Nothing here ties the fields to each other, so a caller may update one log without
''' touching the others or the date.
''' </summary>
Public Class clsLogs
    ''' <summary>
    ''' Integer here, while clsOffline keeps its ComputerID as a String, so matching records across
    ''' the two classes needs a conversion.
    ''' </summary>
    Private intComputerID As Integer
    Private strSystemLog As String
    Private strSoftwareLog As String
    Private strSecurityLog As String
    Private strADSLog As String
    Private strFRSLog As String
    Private strDNSLog As String
    Private strOtherLogs As String
    ''' <summary>
    ''' A String rather than a Date, so no parsing or format check happens; whatever text is passed
    ''' in is stored and returned unchanged.
    ''' </summary>
    Private strDateAdded As String

    ' Define properties.
    Public Property ComputerID() As Integer
        Get
            Return intComputerID
        End Get
        Set(ByVal Value As Integer)
            intComputerID = Value
        End Set
    End Property

    Public Property SystemLog() As String
        Get
            Return strSystemLog
        End Get
        Set(ByVal Value As String)
            strSystemLog = Value
        End Set
    End Property

    Public Property SoftwareLog() As String
        Get
            Return strSoftwareLog
        End Get
        Set(ByVal Value As String)
            strSoftwareLog = Value
        End Set
    End Property

    Public Property SecurityLog() As String
        Get
            Return strSecurityLog
        End Get
        Set(ByVal Value As String)
            strSecurityLog = Value
        End Set
    End Property

    Public Property ADSLog() As String
        Get
            Return strADSLog
        End Get
        Set(ByVal Value As String)
            strADSLog = Value
        End Set
    End Property

    Public Property FRSLog() As String
        Get
            Return strFRSLog
        End Get
        Set(ByVal Value As String)
            strFRSLog = Value
        End Set
    End Property

    Public Property DNSLog() As String
        Get
            Return strDNSLog
        End Get
        Set(ByVal Value As String)
            strDNSLog = Value
        End Set
    End Property

    Public Property OtherLogs() As String
        Get
            Return strOtherLogs
        End Get
        Set(ByVal Value As String)
            strOtherLogs = Value
        End Set
    End Property

    Public Property DateAdded() As String
        Get
            Return strDateAdded
        End Get
        Set(ByVal Value As String)
            strDateAdded = Value
        End Set
    End Property

    ' Constructor.
    Public Sub New(ByVal computerID As Integer, ByVal systemLog As String, ByVal softwareLog As String, ByVal securityLog As String,
                   ByVal adsLog As String, ByVal frsLog As String, ByVal dnsLog As String, ByVal otherLogs As String, ByVal dateAdded As String)
        ' Each parameter is copied straight into its field in declaration order, and none is
        ' validated, so Nothing or empty strings are kept as they are.
        intComputerID = computerID
        strSystemLog = systemLog
        strSoftwareLog = softwareLog
        strSecurityLog = securityLog
        strADSLog = adsLog
        strFRSLog = frsLog
        strDNSLog = dnsLog
        strOtherLogs = otherLogs
        ' Because this is the only constructor, the class has no parameterless one, and callers
        ' must supply all nine values when creating an instance.
        strDateAdded = dateAdded
    End Sub

End Class
