Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' Log sink handed to connections, repositories and commands. The overloads with args format
    ''' message with String.Format.
    ''' </summary>
    Public Interface ILogger
        Property TargetClass As Type
        Sub Trace(message As String)
        Sub Trace(message As String, ParamArray args As String())
        Sub Debug(message As String)
        Sub Debug(message As String, ParamArray args As String())
        Sub Info(message As String)
        Sub Info(message As String, ParamArray args As String())
        Sub Warn(message As String)
        Sub Warn(message As String, ParamArray args As String())
        Sub [Error](message As String)
        Sub [Error](message As String, ParamArray args As String())
        Sub Fatal(message As String)
        Sub Fatal(message As String, ParamArray args As String())
    End Interface

    ''' <summary>
    ''' Keyed cache of objects; Get of a missing key gives Nothing.
    ''' </summary>
    Public Interface ICacheProvider
        Function [Get](key As String) As Object
        Function [Get](Of T)(key As String) As T
        Sub [Set](key As String, value As Object)
        Sub Destroy(key As String)
    End Interface
End Namespace
