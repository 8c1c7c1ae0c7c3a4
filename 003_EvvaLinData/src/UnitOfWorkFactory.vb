' Builds units of work and runs one-off SQL against a MySQLDBContext. CreateUnitOfWork picks user
' or system connection settings from the permissions object, wraps them with the connection
' factory in a DBConnectionWrapper, and links the resulting UnitOfWork and permissions to each
' other. The execute methods and GetConnection instead open a fresh context through GetContext,
' which always uses UserConnectionSettings; the execute methods dispose it when the call returns.
Imports EvvaLin.ConnectionWrapper
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Interfaces
Imports EvvaLinCommon

Public Class UnitOfWorkFactory
    Implements IUnitOfWorkFactory

    Private ReadOnly _logger As ILogger
    Private ReadOnly _cache As ICacheProvider


    ''' <summary>
    ''' Leaves SystemConnectionSettings unset, so CreateUnitOfWork with UseUserCredentialsForLogin
    ''' False throws ArgumentException on instances built this way.
    ''' </summary>
    Sub New(logger As ILogger, cache As ICacheProvider, connectionFactory As IEvvaLinConnectionFactory, userConnectionSettings As IEvvaLinConnectionSettings)
        _cache = cache
        _logger = logger
        ' Runs after _logger is assigned, since Logger reads that field; GetType gives the runtime
        ' type, so a subclass is reported under its own name.
        Me.Logger.TargetClass = Me.GetType()

        Me.ConnectionFactory = connectionFactory
        Me.UserConnectionSettings = userConnectionSettings
    End Sub

    Sub New(logger As ILogger, cache As ICacheProvider, connectionFactory As IEvvaLinConnectionFactory, userConnectionSettings As IEvvaLinConnectionSettings, systemConnectionSettings As IEvvaLinConnectionSettings)
        Me.New(logger, cache, connectionFactory, userConnectionSettings)
        Me.SystemConnectionSettings = systemConnectionSettings
    End Sub

    Public Property ConnectionFactory As IEvvaLinConnectionFactory Implements IUnitOfWorkFactory.ConnectionFactory
    Public Property UserConnectionSettings As IEvvaLinConnectionSettings Implements IUnitOfWorkFactory.UserConnectionSettings
    Public Property SystemConnectionSettings As IEvvaLinConnectionSettings Implements IUnitOfWorkFactory.SystemConnectionSettings
    Public ReadOnly Property Logger As ILogger
        Get
            Return _logger
        End Get
    End Property
    Public ReadOnly Property Cache As ICacheProvider
        Get
            Return _cache
        End Get
    End Property

    ''' <summary>
    ''' Example: UseUserCredentialsForLogin True with UserConnectionSettings set uses the user
    ''' settings; False on a factory built with the four-argument constructor hits the Nothing check
    ''' and throws before any context is created.
    ''' </summary>
    Public Overridable Function CreateUnitOfWork(permissions As IAccessPermissions) As IUnitOfWork Implements IUnitOfWorkFactory.CreateUnitOfWork
        Dim settings As IEvvaLinConnectionSettings
        If Not permissions.UseUserCredentialsForLogin Then
            If SystemConnectionSettings Is Nothing Then
                Throw New ArgumentException("permissions.UseUserCredentialsForLogin cannot be set to false when a SystemConnectionSettings hasn't been provided.", "permissions")
            Else
                settings = SystemConnectionSettings
            End If
        Else
            If UserConnectionSettings Is Nothing Then
                Throw New ArgumentException("permissions.UseUserCredentialsForLogin cannot be set to true when a UserConnectionSettings hasn't been provided.", "permissions")
            Else
                settings = UserConnectionSettings
            End If
        End If

        ' A new context and wrapper per call; they are handed to the UnitOfWork rather than
        ' disposed here.
        Dim db As New MySQLDBContext(New DBConnectionWrapper(ConnectionFactory, settings))

        Dim uow As New UnitOfWork(db, permissions)
        ' Set after construction, so the UnitOfWork constructor runs before permissions.UnitOfWork
        ' points at it.
        permissions.UnitOfWork = uow
        Return uow
    End Function

    ''' <summary>
    ''' Overridable so a subclass can supply another context; every execute method and GetConnection
    ''' obtain their context here.
    ''' </summary>
    Protected Overridable Function GetContext() As MySQLDBContext
        Return New MySQLDBContext(New DBConnectionWrapper(ConnectionFactory, UserConnectionSettings))
    End Function

    Public Overridable Function ExecuteScalarSQLCommand(sql As String) As Object Implements IUnitOfWorkFactory.ExecuteScalarSQLCommand
        Using db = GetContext()
            Return db.ExecuteScalar(sql)
        End Using
    End Function

    Public Overridable Function ExecuteScalarSQLCommand(sql As String, parameters As Dictionary(Of String, Object)) As Object Implements IUnitOfWorkFactory.ExecuteScalarSQLCommand
        Using db = GetContext()
            ' ToArray turns the dictionary into a KeyValuePair array; a Nothing dictionary makes
            ' ToArray throw ArgumentNullException before the query runs.
            Return db.ExecuteScalar(sql, parameters.ToArray)
        End Using
    End Function

    Public Function ExecuteDataset(sql As String) As DataSet Implements IUnitOfWorkFactory.ExecuteDataset
        Using db = GetContext()
            Return db.ExecuteDataset(sql)
        End Using
    End Function

    Public Function ExecuteDataset(sql As String, parameters As Dictionary(Of String, String)) As DataSet Implements IUnitOfWorkFactory.ExecuteDataset
        Using db = GetContext()
            Return db.ExecuteDataset(sql, parameters.ToArray)
        End Using
    End Function

    Public Overridable Sub ExecuteSQLCommand(sql As String) Implements IUnitOfWorkFactory.ExecuteSQLCommand
        Using db = GetContext()
            db.ExecuteNonQuery(sql)
        End Using
    End Sub

    Public Overridable Sub ExecuteSQLCommand(sql As String, parameters As Dictionary(Of String, Object)) Implements IUnitOfWorkFactory.ExecuteSQLCommand
        Using db = GetContext()
            db.ExecuteNonQuery(sql, parameters.ToArray)
        End Using
    End Sub

    Public Overridable Sub UpdateUserSec(userId As Integer) Implements IUnitOfWorkFactory.UpdateUserSec
        Using db = GetContext()
            db.UpdateUserSec(userId)
        End Using
    End Sub

    Function GetConnection() As IDbConnection Implements IUnitOfWorkFactory.GetConnection
        ' No Using block here, so the context is not disposed and the returned connection remains
        ' usable by the caller.
        Return GetContext.Database.Connection
    End Function

End Class
