' Creates units of work bound to user or system connection settings, and runs ad hoc SQL outside
' any unit of work, returning a scalar, a dataset or nothing.
Imports EvvaLinCommon
Namespace Interfaces
    Public Interface IUnitOfWorkFactory
        Property ConnectionFactory As IEvvaLinConnectionFactory
        Property UserConnectionSettings As IEvvaLinConnectionSettings
        Property SystemConnectionSettings As IEvvaLinConnectionSettings
        Function CreateUnitOfWork(permissions As IAccessPermissions) As IUnitOfWork

        Function ExecuteScalarSQLCommand(sql As String) As Object
        Function ExecuteScalarSQLCommand(sql As String, parameters As Dictionary(Of String, Object)) As Object
        Function ExecuteDataset(sql As String) As DataSet
        ''' <summary>
        ''' Dataset parameters are String-valued, unlike the Object-valued dictionaries of the
        ''' scalar and command overloads, so callers convert values first.
        ''' </summary>
        Function ExecuteDataset(sql As String, parameters As Dictionary(Of String, String)) As DataSet

        Sub ExecuteSQLCommand(sql As String)
        Sub ExecuteSQLCommand(sql As String, parameters As Dictionary(Of String, Object))
        Sub UpdateUserSec(userId As Integer)
        Function GetConnection() As IDbConnection
    End Interface
End Namespace
