Public Class clsWinControl
    Private m_WindowList As Hashtable
    Public Property List As Hashtable
        Get
            Return m_WindowList
        End Get
        Set(value As Hashtable)
            m_WindowList = value
        End Set
    End Property


    Public Sub New()

        m_WindowList = New Hashtable

    End Sub
    Public Sub CloseAll()

    End Sub
    Public Sub RekeyForm(argForm As Form, argNewKey As String)
        Try
            ' Works on the g_OpenWindows registry rather than this instance's table. A form whose
            ' Tag is Nothing throws here, is logged, and nothing changes.
            ' A new key already held by another window is logged and nothing changes.
            If g_OpenWindows.List.ContainsKey(argNewKey) AndAlso g_OpenWindows.List(argNewKey) IsNot argForm Then
                LogEvent("Error Rekeying form: key already in use: " & argNewKey)
                Exit Sub
            End If
            If g_OpenWindows.List.ContainsKey(argForm.Tag.ToString()) Then
                g_OpenWindows.List.Remove(argForm.Tag.ToString())
            End If
            ' Hashtable.Add throws if argNewKey is still present. The old key has then already
            ' been removed, and the Tag keeps its old value.
            g_OpenWindows.List.Add(argNewKey, argForm)
            ' Updated only after Add succeeds, so the Tag stays equal to the key the form is
            ' stored under.
            argForm.Tag = argNewKey
        Catch ex As Exception
            LogEvent("Error Rekeying form:" & ex.Message)
        End Try

    End Sub
    Public Function AnyFormsRequiringSave() As Boolean
        Try
            ' Entries that don't implement IEvvaLinWindowInformation are skipped. Any error is
            ' logged and the result is False.
            For Each s As Object In m_WindowList.Values
                If TypeOf s Is EvvaLin.Interfaces.IEvvaLinWindowInformation Then
                    Dim windowinfo As EvvaLin.Interfaces.IEvvaLinWindowInformation = DirectCast(s, EvvaLin.Interfaces.IEvvaLinWindowInformation)
                    If windowinfo.AttentionRequired Then
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            LogEvent("Error in AnyFormsRequiringSave(): " & ex.Message)
        End Try
        Return False
    End Function
    Public Function GetListOfUnsavedWindows() As List(Of String)
        Dim windowNames As New List(Of String)
        Try
            ' On an error, the names gathered so far are returned. The result is never Nothing.
            For Each s As Object In m_WindowList.Values
                If TypeOf s Is EvvaLin.Interfaces.IEvvaLinWindowInformation Then
                    Dim windowinfo As EvvaLin.Interfaces.IEvvaLinWindowInformation = DirectCast(s, EvvaLin.Interfaces.IEvvaLinWindowInformation)
                    If windowinfo.AttentionRequired Then
                        windowNames.Add(windowinfo.WindowName)
                    End If
                End If

            Next
        Catch ex As Exception
            LogEvent("Error in GetListOfUnsavedWindows(): " & ex.Message)
        End Try
        Return windowNames
    End Function

    ''' <summary>
    ''' Brings a WPF window to the front: a minimized window is restored, then activated and given
    ''' the focus.
    ''' </summary>
    Public Shared Sub BringWindowToFront(wnd As System.Windows.Window)
        If wnd Is Nothing Then Exit Sub
        If wnd.WindowState = System.Windows.WindowState.Minimized Then wnd.WindowState = System.Windows.WindowState.Normal
        wnd.Activate()
        wnd.Focus()
    End Sub

End Class

    Public Class UPNPPortMapping
        Public Enabled As Boolean
        Public Description As String
        Public Protocol As String
        Public ExternalPort As String
        Public RemoteHost As String
        Public InternalPort As String
        Public InternalIP As String

        Public Sub New(mEnabled As Boolean, mDescription As String, mProtocol As String, mExternalPort As String, mRemoteHost As String, mInternalPort As String, mInternalIP As String)
            Enabled = mEnabled
            Description = mDescription
            Protocol = mProtocol
            ExternalPort = mExternalPort
            RemoteHost = mRemoteHost
            InternalPort = mInternalPort
            InternalIP = mInternalIP
        End Sub
    End Class
