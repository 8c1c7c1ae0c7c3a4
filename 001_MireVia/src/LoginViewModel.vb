Imports System.Globalization
Imports System.Windows.Input
Imports EvvaLinCommon
Imports MireVia.SystemWrappers

''' <summary>
''' The sign-in that LoginWindow binds and StartMe reads: server, user name, password, database,
''' language pack, remember password and slow link, prefilled from the last sign-in of this
''' machine and from what StartMe put into objConfig (the `login ...` command line). Log in opens
''' a connection with these settings through the connection factory; the window closes
''' (DialogResult True) only when the server accepted them. The command line's auto login signs
''' in as soon as the window is shown (Loaded).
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
    Private m_DatabasesView As System.ComponentModel.ICollectionView
    Private m_LanguagePacksView As System.ComponentModel.ICollectionView
    Private m_AutoLogin As Boolean
    Private m_Loaded As Boolean

    Public Sub New(registry As IRegistryWrap, connectionFactory As IEvvaLinConnectionFactory)
        m_Registry = registry
        m_ConnectionFactory = connectionFactory
        LoginCommand = New RelayCommand(Sub(p) Login())
        UpdateDatabasesCommand = New RelayCommand(Sub(p) UpdateDatabases(), Function(p) Not String.IsNullOrWhiteSpace(Server) AndAlso Not String.IsNullOrEmpty(Username))
        UpdateLanguagePacksCommand = New RelayCommand(Sub(p) UpdateLanguagePacks(), Function(p) Not String.IsNullOrWhiteSpace(Server) AndAlso Not String.IsNullOrEmpty(Username))
        m_LanguagePacks.Add(m_LanguagePack)
        LoadLastSignIn()
        LoadStartSettings()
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

    ''' <summary>
    ''' Set by LoginWindow when it is shown; with the command line's auto login it signs in.
    ''' </summary>
    Public Property Loaded As Boolean
        Get
            Return m_Loaded
        End Get
        Set(value As Boolean)
            m_Loaded = value
            If value AndAlso m_AutoLogin Then Login()
        End Set
    End Property

    ''' <summary>
    ''' The databases for the Database box: a selector follows the current item of an
    ''' ICollectionView, so the current item is the chosen database.
    ''' </summary>
    Public ReadOnly Property AvailableDatabases As System.ComponentModel.ICollectionView
        Get
            If m_DatabasesView Is Nothing Then m_DatabasesView = ChoiceView(m_AvailableDatabases, Database, Sub(item) Database = CStr(item))
            Return m_DatabasesView
        End Get
    End Property

    ''' <summary>
    ''' The language packs for the Language box; the current item is the chosen one.
    ''' </summary>
    Public ReadOnly Property LanguagePacks As System.ComponentModel.ICollectionView
        Get
            If m_LanguagePacksView Is Nothing Then m_LanguagePacksView = ChoiceView(m_LanguagePacks, LanguagePack, Sub(item) LanguagePack = CType(item, CultureInfo))
            Return m_LanguagePacksView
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
    ''' What StartMe set in objConfig before the window: the last sign-in and over it the
    ''' `login` command line (user, password, server, port, database ...), whose auto login
    ''' StartMe keeps in g_bLoggedIn.
    ''' </summary>
    Private Sub LoadStartSettings()
        If objConfig Is Nothing Then Return
        m_Server = objConfig.ServerName
        m_Port = objConfig.Port
        m_Username = objConfig.Username
        m_Password = objConfig.Password
        m_Database = objConfig.Database
        m_UseSlowLink = objConfig.SlowLink
        m_AutoLogin = g_bLoggedIn
    End Sub

    ''' <summary>
    ''' A view of a choice list whose current item starts at the present choice; moving the
    ''' current item (the combo box's selection) makes the item the choice.
    ''' </summary>
    Private Shared Function ChoiceView(items As IList, current As Object, choose As Action(Of Object)) As System.ComponentModel.ICollectionView
        Dim view As System.ComponentModel.ICollectionView = New System.Windows.Data.ListCollectionView(items)
        view.MoveCurrentTo(current)
        AddHandler view.CurrentChanged, Sub(s, e)
                                            If view.CurrentItem IsNot Nothing Then choose(view.CurrentItem)
                                        End Sub
        Return view
    End Function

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
            m_DatabasesView = Nothing
            NotifyPropertyChanged("AvailableDatabases")
        Catch ex As Exception
            ErrorMessage = "Unable to list the databases: " & ex.Message
        End Try
    End Sub

    Private Sub UpdateLanguagePacks()
        m_LanguagePacks = Localization.LocalizationService.Instance.GetAvailableLanguagePacks(CurrentSettings()).ToList()
        If LanguagePack IsNot Nothing AndAlso Not m_LanguagePacks.Contains(LanguagePack) Then m_LanguagePacks.Add(LanguagePack)
        m_LanguagePacksView = Nothing
        NotifyPropertyChanged("LanguagePacks")
    End Sub
End Class
