' Caches settings read from the patchmanagersettings table behind one lazily created instance. The
' first lookup, or an explicit reload, runs a single query for the current user's rows and the
' shared rows with user id 0. It builds a map from upper-cased setting name to user id to value. A
' one-slot semaphore keeps loading and reading from overlapping. Lookups prefer the given user id
' and fall back to user id 0.
Imports EvvaLin.Interfaces

Public Class PatchManagerSettingsRepository
    Private Settings As Dictionary(Of String, Dictionary(Of Integer, String))
    ''' <summary>
    ''' A semaphore is used rather than SyncLock because the guarded code awaits, and SyncLock
    ''' cannot contain Await.
    ''' </summary>
    Private ReadOnly settingsLock As New System.Threading.SemaphoreSlim(1, 1)

    ''' <summary>
    ''' ExecutionAndPublication lets only one thread run the factory, so racing callers of Instance
    ''' share one repository.
    ''' </summary>
    Private Shared ReadOnly _instance As New Lazy(Of PatchManagerSettingsRepository)(
        Function() As PatchManagerSettingsRepository
            Return New PatchManagerSettingsRepository()
        End Function,
        System.Threading.LazyThreadSafetyMode.ExecutionAndPublication)

    ''' <summary>
    ''' Private so the only way to get a repository is through Instance.
    ''' </summary>
    Private Sub New()

    End Sub

    Public Shared ReadOnly Property Instance() As PatchManagerSettingsRepository
        Get
            Return _instance.Value
        End Get
    End Property

    Public Function GetSettingValue(settingName As String, Optional ByVal userId As Integer = 0) As String
        ' Blocks on the async version, running it on a thread-pool thread so its continuations do
        ' not need the caller's context; failures arrive wrapped in AggregateException from
        ' Result.
        Return Task.Run(Async Function() Await GetSettingValueAsync(settingName, userId)).Result
    End Function

    Public Async Function GetSettingValueAsync(settingName As String, Optional ByVal userId As Integer = 0) As Task(Of System.String)
        ' Names are stored upper-cased when loaded, so lookups ignore case.
        settingName = settingName.ToUpperInvariant
        Await settingsLock.WaitAsync().ConfigureAwait(False)
        Try
            ' The first call loads the cache. A failed load leaves nothing cached, so the next
            ' call loads again.
            If Settings Is Nothing Then
                Settings = Await GetSettings()
            End If

            If Settings IsNot Nothing AndAlso Settings.Keys.Contains(settingName) Then
                Dim value = String.Empty
                ' For example, user 7 with no row for a name falls back to the user-0 row. If
                ' neither exists, TryGetValue leaves value as Nothing, and that is returned.
                If Not Settings(settingName).TryGetValue(userId, value) Then
                    Settings(settingName).TryGetValue(0, value)
                End If
                Return value
            Else
                Return Nothing
            End If
        Finally
            settingsLock.Release()
        End Try
    End Function

    Public Async Function ReloadSettingsAsync() As Task
        Await settingsLock.WaitAsync().ConfigureAwait(False)
        Try
            ' Replaces the cache wholesale. A failed load stores Nothing, so the next lookup tries
            ' to load again.
            Settings = Await GetSettings()
        Finally
            settingsLock.Release()
        End Try
    End Function

    Private Async Function GetSettings() As Task(Of Dictionary(Of String, Dictionary(Of Integer, String)))
        ' Rows are chosen by the logged-in user from g_Permissions, not by the userId passed to
        ' lookups, so lookups for any other id can only find user-0 rows.
        Dim command = "SELECT `Name`, `Userid`,`Value` FROM patchmanagersettings WHERE UserId=@userid or UserId=0;"
        Dim parameters = New List(Of IQueryParameter)
        parameters.Add(New QueryParameter("@userid", g_Permissions.User.UserID.ToString()))

        Dim query = New ParameterizedQuery With {
            .Query = command,
            .Parameters = parameters
        }

        Dim dictionary = New Dictionary(Of String, Dictionary(Of Integer, String))
        Try
            Using connection As EvvaLinCommon.IEvvaLinConnection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
                Using dataset = Await connection.ExecuteQueryAsync(query).ConfigureAwait(False)
                    ' datatable to dictionary
                    If dataset IsNot Nothing AndAlso dataset.Tables(0).Rows.Count > 0 Then
                        For Each settingRow As DataRow In dataset.Tables(0).Rows
                            Dim settingName = settingRow(0).ToString().ToUpperInvariant()
                            Dim dbUserId = Integer.Parse(settingRow(1).ToString())
                            Dim dbValue = settingRow(2).ToString()

                            If Not dictionary.Keys.Contains(settingName) Then
                                dictionary.Add(settingName, New Dictionary(Of Integer, String)())
                            End If

                            ' A repeated name and user id pair overwrites the earlier value, so
                            ' the last row returned wins.
                            If Not dictionary(settingName).Keys.Contains(dbUserId) Then
                                dictionary(settingName).Add(dbUserId, dbValue)
                            Else
                                dictionary(settingName)(dbUserId) = dbValue
                            End If
                        Next
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' Any failure, including a non-numeric user id, is logged, and Nothing is
            ' returned.
            g_Logger.LogException(ex, Nothing)
            Return Nothing
        End Try

        Return dictionary
    End Function
End Class
