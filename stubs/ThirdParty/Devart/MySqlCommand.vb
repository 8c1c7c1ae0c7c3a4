' Stand-in for Devart dotConnect for MySQL (Devart.Data.MySql.MySqlCommand): a command that hands
' its work on to MySql.Data's MySqlCommand. InsertId is the id that the last INSERT generated;
' FetchAll = True reads a whole result into memory before the reader is returned.

Namespace Devart.Data.MySql
    Public Class MySqlCommand
        Implements IDbCommand

        Private ReadOnly _inner As Global.MySql.Data.MySqlClient.MySqlCommand

        Public Sub New()
            _inner = New Global.MySql.Data.MySqlClient.MySqlCommand()
        End Sub

        Public Sub New(commandText As String, connection As Global.MySql.Data.MySqlClient.MySqlConnection)
            _inner = New Global.MySql.Data.MySqlClient.MySqlCommand(commandText, connection)
        End Sub

        Public ReadOnly Property InnerCommand As Global.MySql.Data.MySqlClient.MySqlCommand
            Get
                Return _inner
            End Get
        End Property

        Public Property FetchAll As Boolean

        Public ReadOnly Property InsertId As Long
            Get
                Return _inner.LastInsertedId
            End Get
        End Property

        Public Property CommandText As String Implements IDbCommand.CommandText
            Get
                Return _inner.CommandText
            End Get
            Set(value As String)
                _inner.CommandText = value
            End Set
        End Property

        Public Property CommandTimeout As Integer Implements IDbCommand.CommandTimeout
            Get
                Return _inner.CommandTimeout
            End Get
            Set(value As Integer)
                _inner.CommandTimeout = value
            End Set
        End Property

        Public Property CommandType As CommandType Implements IDbCommand.CommandType
            Get
                Return _inner.CommandType
            End Get
            Set(value As CommandType)
                _inner.CommandType = value
            End Set
        End Property

        Public Property Connection As IDbConnection Implements IDbCommand.Connection
            Get
                Return _inner.Connection
            End Get
            Set(value As IDbConnection)
                _inner.Connection = DirectCast(value, Global.MySql.Data.MySqlClient.MySqlConnection)
            End Set
        End Property

        Public ReadOnly Property Parameters As IDataParameterCollection Implements IDbCommand.Parameters
            Get
                Return _inner.Parameters
            End Get
        End Property

        Public Property Transaction As IDbTransaction Implements IDbCommand.Transaction
            Get
                Return _inner.Transaction
            End Get
            Set(value As IDbTransaction)
                _inner.Transaction = DirectCast(value, Global.MySql.Data.MySqlClient.MySqlTransaction)
            End Set
        End Property

        Public Property UpdatedRowSource As UpdateRowSource Implements IDbCommand.UpdatedRowSource
            Get
                Return _inner.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                _inner.UpdatedRowSource = value
            End Set
        End Property

        Public Sub Cancel() Implements IDbCommand.Cancel
            _inner.Cancel()
        End Sub

        Public Sub Prepare() Implements IDbCommand.Prepare
            _inner.Prepare()
        End Sub

        Public Function CreateParameter() As IDbDataParameter Implements IDbCommand.CreateParameter
            Return _inner.CreateParameter()
        End Function

        Public Function ExecuteNonQuery() As Integer Implements IDbCommand.ExecuteNonQuery
            Return _inner.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As IDataReader Implements IDbCommand.ExecuteReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Function ExecuteReader(behavior As CommandBehavior) As IDataReader Implements IDbCommand.ExecuteReader
            If Not FetchAll Then Return _inner.ExecuteReader(behavior)
            ' DataTable.Load reads one result and moves the reader on to the next one.
            Dim tables As New List(Of DataTable)
            Using reader = _inner.ExecuteReader(behavior)
                While Not reader.IsClosed
                    Dim table As New DataTable
                    table.Load(reader)
                    tables.Add(table)
                End While
            End Using
            Return New DataTableReader(tables.ToArray())
        End Function

        Public Function ExecuteScalar() As Object Implements IDbCommand.ExecuteScalar
            Return _inner.ExecuteScalar()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _inner.Dispose()
        End Sub
    End Class
End Namespace
