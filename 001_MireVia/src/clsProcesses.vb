''' <summary>
''' Holds one process record made of eleven text values and two integer values, ProcessCount and
''' Status. All of them go to the constructor together and are then read or replaced through
''' matching properties. No value is parsed or validated, so times, sizes, dates and arguments stay
''' in whatever text form the caller built.
''' </summary>
Public Class clsProcesses
    Private strComputerID As String
    Private strName As String
    Private strProcID As String
    Private strPriority As String
    Private strCreationDate As String
    Private strProcPath As String
    Private strCPUTime As String
    ''' <summary>
    ''' CPU time and memory size are kept as text, so any numeric comparison or sum needs the caller
    ''' to parse them.
    ''' </summary>
    Private strMemSize As String
    Private strArgs As String
    Private strModules As String
    ''' <summary>
    ''' These two fields are integers, unlike the others. They hold whatever numbers the caller
    ''' passes, and the class attaches no range or meaning to them.
    ''' </summary>
    Private intProcessCount As Integer
    Private strInfo As String
    Private intStatus As Integer

    ''' <summary>
    ''' Every property below is a plain pass-through to its field. Setting one changes only that
    ''' field and leaves the rest of the record as it was.
    ''' </summary>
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

    Public Property ProcID() As String
        Get
            Return Me.strProcID
        End Get
        Set(value As String)
            Me.strProcID = value
        End Set
    End Property

    Public Property Priority() As String
        Get
            Return Me.strPriority
        End Get
        Set(value As String)
            Me.strPriority = value
        End Set
    End Property

    Public Property CreationDate() As String
        Get
            Return Me.strCreationDate
        End Get
        Set(value As String)
            Me.strCreationDate = value
        End Set
    End Property

    Public Property ProcPath() As String
        Get
            Return Me.strProcPath
        End Get
        Set(value As String)
            Me.strProcPath = value
        End Set
    End Property

    Public Property CPUTime() As String
        Get
            Return Me.strCPUTime
        End Get
        Set(value As String)
            Me.strCPUTime = value
        End Set
    End Property

    Public Property MemSize() As String
        Get
            Return Me.strMemSize
        End Get
        Set(value As String)
            Me.strMemSize = value
        End Set
    End Property

    Public Property Args() As String
        Get
            Return Me.strArgs
        End Get
        Set(value As String)
            Me.strArgs = value
        End Set
    End Property

    Public Property Modules() As String
        Get
            Return Me.strModules
        End Get
        Set(value As String)
            Me.strModules = value
        End Set
    End Property

    Public Property Info() As String
        Get
            Return Me.strInfo
        End Get
        Set(value As String)
            Me.strInfo = value
        End Set
    End Property

    Public Property ProcessCount() As Integer
        Get
            Return Me.intProcessCount
        End Get
        Set(value As Integer)
            Me.intProcessCount = value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return Me.intStatus
        End Get
        Set(value As Integer)
            Me.intStatus = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only constructor, and it needs all thirteen values. At the end its argument
    ''' order differs from the field order: the count comes before the info text and the status
    ''' comes last, so callers must pass iPCount, sInfo and iStatus in that sequence.
    ''' </summary>
    Public Sub New(ByVal computerID As String, ByVal name As String, ByVal procID As String, _
                   ByVal priority As String, ByVal creationDate As String, ByVal procPath As String, _
                   ByVal sCpuTime As String, ByVal sMemSize As String, ByVal sArgs As String, _
                   ByVal modules As String, ByVal iPCount As Integer, ByVal sInfo As String, ByVal iStatus As Integer)
        strComputerID = computerID
        strName = name
        strProcID = procID
        strPriority = priority
        strCreationDate = creationDate
        strProcPath = procPath
        strCPUTime = sCpuTime
        strMemSize = sMemSize
        strArgs = sArgs
        strModules = modules
        intProcessCount = iPCount
        ' Status is stored before Info, but each line sets an independent field, so this order has
        ' no effect on the result.
        intStatus = iStatus
        strInfo = sInfo
    End Sub
End Class
