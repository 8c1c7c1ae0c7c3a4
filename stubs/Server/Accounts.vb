' Part of the stand-in for the product's server: who may sign in. The server checks a sign-in the
' way the direct mode of the Control Center does: by opening the database with the account.
Imports System.Security.Cryptography

''' <summary>
''' Sign-in with the web credentials of the Control Center and the database connection of an account.
''' </summary>
Public Class Accounts
    ''' <summary>
    ''' The key with which the Control Center encrypts its web credentials (modMain: objConfig.WebUsername).
    ''' </summary>
    Private Const WebCredentialKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    Private ReadOnly _settings As ServerSettings

    Public Sub New(settings As ServerSettings)
        _settings = settings
    End Sub

    ''' <summary>
    ''' A web user name or password as sent: after sign-in the Control Center sends
    ''' Encrypt(value and a 5-digit random number); the first TestLogin may send the plain value.
    ''' </summary>
    Public Shared Function DecodeCredential(value As String) As String
        If String.IsNullOrEmpty(value) Then Return ""
        Try
            Dim plain As String = New Global.EvvaLin.Security.EvvaLinSecurity(WebCredentialKey).Decrypt(value)
            If plain.Length >= 5 AndAlso plain.Substring(plain.Length - 5).All(Function(c) Char.IsDigit(c)) Then
                Return plain.Substring(0, plain.Length - 5)
            End If
        Catch ex As FormatException
        Catch ex As CryptographicException
        Catch ex As ArgumentException
        End Try
        Return value
    End Function

    ''' <summary>
    ''' The connection string of the settings with the account's user name and password.
    ''' </summary>
    Public Function ConnectionString(username As String, password As String) As String
        Dim builder As New MySqlConnectionStringBuilder(_settings.Database) With {
            .UserID = username,
            .Password = password
        }
        Return builder.ConnectionString
    End Function

    Public ReadOnly Property DatabaseName As String
        Get
            Return New MySqlConnectionStringBuilder(_settings.Database).Database
        End Get
    End Property

    ''' <summary>
    ''' An open connection for the web credentials; throws when the database refuses the account.
    ''' </summary>
    Public Function Open(webUsername As String, webPassword As String) As MySqlConnection
        Dim connection As New MySqlConnection(ConnectionString(DecodeCredential(webUsername), DecodeCredential(webPassword)))
        connection.Open()
        Return connection
    End Function

    ''' <summary>
    ''' True when the database takes the account.
    ''' </summary>
    Public Function TrySignIn(webUsername As String, webPassword As String) As Boolean
        Try
            Using connection As MySqlConnection = Open(webUsername, webPassword)
                Return True
            End Using
        Catch ex As MySqlException
            Return False
        End Try
    End Function
End Class
