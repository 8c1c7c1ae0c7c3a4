Imports EvvaLinCommon
Imports MireVia.EvvaLinConnection
Imports System.Data


''' <summary>
''' Every call builds a new connection from the stored settings. Nothing is cached between
''' calls.
''' </summary>
Public Class ManagedSQLConnection
    Implements IManagedSqlRepository

    'Initialize a Manager Connection Class
#Region "SQLConnectionProperties"
    Private Property ConnectionFactory As IEvvaLinConnectionFactory
    Private Property ConnectionSettings As IEvvaLinConnectionSettings
#End Region
    'Constructor
    Public Sub New(ConfigSettings As IEvvaLinConnectionSettings)
        Me.ConnectionFactory = New EvvaLinConnectionFactory
        ' The settings object is held by reference, so later changes to it affect the next
        ' call.
        Me.ConnectionSettings = ConfigSettings
    End Sub

    '-------------------------------------------------------------------------
    'ExecuteStatement Function
    'Inputs: String for SQL Statement to Execute
    'Mission: Execute a Managed SQL Command to EvvaLin without expecting a Return
    'Returns: Nothing
    '-------------------------------------------------------------------------
    Public Function ExecuteInsertGetIdentifier(SqlString As String) As Integer Implements IManagedSqlRepository.ExecuteInsertGetIdentifier
        Dim ManagedConnection As IEvvaLinConnection = Me.ConnectionFactory.CreateConnection(Me.ConnectionSettings)
        ' MySQL keeps LAST_INSERT_ID per connection, so it runs in the same batch as the
        ' insert. CInt throws if the scalar result is empty or not numeric.
        Dim insertString As String = SqlString & "; Select LAST_INSERT_ID();"
        Return CInt(ManagedConnection.ExecuteScalarQuery(insertString))
    End Function
    Public Sub ExecuteStatement(SqlString As String) Implements IManagedSqlRepository.ExecuteStatement
        Dim ManagedConnection As IEvvaLinConnection = Me.ConnectionFactory.CreateConnection(Me.ConnectionSettings)
        Call ManagedConnection.ExecuteNonQuery(SqlString)

    End Sub
    '-------------------------------------------------------------------------
    'RetrieveDataSet Function
    'Inputs: String for SQL Query
    'Mission: Execute a Managed SQL Query in EvvaLin and get the Dataset
    'Returns: Dataset
    '-------------------------------------------------------------------------
    Public Function RetrieveDataSet(SqlString As String) As DataSet Implements IManagedSqlRepository.RetrieveDataSet
        ' The DataSet comes straight from the connection, with no extra handling.
        Dim ManagedConnection As IEvvaLinConnection = Me.ConnectionFactory.CreateConnection(Me.ConnectionSettings)
        'Retrieve the Dataset using the SQL String
        RetrieveDataSet = ManagedConnection.ExecuteQuery(SqlString)
        Return RetrieveDataSet
    End Function

End Class
