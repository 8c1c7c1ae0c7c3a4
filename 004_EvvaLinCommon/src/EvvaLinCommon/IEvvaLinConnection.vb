Imports EvvaLin.Interfaces

Namespace EvvaLinCommon
    ''' <summary>
    ''' A connection to the product's database: direct (MySQL) or through the web service. Every
    ''' query goes through one of these members; the factory decides which kind is made.
    ''' </summary>
    Public Interface IEvvaLinConnection
        Inherits IDisposable

        Property ServerName As String
        ReadOnly Property SSLAvailable As Boolean
        Function GetDatabases() As IEnumerable(Of String)

        Sub ExecuteNonQuery(sql As String)
        Sub ExecuteNonQuery(query As IParameterizedQuery)
        ''' <summary>
        ''' Runs sql with one binary parameter named parameterName holding data.
        ''' </summary>
        Sub ExecuteNonQuery(sql As String, parameterName As String, data() As Byte)
        Function ExecuteQuery(sql As String) As DataSet
        Function ExecuteQuery(query As IParameterizedQuery) As DataSet
        Function ExecuteScalarQuery(sql As String) As String
        Function ExecuteScalarQuery(query As IParameterizedQuery) As String

        Function ExecuteNonQueryAsync(query As IParameterizedQuery) As Task
        Function ExecuteQueryAsync(query As IParameterizedQuery) As Task(Of DataSet)
        Function ExecuteScalarQueryAsync(query As IParameterizedQuery) As Task(Of String)
    End Interface

    ''' <summary>
    ''' Makes connections: CreateConnection picks a web connection when the server is an http(s)
    ''' address, a direct connection otherwise.
    ''' </summary>
    Public Interface IEvvaLinConnectionFactory
        Function CreateConnection(connectionInformation As IEvvaLinConnectionSettings) As IEvvaLinConnection
        Function CreateDirectConnection(connectionString As String) As IEvvaLinConnection
        Function CreateWebConnection(server As String, webUsername As String, webPassword As String) As IEvvaLinConnection
    End Interface

    ''' <summary>
    ''' What a connection is made from: the database credentials for a direct connection and the
    ''' web credentials for a web connection.
    ''' </summary>
    Public Interface IEvvaLinConnectionSettings
        Property ServerName As String
        Property Port As Integer
        Property Database As String
        Property Username As String
        Property Password As String
        Property WebUsername As String
        Property WebPassword As String
        Property Encrypt As Boolean
        Property Compression As Boolean
        Property SlowLink As Boolean
        Property MaxPool As Integer
        Property Pooling As Boolean
    End Interface
End Namespace
