Imports System.Globalization
Imports EvvaLinCommon
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization

Namespace Localization
    ''' <summary>
    ''' The user interface strings, by category and key, from the localizationresources table in
    ''' the culture of the session (objConfig.DefaultCultureCode, else the UI culture). A string
    ''' missing in that culture can fall back to the default language; one missing everywhere
    ''' shows as its key. Each culture is read once and kept until ClearCache.
    ''' </summary>
    Public Class LocalizationService
        Implements ILocalizationService

        Public Const DefaultCultureCode As String = "en-US"

        Private Shared ReadOnly s_Instance As New LocalizationService()
        Private ReadOnly m_Cache As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly m_Lock As New Object

        Public Shared ReadOnly Property Instance As LocalizationService
            Get
                Return s_Instance
            End Get
        End Property

        ''' <summary>
        ''' The connection settings the strings are read with; the session's objConfig when not set.
        ''' </summary>
        Public Property ConnectionSettings As IEvvaLinConnectionSettings

        Public Property ConnectionFactory As IEvvaLinConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory()

        ''' <summary>
        ''' The culture strings are shown in; the session's language pack when not set.
        ''' </summary>
        Public Property CultureCode As String

        Private ReadOnly Property Settings As IEvvaLinConnectionSettings
            Get
                Return If(ConnectionSettings, CType(objConfig, IEvvaLinConnectionSettings))
            End Get
        End Property

        Public ReadOnly Property CurrentCultureCode As String
            Get
                If Not String.IsNullOrEmpty(CultureCode) Then Return CultureCode
                If objConfig IsNot Nothing AndAlso Not String.IsNullOrEmpty(objConfig.DefaultCultureCode) Then Return objConfig.DefaultCultureCode
                Return CultureInfo.CurrentUICulture.Name
            End Get
        End Property

        Public Sub ClearCache()
            SyncLock m_Lock
                m_Cache.Clear()
            End SyncLock
        End Sub

        Private Shared Function MakeKey(category As String, key As String) As String
            Return If(category, "") & ChrW(0) & If(key, "")
        End Function

        ''' <summary>
        ''' All strings of one culture (read once).
        ''' </summary>
        Private Function GetCulture(code As String) As Dictionary(Of String, String)
            SyncLock m_Lock
                Dim strings As Dictionary(Of String, String) = Nothing
                If m_Cache.TryGetValue(code, strings) Then Return strings
                strings = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Try
                    If Settings IsNot Nothing AndAlso Not String.IsNullOrEmpty(Settings.ServerName) Then
                        Dim q As New ParameterizedQuery With {
                            .Query = "SELECT `Category`,`Key`,`Value` FROM `localizationresources` WHERE `CultureCode`=@culture;",
                            .Parameters = {New QueryParameter("@culture", code)}
                        }
                        Using connection As IEvvaLinConnection = ConnectionFactory.CreateConnection(Settings)
                            Using ds As DataSet = connection.ExecuteQuery(q)
                                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                                    For Each dr As DataRow In ds.Tables(0).Rows
                                        strings(MakeKey(dr(0).ToString(), dr(1).ToString())) = dr(2).ToString()
                                    Next
                                End If
                            End Using
                        End Using
                    End If
                    m_Cache(code) = strings
                Catch ex As Exception
                    ' Not cached, so the next call tries the database again.
                    If g_Logger IsNot Nothing Then g_Logger.LogEvent("Localization: unable to read the strings of " & code & ": " & ex.Message, EventLogEntryType.Warning)
                End Try
                Return strings
            End SyncLock
        End Function

        ''' <summary>
        ''' The string of category/key in the session's culture. With fallBackToDefaultLanguage a
        ''' string missing in that culture is taken from the default language (en-US): its rows on
        ''' the server, else the program's own texts (LocalizationResources, "Category.Key"). A
        ''' string found nowhere is returned as its key.
        ''' </summary>
        Public Function GetString(category As String, key As String, Optional fallBackToDefaultLanguage As Boolean = False) As String Implements ILocalizationService.GetString
            Dim k As String = MakeKey(category, key)
            Dim value As String = Nothing
            Dim code As String = CurrentCultureCode
            If GetCulture(code).TryGetValue(k, value) AndAlso Not String.IsNullOrEmpty(value) Then Return value
            Dim isDefault As Boolean = String.Equals(code, DefaultCultureCode, StringComparison.OrdinalIgnoreCase)
            If fallBackToDefaultLanguage AndAlso Not isDefault Then
                If GetCulture(DefaultCultureCode).TryGetValue(k, value) AndAlso Not String.IsNullOrEmpty(value) Then Return value
            End If
            If fallBackToDefaultLanguage OrElse isDefault Then
                value = LocalizationResources.ResourceManager.GetString(category & "." & key, CultureInfo.InvariantCulture)
                If Not String.IsNullOrEmpty(value) Then Return value
            End If
            Return key
        End Function

        ''' <summary>
        ''' "Category.Key" form.
        ''' </summary>
        Public Function GetString(fullKey As String) As String Implements ILocalizationService.GetString
            Dim dot As Integer = If(fullKey, "").IndexOf("."c)
            If dot < 0 Then Return GetString("Global", fullKey, True)
            Return GetString(fullKey.Substring(0, dot), fullKey.Substring(dot + 1), True)
        End Function

        ''' <summary>
        ''' String.Format of format with each argument a "Category.Key" full key, looked up first
        ''' (e.g. "{0}\{1}" with "Global.Admin", "Global.Users" gives the tree path "Admin\Users").
        ''' </summary>
        Public Function FormatLocalString(format As String, ParamArray fullKeys() As String) As String
            Dim values(fullKeys.Length - 1) As Object
            For i As Integer = 0 To fullKeys.Length - 1
                values(i) = GetString(fullKeys(i))
            Next
            Return String.Format(format, values)
        End Function

        ''' <summary>
        ''' The language packs installed on the server (languagepacks), the default language
        ''' always among them.
        ''' </summary>
        Public ReadOnly Property AvailableLanguagePacks As IEnumerable(Of CultureInfo)
            Get
                Return GetAvailableLanguagePacks(Settings)
            End Get
        End Property

        Public Function GetAvailableLanguagePacks(settings As IEvvaLinConnectionSettings) As IEnumerable(Of CultureInfo)
            Dim result As New List(Of CultureInfo)
            Try
                If settings IsNot Nothing AndAlso Not String.IsNullOrEmpty(settings.ServerName) Then
                    Using connection As IEvvaLinConnection = ConnectionFactory.CreateConnection(settings)
                        Using ds As DataSet = connection.ExecuteQuery("SELECT `CultureCode` FROM `languagepacks` ORDER BY `CultureCode`;")
                            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    Try
                                        result.Add(CultureInfo.GetCultureInfo(dr(0).ToString()))
                                    Catch ex As CultureNotFoundException
                                    End Try
                                Next
                            End If
                        End Using
                    End Using
                End If
            Catch ex As Exception
                If g_Logger IsNot Nothing Then g_Logger.LogEvent("Localization: unable to list the language packs: " & ex.Message, EventLogEntryType.Warning)
            End Try
            If Not result.Any(Function(c) c.Name.Equals(DefaultCultureCode, StringComparison.OrdinalIgnoreCase)) Then
                result.Insert(0, CultureInfo.GetCultureInfo(DefaultCultureCode))
            End If
            Return result
        End Function
    End Class
End Namespace
