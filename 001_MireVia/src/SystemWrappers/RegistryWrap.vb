Imports Microsoft.Win32

Namespace SystemWrappers
    ''' <summary>
    ''' One registry key, behind an interface so that callers can be given another store.
    ''' </summary>
    Public Interface IRegistryKeyWrap
        Function GetValue(name As String, Optional defaultValue As Object = Nothing) As Object
        Sub SetValue(name As String, value As Object)
    End Interface

    Public Class RegistryKeyWrap
        Implements IRegistryKeyWrap

        Private ReadOnly m_Key As RegistryKey

        Public Sub New(key As RegistryKey)
            m_Key = key
        End Sub

        Public Function GetValue(name As String, Optional defaultValue As Object = Nothing) As Object Implements IRegistryKeyWrap.GetValue
            Return m_Key.GetValue(name, defaultValue)
        End Function

        Public Sub SetValue(name As String, value As Object) Implements IRegistryKeyWrap.SetValue
            m_Key.SetValue(name, value)
        End Sub
    End Class

    ''' <summary>
    ''' The current user's registry, opened by path below HKEY_CURRENT_USER.
    ''' </summary>
    Public Interface IRegistryWrap
        Function OpenCurrentUserKey(path As String, writable As Boolean) As IRegistryKeyWrap
    End Interface

    Public Class RegistryWrap
        Implements IRegistryWrap

        ''' <summary>
        ''' The key, created when writable and missing; Nothing when it is missing and only read.
        ''' </summary>
        Public Function OpenCurrentUserKey(path As String, writable As Boolean) As IRegistryKeyWrap Implements IRegistryWrap.OpenCurrentUserKey
            Dim key As RegistryKey = If(writable, Registry.CurrentUser.CreateSubKey(path), Registry.CurrentUser.OpenSubKey(path, False))
            If key Is Nothing Then Return Nothing
            Return New RegistryKeyWrap(key)
        End Function
    End Class
End Namespace
