Option Explicit On
Imports EvvaLinCommon
Imports EvvaLin.Interfaces
Imports System.Threading.Tasks
Imports System.Data
Imports Devart.Data.MySql
Imports Devart.Data
''' <summary>
''' Every call opens its own connection from the factory and disposes it when the statement ends; no
''' connection is shared between calls.
''' </summary>
Public Class ManagedSQLConnectionAsync
    Implements EvvaLinCommon.IManagedSqlRepositoryAsync

#Region "Properties"
    Private Property ConnectionFactory As IEvvaLinConnectionFactory
    Private Property ConnectionSettings As IEvvaLinConnectionSettings

#End Region

#Region "Constructors"
    Sub New(ConfigSettings As IEvvaLinConnectionSettings)
        ConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory
        ConnectionSettings = ConfigSettings
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' The new id is read from the query object after its connection has been disposed. CInt throws
    ''' OverflowException when the id exceeds the Integer range.
    ''' </summary>
    Public Async Function ExecuteInsertGetIdentifierAsync(argSql As String) As Task(Of Integer) Implements IManagedSqlRepositoryAsync.ExecuteInsertGetIdentifierAsync
        Dim Id As Integer
        Dim Query As ParameterizedQuery3 = New ParameterizedQuery3 With {.Query = argSql}
        Using db As IEvvaLinConnection = ConnectionFactory.CreateConnection(ConnectionSettings)
            Await db.ExecuteScalarQueryAsync(Query)
        End Using
        Id = CInt(Query.LastInsertedId)
        Return Id
    End Function

    ''' <summary>
    ''' Completes with no result; errors from the statement reach the awaiting caller.
    ''' </summary>
    Public Async Function ExecuteStatementAsync(argSql As String) As Task Implements IManagedSqlRepositoryAsync.ExecuteStatementAsync
        Using db As IEvvaLinConnection = ConnectionFactory.CreateConnection(ConnectionSettings)
            Await db.ExecuteNonQueryAsync(New ParameterizedQuery With {.Query = argSql})
        End Using
    End Function

    Public Async Function RetrieveDataSetAsync(argSql As String) As Task(Of DataSet) Implements IManagedSqlRepositoryAsync.RetrieveDataSetAsync
        Dim Results As DataSet
        Using db As IEvvaLinConnection = ConnectionFactory.CreateConnection(ConnectionSettings)
            Results = Await db.ExecuteQueryAsync(New ParameterizedQuery With {.Query = argSql})
        End Using
        Return Results
    End Function

#End Region

End Class
