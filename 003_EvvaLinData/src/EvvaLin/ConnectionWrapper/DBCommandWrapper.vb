' Implements an ADO.NET command whose settings and parameters live on an inner provider command,
' while its execution goes through an IEvvaLinConnection. The connection setter gives the inner
' command the wrapper's inner connection. On the first Execute call, the EvvaLinConnection
' property builds the IEvvaLinConnection from the wrapper connection's factory and settings and
' keeps it. Each Execute call turns the inner command's text and parameters into one parameterized
' query through GetParameterizedQuery.
Imports EvvaLin.Data
Imports System.Data.Common
Imports EvvaLin.Interfaces
Imports System.Threading
Imports EvvaLinCommon

Namespace Global.EvvaLin.ConnectionWrapper
''' <summary>
''' Text, parameters, timeout and type go to the inner provider command, but all three Execute
''' methods run through the IEvvaLinConnection.
''' </summary>
Public Class DBCommandWrapper
    Inherits DbCommand

    Private ReadOnly _wrappedCommand As DbCommand

    Private ReadOnly _definition As DbCommandDefinitionWrapper
    ''' <summary>
    ''' Shared count of wrappers created in this process. Each constructor raises it with
    ''' Interlocked so concurrent constructors lose no step, and nothing lowers it.
    ''' </summary>
    Public Shared CommandID As Integer = 0

    Private _connection As DbConnection

    ''' <summary>
    ''' Built lazily by the EvvaLinConnection property and reused for every later Execute call on
    ''' this command.
    ''' </summary>
    Private _evvalinConnection As IEvvaLinConnection

    ''' <summary>
    ''' commandDefinition is Nothing when the command comes from DBConnectionWrapper.CreateDbCommand
    ''' rather than from a DbCommandDefinitionWrapper.
    ''' </summary>
    Public Sub New(wrappedCommand As DbCommand, commandDefinition As DbCommandDefinitionWrapper)
        Me._wrappedCommand = wrappedCommand
        Me._definition = commandDefinition
        Interlocked.Increment(DBCommandWrapper.CommandID)
    End Sub

    Public Overrides Sub Cancel()
        Throw New NotSupportedException
    End Sub

    Public Overrides Property CommandText As String
        Set(value As String)
            Me._wrappedCommand.CommandText = value
        End Set
        Get
            Return Me._wrappedCommand.CommandText
        End Get
    End Property

    Public Overrides Property CommandTimeout As Integer
        Set(value As Integer)
            Me._wrappedCommand.CommandTimeout = value
        End Set
        Get
            Return Me._wrappedCommand.CommandTimeout
        End Get
    End Property

    Public Overrides Property CommandType As CommandType
        Set(value As CommandType)
            Me._wrappedCommand.CommandType = value
        End Set
        Get
            Return Me._wrappedCommand.CommandType
        End Get
    End Property

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return Me._wrappedCommand.CreateParameter
    End Function

    Protected Overrides Property DbConnection As DbConnection
        Set(value As DbConnection)
            ' Only a DBConnectionWrapper is kept. Any other connection, or Nothing, clears both
            ' this command's connection and the inner command's, so the inner command only ever
            ' gets a wrapper's inner connection.
            Dim cwrapper As DBConnectionWrapper = TryCast(value, DBConnectionWrapper)

            If cwrapper IsNot Nothing Then
                Me._connection = cwrapper
                Me._wrappedCommand.Connection = cwrapper.WrappedConnection
            Else
                Me._connection = Nothing
                Me._wrappedCommand.Connection = Nothing
            End If
        End Set
        Get
            Return Me._connection
        End Get
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return Me._wrappedCommand.Parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Set(value As DbTransaction)
            ' A DBTransactionWrapper belongs to the wrapper connection, not to the inner provider.
            If TypeOf value Is DBTransactionWrapper Then Return
            Me._wrappedCommand.Transaction = value
        End Set
        Get
            Return Me._wrappedCommand.Transaction
        End Get
    End Property

    Public Overrides Property DesignTimeVisible As Boolean
        Set(value As Boolean)
        End Set
        Get
            ' Always False; the setter discards the value.
            Return False
        End Get
    End Property

    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader

        ' The behavior argument is not used. A Nothing DataSet becomes a DataException, and the
        ' reader exposes only the DataSet's first table.
        Dim dataSet As DataSet = Me.EvvaLinConnection.ExecuteQuery(Me.GetParameterizedQuery())

        If dataSet Is Nothing Then
            Throw New System.Data.DataException("Error executing query.")
        End If

        Return New DBWrapperReader(dataSet)
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Me.EvvaLinConnection.ExecuteNonQuery(Me.GetParameterizedQuery())

        ' The connection service reports no count: -1 is ADO.NET's "not known" (0 would tell
        ' Entity Framework that no row was changed).
        Return -1
    End Function

    Public Overrides Function ExecuteScalar() As Object
        ' The result is whatever the connection service returns, with no conversion here.
        Return Me.EvvaLinConnection.ExecuteScalarQuery(Me.GetParameterizedQuery())
    End Function

    Public Overrides Sub Prepare()
        ' Only the inner command is prepared. The Execute methods never run the inner command, so
        ' this has no effect on them.
        Me._wrappedCommand.Prepare()
    End Sub

    Public Overrides Property UpdatedRowSource As UpdateRowSource
        Set(value As UpdateRowSource)
            Me._wrappedCommand.UpdatedRowSource = value
        End Set
        Get
            Return Me._wrappedCommand.UpdatedRowSource
        End Get
    End Property

    Protected ReadOnly Property WrappedCommand As DbCommand
        Get
            Return Me._wrappedCommand
        End Get
    End Property

    Public ReadOnly Property Definition As DbCommandDefinitionWrapper
        Get
            Return Me._definition
        End Get
    End Property

    Protected ReadOnly Property EvvaLinConnection As IEvvaLinConnection
        Get
            If Me._evvalinConnection Is Nothing Then
                ' The connection must be set before the first Execute call. Its factory and
                ' settings then fix the IEvvaLinConnection for the rest of this command's life,
                ' even if Connection changes later.
                Dim wconn As DBConnectionWrapper = CType(Connection, DBConnectionWrapper)

                Me._evvalinConnection = wconn.EvvaLinConnectionFactory.CreateConnection(wconn.ConnectionSettings)

            End If

            Return Me._evvalinConnection
        End Get
    End Property

    Private Function GetParameterizedQuery() As EvvaLin.Interfaces.IParameterizedQuery
        Dim parameters As New List(Of EvvaLin.Interfaces.IQueryParameter)

        ' Each value goes as text (for a connection that reads only text) and as itself, so a
        ' NULL stays NULL and bytes stay bytes; the parameter name is passed on unchanged.
        For Each param As DbParameter In Me.WrappedCommand.Parameters
            ' Example: a DBNull value gives both Value and Data Nothing, a byte array gives Data
            ' Nothing and Value the array, and 42 gives Data "42" and Value 42.
            Dim value As Object = If(TypeOf param.Value Is DBNull, Nothing, param.Value)
            parameters.Add(New EvvaLin.Interfaces.QueryParameter With {
                .Name = param.ParameterName,
                .Data = If(value Is Nothing OrElse TypeOf value Is Byte(), Nothing, value.ToString),
                .Value = value
            })
        Next
        ' The query text is the inner command's text as set, and the parameters keep the order of
        ' the inner collection.
        Return New EvvaLin.Interfaces.ParameterizedQuery With {
            .Query = Me.WrappedCommand.CommandText,
            .Parameters = parameters.ToArray()
            }
    End Function
End Class
End Namespace
