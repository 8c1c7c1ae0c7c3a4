Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' One named parameter of a query (@Name in the SQL text); values travel as text.
    ''' </summary>
    Public Interface IQueryParameter
        Property Name As String
        Property Data As String
    End Interface

    Public Class QueryParameter
        Implements IQueryParameter

        Public Sub New()
        End Sub

        Public Sub New(name As String, data As String)
            Me.Name = name
            Me.Data = data
        End Sub

        Public Property Name As String Implements IQueryParameter.Name
        Public Property Data As String Implements IQueryParameter.Data

        ''' <summary>
        ''' The value itself, for a connection that binds it unchanged (bytes stay bytes, a date a
        ''' date); Nothing when Data is all there is. A NULL has Data and Value both Nothing.
        ''' </summary>
        Public Property Value As Object
    End Class

    ''' <summary>
    ''' SQL text with its parameters, run by an IEvvaLinConnection.
    ''' </summary>
    Public Interface IParameterizedQuery
        Property Query As String
        Property Parameters As IList(Of IQueryParameter)
    End Interface

    ''' <summary>
    ''' How fresh the data of a query must be when a replicated server could answer it.
    ''' </summary>
    Public Enum FreshScale
        RequireLive
        PreferLive
        PreferReplicated
        PreferStale
        RequireReplicatedIfAvailable
    End Enum

    Public Interface IParameterizedQuery2
        Inherits IParameterizedQuery
        Property Freshness As FreshScale
    End Interface

    ''' <summary>
    ''' A query with a timeout (seconds) that reports the id of the row it inserted.
    ''' </summary>
    Public Interface IParameterizedQuery3
        Inherits IParameterizedQuery2
        Property Timeout As Integer
        Property LastInsertedId As Long
    End Interface

    Public Class ParameterizedQuery
        Implements IParameterizedQuery

        Public Property Query As String Implements IParameterizedQuery.Query
        Public Property Parameters As IList(Of IQueryParameter) = New List(Of IQueryParameter) Implements IParameterizedQuery.Parameters
    End Class

    Public Class ParameterizedQuery3
        Inherits ParameterizedQuery
        Implements IParameterizedQuery3

        Public Property Freshness As FreshScale = FreshScale.RequireLive Implements IParameterizedQuery2.Freshness
        Public Property Timeout As Integer Implements IParameterizedQuery3.Timeout
        Public Property LastInsertedId As Long Implements IParameterizedQuery3.LastInsertedId
    End Class

    ''' <summary>
    ''' Raised when the database cannot be reached or refuses a query.
    ''' </summary>
    Public Class DatabaseAccessException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class
End Namespace
