' Implements an ADO.NET connection that holds an inner provider connection for connection strings,
' commands and Entity Framework metadata, while queries run through an IEvvaLinConnection built
' from the factory and settings given to the constructor. Open and Close only track state and
' raise StateChange; they never open or close the inner connection. Commands it creates wrap inner
' commands and reach the factory and settings through this object.
Imports EvvaLin.Data
Imports System.ComponentModel
Imports System.Data.Common
Imports EvvaLinCommon

Namespace Global.EvvaLin.ConnectionWrapper

Public Class DBConnectionWrapper
    Inherits DbConnection

    Private _state As ConnectionState = ConnectionState.Closed
    Private _evvalinConnection As EvvaLinCommon.IEvvaLinConnectionFactory

    Private Const SERVER_VERSION As String = "1.0"

    Public Overrides Sub ChangeDatabase(databaseName As String)
        Throw New NotSupportedException("Changing Databases not supported")
    End Sub

    Public Overrides Sub Close()
        ' StateChange fires only when the state really changes, so a second Close raises nothing.
        If Me._state <> ConnectionState.Closed Then Me.OnStateChange(New StateChangeEventArgs(Me._state, ConnectionState.Closed))
        Me._state = ConnectionState.Closed
    End Sub

    Private Shared _connectionStringKey As String = "wrappedProvider="

    Public Overrides Property ConnectionString As String
        Set(value As String)
            Me.CreateConnectionFromConnectionString(value)
        End Set
        Get
            ' Produces the form the setter parses: with provider X and inner string "Server=a",
            ' the result is "wrappedProvider=X;Server=a".
            Return $"{_connectionStringKey}{Me.WrappedProviderInvariantName};{Me.WrappedConnection.ConnectionString}"
        End Get
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return "EvvaLin"
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return Me.WrappedConnection.DataSource
        End Get
    End Property

    Public Overrides Sub Open
        If Me._state <> ConnectionState.Open Then Me.OnStateChange(New StateChangeEventArgs(Me._state, ConnectionState.Open))
        Me._state = ConnectionState.Open
    End Sub

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return SERVER_VERSION
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return Me._state
        End Get
    End Property

    Public Overrides Property Site As ISite
        Get
            Return Me.WrappedConnection.Site
        End Get
        Set
            Me.WrappedConnection.Site = Value
        End Set
    End Property

    Protected Overrides Function CreateDbCommand() As DbCommand
        ' No command definition exists here, so Definition is Nothing. Setting Connection to this
        ' wrapper goes through the command's connection setter, which also points the inner
        ' command at WrappedConnection.
        Dim newCommand As DbCommand = New DBCommandWrapper(Me.WrappedConnection.CreateCommand(), Nothing)
        newCommand.Connection = Me

        Return newCommand
    End Function

    Protected Overrides ReadOnly Property DbProviderFactory As DbProviderFactory
        Get
            Return DbWrapperProviderFactory.Instance
        End Get
    End Property

    Protected Overrides Function BeginDbTransaction(isolationLevel As System.Data.IsolationLevel) As DbTransaction
        ' Entity Framework 6 saves inside a transaction; the commands still run one by one.
        Return New DBTransactionWrapper(Me, isolationLevel)
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            ' The wrapper owns the inner connection and disposes it along with itself.
            Me.WrappedConnection.Dispose
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Property WrappedProviderInvariantName As String
    Public Property WrappedConnection As DbConnection

    Protected Overridable ReadOnly Property DefaultWrappedProvidername As String
        Get
            ' Read from the application setting by DBProviderConfiguration. It is used only when
            ' the connection string has no wrappedProvider= prefix.
            Return DBProviderConfiguration.DefaultWrappedProvider
        End Get
    End Property

    Private Sub CreateConnectionFromConnectionString(connectionString As String)
        Dim startPos As Integer = connectionString.IndexOf(_connectionStringKey, StringComparison.OrdinalIgnoreCase)
        Dim endPos As Integer
        Dim wrappedConnectionString As String
        Dim wrappedProviderInvariantName As String
        ' The key counts only at the very start, and case is ignored; anywhere else, the whole
        ' string goes to the default provider. Example: "wrappedProvider=X;Server=a" gives
        ' provider X and inner string "Server=a". Without a semicolon, an ArgumentException
        ' follows.
        If (startPos = 0) Then
            endPos = connectionString.IndexOf(";", startPos, StringComparison.OrdinalIgnoreCase)
            If (endPos < 0) Then
                Throw New ArgumentException("Invalid connection string format")
            End If
            wrappedProviderInvariantName = connectionString.Substring((startPos + _connectionStringKey.Length), (endPos - _connectionStringKey.Length))
            wrappedConnectionString = connectionString.Substring((endPos + 1))
        Else
            wrappedProviderInvariantName = Me.DefaultWrappedProvidername
            wrappedConnectionString = connectionString
        End If

        ' The factory is looked up before any property is set. An unknown provider name makes
        ' GetFactory throw and leaves the previous inner connection and name in place.
        Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(wrappedProviderInvariantName)
        Me.WrappedProviderInvariantName = wrappedProviderInvariantName
        Me.WrappedConnection = factory.CreateConnection
        Me.WrappedConnection.ConnectionString = wrappedConnectionString
    End Sub

    Public ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
    Public ReadOnly Property ConnectionSettings As IEvvaLinConnectionSettings

    Public Sub New(evvalinConnectionFactory As IEvvaLinConnectionFactory, connectionSettings As IEvvaLinConnectionSettings)
        Me._evvalinConnectionFactory = evvalinConnectionFactory
        Me._connectionSettings = connectionSettings

        ' A default inner connection and name let ConnectionString be read before it is ever set.
        Me.WrappedConnection = New MySql.Data.MySqlClient.MySqlConnection
        Me.WrappedProviderInvariantName = "MySql.Data.MySqlClient"

        ' Registers the wrapper provider factory once per process, so DbProviderFactories can find
        ' it.
        DBProviderConfiguration.RegisterProvider()
    End Sub
End Class
End Namespace
