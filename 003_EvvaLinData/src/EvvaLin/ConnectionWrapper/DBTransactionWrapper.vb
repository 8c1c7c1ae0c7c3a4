Imports System.Data.Common

Namespace Global.EvvaLin.ConnectionWrapper
''' <summary>
''' The transaction Entity Framework opens around SaveChanges on a DBConnectionWrapper. The
''' wrapper's commands run one by one through the IEvvaLinConnection (the web service or a pooled
''' direct connection), which holds no transaction open between them: each statement is final
''' once it has run. Commit and Rollback end the unit; a Rollback after a failed statement cannot
''' undo the statements that ran before it.
''' </summary>
Public Class DBTransactionWrapper
    Inherits DbTransaction

    Private ReadOnly _connection As DBConnectionWrapper
    Private ReadOnly _isolationLevel As IsolationLevel
    Private _completed As Boolean

    Public Sub New(connection As DBConnectionWrapper, isolationLevel As IsolationLevel)
        _connection = connection
        _isolationLevel = isolationLevel
    End Sub

    Public Overrides Sub Commit()
        Complete()
    End Sub

    Public Overrides Sub Rollback()
        Complete()
    End Sub

    Private Sub Complete()
        If _completed Then
            Throw New InvalidOperationException("This transaction has already been committed or rolled back.")
        End If
        _completed = True
    End Sub

    ''' <summary>
    ''' Nothing once the transaction has been committed or rolled back, as for ADO.NET providers.
    ''' </summary>
    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return If(_completed, Nothing, _connection)
        End Get
    End Property

    Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
        Get
            Return _isolationLevel
        End Get
    End Property
End Class
End Namespace
