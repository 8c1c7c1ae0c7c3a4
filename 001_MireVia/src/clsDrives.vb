''' <summary>
''' Holds one drive's details as strings, exactly as given. Nothing is parsed or checked, so Size,
''' Free, SmartStatus, Missing and DateAdded carry whatever text the caller supplied.
''' </summary>
Friend Class clsDrives

#Region "Member Variables"
    ''' <summary>
    ''' Every field is written by the single constructor, so each instance starts with all ten
    ''' values set, though any of them may be Nothing if the caller passed Nothing.
    ''' </summary>
    Private strDriveID As String
    Private strComputerID As String
    Private strLetter As String
    Private strSize As String
    Private strFree As String
    Private strFileSystem As String
    Private strModel As String
    Private strSmartStatus As String
    Private strMissing As String
    Private strDateAdded As String
#End Region

#Region "Properties"
    ''' <summary>
    ''' Setters replace the stored string directly. Because this is a class, a change made through
    ''' one reference is seen by every holder of the same instance.
    ''' </summary>
    Friend Property DriveID As String
        Get
            Return strDriveID
        End Get
        Set(value As String)
            strDriveID = value
        End Set
    End Property

    Friend Property ComputerID As String
        Get
            Return strComputerID
        End Get
        Set(value As String)
            strComputerID = value
        End Set
    End Property

    Friend Property Letter As String
        Get
            Return strLetter
        End Get
        Set(value As String)
            strLetter = value
        End Set
    End Property

    ''' <summary>
    ''' Size and Free are compared as text unless the caller parses them first, so "60" sorts above
    ''' "500" because '6' is greater than '5'. Nothing keeps Free at or below Size.
    ''' </summary>
    Friend Property Size As String
        Get
            Return strSize
        End Get
        Set(value As String)
            strSize = value
        End Set
    End Property

    Friend Property Free As String
        Get
            Return strFree
        End Get
        Set(value As String)
            strFree = value
        End Set
    End Property

    Friend Property sFileSystem() As String
        Get
            Return strFileSystem
        End Get
        Set(value As String)
            strFileSystem = value
        End Set
    End Property

    Friend Property Model As String
        Get
            Return strModel
        End Get
        Set(value As String)
            strModel = value
        End Set
    End Property

    Friend Property SmartStatus As String
        Get
            Return strSmartStatus
        End Get
        Set(value As String)
            strSmartStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Missing is a string rather than a Boolean, so any test of it has to compare text.
    ''' </summary>
    Friend Property Missing As String
        Get
            Return strMissing
        End Get
        Set(value As String)
            strMissing = value
        End Set
    End Property

    ''' <summary>
    ''' DateAdded is text, so sorting on it follows character order. That matches date order only
    ''' when every value uses the same fixed-width format.
    ''' </summary>
    Friend Property DateAdded As String
        Get
            Return strDateAdded
        End Get
        Set(value As String)
            strDateAdded = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The parameter order must match callers: drive, computer, letter, size, free, file system,
    ''' model, status, missing, date added. fileSystems fills sFileSystem.
    ''' </summary>
    Friend Sub New(driveID As String, computerID As String, letter As String, ByVal size As String, ByVal free As String, fileSystems As String, model As String, ByVal smartStatus As String, ByVal missing As String, ByVal dateAdded As String)
        ' Each parameter goes to its field by position, so swapping two string arguments at a call
        ' site still compiles and silently stores values in the wrong properties.
        strDriveID = driveID
        strComputerID = computerID
        strLetter = letter
        strSize = size
        strFree = free
        strFileSystem = fileSystems
        strModel = model
        strSmartStatus = smartStatus
        strMissing = missing
        strDateAdded = dateAdded
    End Sub
End Class
