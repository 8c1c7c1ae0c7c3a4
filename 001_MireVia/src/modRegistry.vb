Imports Microsoft.Win32

''' <summary>
''' Registry values addressed as "HIVE\path:name" (read) and "HIVE\path:name:value" (write).
''' </summary>
Module modRegistry

    Private Function HiveKey(path As String, ByRef subPath As String) As RegistryKey
        Dim slash As Integer = path.IndexOf("\"c)
        Dim hive As String = If(slash < 0, path, path.Substring(0, slash)).ToUpperInvariant()
        subPath = If(slash < 0, "", path.Substring(slash + 1))
        Select Case hive
            Case "HKLM", "HKEY_LOCAL_MACHINE"
                Return Registry.LocalMachine
            Case "HKCR", "HKEY_CLASSES_ROOT"
                Return Registry.ClassesRoot
            Case "HKU", "HKEY_USERS"
                Return Registry.Users
            Case Else
                Return Registry.CurrentUser
        End Select
    End Function

    ''' <summary>
    ''' The value of "HIVE\path:name" as text; "" when it isn't set.
    ''' </summary>
    Public Function RegRead(address As String) As String
        Dim parts As String() = address.Split(":"c)
        If parts.Length < 2 Then Return ""
        Dim subPath As String = ""
        Dim root As RegistryKey = HiveKey(parts(0), subPath)
        Using key As RegistryKey = root.OpenSubKey(subPath, False)
            If key Is Nothing Then Return ""
            Return Convert.ToString(key.GetValue(parts(1), ""))
        End Using
    End Function

    ''' <summary>
    ''' Writes "HIVE\path:name:value" (kind 0 text, 1 number).
    ''' </summary>
    Public Sub RegWrite(address As String, kind As Integer)
        Dim parts As String() = address.Split({":"c}, 3)
        If parts.Length < 3 Then Return
        Dim subPath As String = ""
        Dim root As RegistryKey = HiveKey(parts(0), subPath)
        Using key As RegistryKey = root.CreateSubKey(subPath)
            If kind = 1 Then
                key.SetValue(parts(1), CInt(Val(parts(2))), RegistryValueKind.DWord)
            Else
                key.SetValue(parts(1), parts(2))
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Replaces each registry reference "@HIVE\path:name@" in a command line with the value
    ''' (RegRead).
    ''' </summary>
    Public Function RegReplace(text As String) As String
        If String.IsNullOrEmpty(text) Then Return If(text, "")
        Return System.Text.RegularExpressions.Regex.Replace(text, "@((HKLM|HKCU|HKCR|HKU|HKEY_[A-Z_]+)\\[^@:]*:[^@]*)@",
                                                            Function(m) RegRead(m.Groups(1).Value), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
End Module
