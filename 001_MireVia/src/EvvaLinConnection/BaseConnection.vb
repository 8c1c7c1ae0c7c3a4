' Abstract base for the program's database connections. It declares every IEvvaLinConnection
' member as MustOverride, so subclasses supply all query execution, both synchronous and
' task-based. Only the logger and the disposal plumbing live here. The logger is fixed at
' construction and exposed to subclasses read-only.
Imports EvvaLinCommon
Imports EvvaLin.Interfaces
Imports System.Data

Namespace EvvaLinConnection
    Public MustInherit Class BaseConnection

        Implements IEvvaLinConnection, IDisposable

        ''' <summary>
        ''' Set once in the constructor through its backing field _Logger, so subclasses can read it
        ''' but cannot replace it.
        ''' </summary>
        Protected ReadOnly Property Logger As ILogger

        Public MustOverride Function GetDatabases() As IEnumerable(Of String) Implements IEvvaLinConnection.GetDatabases

        Public MustOverride Property ServerName As String Implements IEvvaLinConnection.ServerName

        Public MustOverride ReadOnly Property SSLAvailable As Boolean Implements IEvvaLinConnection.SSLAvailable

        Public MustOverride Sub ExecuteNonQuery(sql As String, parameterName As String, data() As Byte) Implements IEvvaLinConnection.ExecuteNonQuery

        Public MustOverride Sub ExecuteNonQuery(sql As String) Implements IEvvaLinConnection.ExecuteNonQuery

        Public MustOverride Sub ExecuteNonQuery(query As IParameterizedQuery) Implements IEvvaLinConnection.ExecuteNonQuery

        Public MustOverride Function ExecuteQuery(query As IParameterizedQuery) As DataSet Implements IEvvaLinConnection.ExecuteQuery

        ''' <summary>
        ''' Scalar results come back as a String, so callers convert them, as
        ''' ExecuteInsertGetIdentifier does with CInt.
        ''' </summary>
        Public MustOverride Function ExecuteScalarQuery(query As IParameterizedQuery) As String Implements IEvvaLinConnection.ExecuteScalarQuery

        Public MustOverride Function ExecuteScalarQuery(sql As String) As String Implements IEvvaLinConnection.ExecuteScalarQuery

        Public MustOverride Function ExecuteQuery(sql As String) As DataSet Implements IEvvaLinConnection.ExecuteQuery

        Public MustOverride Function ExecuteNonQueryAsync(query As IParameterizedQuery) As Task Implements IEvvaLinConnection.ExecuteNonQueryAsync

        Public MustOverride Function ExecuteQueryAsync(query As IParameterizedQuery) As Task(Of DataSet) Implements IEvvaLinConnection.ExecuteQueryAsync

        Public MustOverride Function ExecuteScalarQueryAsync(query As IParameterizedQuery) As Task(Of String) Implements IEvvaLinConnection.ExecuteScalarQueryAsync

        ''' <summary>
        ''' Protected, so only subclasses construct a connection, passing in the logger they will
        ''' use.
        ''' </summary>
        Protected Sub New(logger As ILogger)
            _Logger = logger
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The base holds nothing to release and only records that disposal happened. Any
            ' resources a subclass holds have to be released in its override of this method.
            If Not Me.disposedValue Then

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' No finalizer is declared here. SuppressFinalize stops any subclass finalizer from
            ' running after an explicit Dispose.
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
