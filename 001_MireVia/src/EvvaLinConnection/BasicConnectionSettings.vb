' Plain mutable holder for connection settings. The connection factory reads it to choose between
' a web connection and a direct MySQL connection.
Imports EvvaLinCommon

Namespace EvvaLinConnection
    Public Class BasicConnectionSettings
        Implements IEvvaLinConnectionSettings
        Public Property Compression As Boolean Implements IEvvaLinConnectionSettings.Compression
        Public Property Database As String Implements IEvvaLinConnectionSettings.Database
        Public Property Encrypt As Boolean Implements IEvvaLinConnectionSettings.Encrypt
        Public Property Password As String Implements IEvvaLinConnectionSettings.Password
        Public Property Port As Integer Implements IEvvaLinConnectionSettings.Port
        Public Property ServerName As String Implements IEvvaLinConnectionSettings.ServerName
        Public Property SlowLink As Boolean Implements IEvvaLinConnectionSettings.SlowLink
        Public Property Username As String Implements IEvvaLinConnectionSettings.Username
        ''' <summary>
        ''' WebUsername and WebPassword are used only when ServerName is an http or https address.
        ''' Username, Password, Port and Database are used only for direct connections.
        ''' </summary>
        Public Property WebPassword As String Implements IEvvaLinConnectionSettings.WebPassword
        Public Property WebUsername As String Implements IEvvaLinConnectionSettings.WebUsername
        ''' <summary>
        ''' CreateConnectionString ignores MaxPool and Pooling and fixes max pool size at 5 and
        ''' Pooling at True. The factory reads neither Compression nor SlowLink.
        ''' </summary>
        Public Property MaxPool As Integer Implements IEvvaLinConnectionSettings.MaxPool
        Public Property Pooling As Boolean Implements IEvvaLinConnectionSettings.Pooling
    End Class
End Namespace
