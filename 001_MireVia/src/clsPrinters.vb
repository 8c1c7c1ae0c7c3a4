''' <summary>
''' Holds one printer record as nine text values. The constructor fills them in together, and
''' matching properties then read or replace them one at a time. Nothing is parsed, checked or
''' converted, so values such as the resolution, paper types and date added stay exactly as the
''' caller supplied them.
''' </summary>
Public Class clsPrinters
    Private strPrinterID As String
    Private strComputerID As String
    Private strName As String
    Private strAttributes As String
    Private strPortName As String
    Private strShareName As String
    Private strResolution As String
    Private strPaperTypes As String
    ''' <summary>
    ''' Kept as a string rather than a date, so any sorting or comparison by date must parse it
    ''' first.
    ''' </summary>
    Private strDateAdded As String

    ''' <summary>
    ''' Each property below reads and writes its own field directly. A setter replaces the value
    ''' with no check, so a record can be changed after construction.
    ''' </summary>
    Public Property PrinterID() As String
        Get
            Return Me.strPrinterID
        End Get
        Set(value As String)
            Me.strPrinterID = value
        End Set
    End Property

    Public Property ComputerID() As String
        Get
            Return Me.strComputerID
        End Get
        Set(value As String)
            Me.strComputerID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me.strName
        End Get
        Set(value As String)
            Me.strName = value
        End Set
    End Property

    Public Property Attributes() As String
        Get
            Return Me.strAttributes
        End Get
        Set(value As String)
            Me.strAttributes = value
        End Set
    End Property

    Public Property PortName() As String
        Get
            Return Me.strPortName
        End Get
        Set(value As String)
            Me.strPortName = value
        End Set
    End Property

    Public Property ShareName() As String
        Get
            Return Me.strShareName
        End Get
        Set(value As String)
            Me.strShareName = value
        End Set
    End Property

    Public Property Resolution() As String
        Get
            Return Me.strResolution
        End Get
        Set(value As String)
            Me.strResolution = value
        End Set
    End Property

    Public Property PaperTypes() As String
        Get
            Return Me.strPaperTypes
        End Get
        Set(value As String)
            Me.strPaperTypes = value
        End Set
    End Property

    Public Property DateAdded() As String
        Get
            Return Me.strDateAdded
        End Get
        Set(value As String)
            Me.strDateAdded = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only constructor, so a caller cannot create an empty record. It takes all nine
    ''' values in the same order as the fields and stores each argument unchanged, including
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal printerID As String, ByVal computerID As String, _
                   ByVal name As String, ByVal attributes As String, _
                   ByVal portName As String, ByVal shareName As String, _
                   ByVal resolution As String, ByVal paperTypes As String, _
                   ByVal dateAdded As String)
        strPrinterID = printerID
        strComputerID = computerID
        strName = name
        strAttributes = attributes
        strPortName = portName
        strShareName = shareName
        strResolution = resolution
        strPaperTypes = paperTypes
        strDateAdded = dateAdded
    End Sub
End Class
