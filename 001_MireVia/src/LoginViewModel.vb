Imports System.Globalization
Imports System.Windows.Input
Imports EvvaLinCommon
Imports MireVia.SystemWrappers

''' <summary>
''' The sign-in that LoginWindow binds and StartMe reads: server, user name, password, database,
''' language pack, remember password and slow link, prefilled from the last sign-in of this
''' machine. Log in opens a connection with these settings through the connection factory; the
''' window closes (DialogResult True) only when the server accepted them.
''' </summary>
Public Class LoginViewModel
    Inherits ViewModelBase

    Public Delegate Sub RequestCloseEventHandler()
    Public Event RequestClose As RequestCloseEventHandler

    Private Const PasswordKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    Private ReadOnly m_Registry As IRegistryWrap
    Private ReadOnly m_ConnectionFactory As IEvvaLinConnectionFactory

    Private m_Server As String = "localhost"
    Private m_Port As Integer = 3306
    Private m_Username As String = ""
    Private m_Password As String = ""
    Private m_Database As String = "evvalin"
    Private m_LanguagePack As CultureInfo = CultureInfo.GetCultureInfo(Localization.LocalizationService.DefaultCultureCode)
    Private m_RememberPassword As Boolean
    Private m_UseSlowLink As Boolean
    Private m_DialogResult As Boolean?
    Private m_ErrorMessage As String = ""
    Private m_AvailableDatabases As New List(Of String)
    Private m_LanguagePacks As New List(Of CultureInfo)

    Public Sub New(registry As IRegistryWrap, connectionFactory As IEvvaLinConnectionFactory)
        m_Registry = registry
        m_ConnectionFactory = connectionFactory
        LoginCommand = New RelayCommand(Sub(p) Login())
        UpdateDatabasesCommand = New RelayCommand(Sub(p) UpdateDatabases(), Function(p) Not String.IsNullOrWhiteSpace(Server) AndAlso Not String.IsNullOrEmpty(Username))
        UpdateLanguagePacksCommand = New RelayCommand(Sub(p) UpdateLanguagePacks(), Function(p) Not String.IsNullOrWhiteSpace(Server) AndAlso Not String.IsNullOrEmpty(Username))
        m_LanguagePacks.Add(m_LanguagePack)
        LoadLastSignIn()
    End Sub

#Region "Properties"
    Public Property Server As String
        Get
            Return m_Server
        End Get
        Set(value As String)
            SetProperty(m_Server, value, "Server")
        End Set
    End Property

    Public Property Port As Integer
        Get
            Return m_Port
        End Get
        Set(value As Integer)
            SetProperty(m_Port, value, "Port")
        End Set
    End Property

    Public Property Username As String
        Get
            Return m_Username
        End Get
        Set(value As String)
            SetProperty(m_Username, value, "Username")
        End Set
    End Property

    Public Property Password As String
        Get
            Return m_Password
        End Get
        Set(value As String)
            SetProperty(m_Password, value, "Password")
        End Set
    End Property

    Public Property Database As String
        Get
            Return m_Database
        End Get
        Set(value As String)
            SetProperty(m_Database, value, "Database")
        End Set
    End Property

    Public Property LanguagePack As CultureInfo
        Get
            Return m_LanguagePack
        End Get
        Set(value As CultureInfo)
            SetProperty(m_LanguagePack, value, "LanguagePack")
        End Set
    End Property

    Public Property RememberPassword As Boolean
        Get
            Return m_RememberPassword
        End Get
        Set(value As Boolean)
            SetProperty(m_RememberPassword, value, "RememberPassword")
        End Set
    End Property

    Public Property UseSlowLink As Boolean
        Get
            Return m_UseSlowLink
        End Get
        Set(value As Boolean)
            SetProperty(m_UseSlowLink, value, "UseSlowLink")
        End Set
    End Property

    Public Property DialogResult As Boolean?
        Get
            Return m_DialogResult
        End Get
        Set(value As Boolean?)
            m_DialogResult = value
            NotifyPropertyChanged("DialogResult")
        End Set
    End Property

    ''' <summary>
    ''' Why the last sign-in failed ("" after a success).
    ''' </summary>
    Public Property ErrorMessage As String
        Get
            Return m_ErrorMessage
        End Get
        Set(value As String)
            SetProperty(m_ErrorMessage, value, "ErrorMessage")
        End Set
    End Property

    Public Property Loaded As Boolean

    Public ReadOnly Property AvailableDatabases As List(Of String)
        Get
            Return m_AvailableDatabases
        End Get
    End Property

    Public ReadOnly Property LanguagePacks As List(Of CultureInfo)
        Get
            Return m_LanguagePacks
        End Get
    End Property

    Public ReadOnly Property LoginCommand As ICommand
    Public ReadOnly Property UpdateDatabasesCommand As ICommand
    Public ReadOnly Property UpdateLanguagePacksCommand As ICommand
#End Region

    Private Function CurrentSettings() As EvvaLinConnection.BasicConnectionSettings
        Return New EvvaLinConnection.BasicConnectionSettings With {
            .ServerName = Server.Trim().TrimEnd("/"c),
            .Port = Port,
            .Database = Database,
            .Username = Username,
            .Password = Password,
            .WebUsername = Username,
            .WebPassword = Password,
            .SlowLink = UseSlowLink,
            .MaxPool = 1,
            .Pooling = False
        }
    End Function

    ''' <summary>
    ''' The last sign-in of this machine (registry, SOFTWARE\EvvaLin\Client).
    ''' </summary>
    Private Sub LoadLastSignIn()
        If m_Registry Is Nothing Then Return
        Try
            Dim key As IRegistryKeyWrap = m_Registry.OpenCurrentUserKey(clsConfig.ClientKeyPath, False)
            If key Is Nothing Then Return
            m_Server = CStr(key.GetValue("dbServer", m_Server))
            m_Username = CStr(key.GetValue("dbUID", m_Username))
            If m_Username = "Default" Then m_Username = ""
            m_Database = CStr(key.GetValue("dbName", m_Database))
            m_Port = CInt(key.GetValue("dbPort", m_Port))
            m_UseSlowLink = CBool(key.GetValue("SlowLink", False))
            m_RememberPassword = CBool(key.GetValue("SavePassword", False))
            Dim culture As String = CStr(key.GetValue("CultureCode", ""))
            If culture <> "" Then
                m_LanguagePack = CultureInfo.GetCultureInfo(culture)
                If Not m_LanguagePacks.Contains(m_LanguagePack) Then m_LanguagePacks.Add(m_LanguagePack)
            End If
            If m_RememberPassword Then
                Dim stored As String = CStr(key.GetValue("dbPWD", ""))
                If stored <> "" Then m_Password = New Global.EvvaLin.Security.EvvaLinSecurity(PasswordKey).Decrypt(stored)
            End If
        Catch ex As Exception
            LogEvent("Unable to read the last sign-in: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Signs in: opens a connection with the entered settings and runs a query on it. On success
    ''' DialogResult becomes True and the window is asked to close; otherwise ErrorMessage tells
    ''' why and the window stays open.
    ''' </summary>
    Public Function Login() As Boolean
        If String.IsNullOrWhiteSpace(Server) OrElse String.IsNullOrWhiteSpace(Username) Then
            ErrorMessage = "Enter the server and the user name."
            Return False
        End If
        Try
            Using connection As IEvvaLinConnection = m_ConnectionFactory.CreateConnection(CurrentSettings())
                connection.ExecuteScalarQuery("SELECT 1")
            End Using
        Catch ex As Exception
            ErrorMessage = "Sign-in failed: " & ex.Message
            LogEvent("Sign-in of " & Username & " to " & Server & " failed: " & ex.Message)
            Return False
        End Try
        ErrorMessage = ""
        DialogResult = True
        RaiseEvent RequestClose()
        Return True
    End Function

    Private Sub UpdateDatabases()
        Try
            Using connection As IEvvaLinConnection = m_ConnectionFactory.CreateConnection(CurrentSettings())
                m_AvailableDatabases = connection.GetDatabases().ToList()
            End Using
            NotifyPropertyChanged("AvailableDatabases")
        Catch ex As Exception
            ErrorMessage = "Unable to list the databases: " & ex.Message
        End Try
    End Sub

    Private Sub UpdateLanguagePacks()
        m_LanguagePacks = Localization.LocalizationService.Instance.GetAvailableLanguagePacks(CurrentSettings()).ToList()
        If LanguagePack IsNot Nothing AndAlso Not m_LanguagePacks.Contains(LanguagePack) Then m_LanguagePacks.Add(LanguagePack)
        NotifyPropertyChanged("LanguagePacks")
    End Sub
End Class
