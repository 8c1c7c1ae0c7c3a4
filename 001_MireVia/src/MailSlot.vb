''' <summary>
''' Wraps the Win32 mailslot calls from kernel32, passing handles as Integer. A receiver creates a
''' slot and polls it, while a sender opens an existing slot by name, such as ServerAddress, and
''' writes strings to it. Either side then closes its handle. Reads never block: they report an
''' error, no message, or one whole message, and writes throw when the system call fails or writes
''' short.
''' </summary>
Module MailSlot
    Public Const ServerAddress As String = "\\.\mailslot\EvvaLin\Client"

    Private Const MAILSLOT_NO_MESSAGE As Integer = -1
    Private Const MAILSLOT_WAIT_FOREVER As Integer = -1
    Private Const INVALID_HANDLE_VALUE As Integer = -1
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const GENERIC_READ As Integer = &H80000000
    Private Const FILE_SHARE_READ As Integer = &H1
    Private Const FILE_SHARE_WRITE = &H2
    Private Const OPEN_EXISTING As Integer = 3
    Private Const FILE_ATTRIBUTE_NORMAL As Integer = &H80

    Private Declare Function GetMailslotInfo Lib "kernel32" (ByVal hMailslot As Integer, ByRef lpMaxMessageSize As Integer, ByRef lpNextSize As Integer, ByRef lpMessageCount As Integer, ByRef lpReadTimeout As Integer) As Integer
    Private Declare Function SetMailslotInfo Lib "kernel32" (ByVal hMailslot As Integer, ByVal lReadTimeout As Integer) As Integer
    Private Declare Function CreateMailslot Lib "kernel32" Alias "CreateMailslotA" (ByVal lpName As String, ByVal nMaxMessageSize As Integer, ByVal lReadTimeout As Integer, ByVal Zero As Integer) As Integer
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal Zero As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    Private Declare Function WriteFileSimple Lib "kernel32" Alias "WriteFile" (ByVal hFile As Integer, ByVal lpBuffer As String, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal Zero As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function ReadFileSimple Lib "kernel32" Alias "ReadFile" (ByVal hFile As Integer, ByVal lpBuffer As String, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal Zero As Integer) As Integer

    Public Function Create(Name As String) As Integer
        ' A maximum size of 0 allows messages of any size, and a read timeout of 0 makes reads
        ' return at once when the slot is empty. On failure the result is INVALID_HANDLE_VALUE,
        ' and callers must check for it.
        Return CreateMailslot(Name, 0, 0, 0)
    End Function

    Public Function Open(Name As String) As Integer
        ' OPEN_EXISTING means the slot must already have been created, otherwise the result is -1.
        Return CreateFile(Name, GENERIC_WRITE, FILE_SHARE_READ, 0, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)
    End Function

    Public Sub Close(hSlot As Integer)
        Call CloseHandle(hSlot)
    End Sub

    Public Function Read(hSlot As Integer) As String
        Dim hFile As Integer = hSlot
        Dim lNumberOfBytesToRead As Integer
        Dim lNumberOfBytesRead As Integer
        Dim lpBuffer As String
        Dim X As Integer
        Dim lpMaxMessageSize As Integer = 0
        Dim lpMessageCount As Integer
        Dim lpReadTimeout As Integer = 0
        Dim lpNextSize As Integer
        ' lpNextSize receives the size of the next waiting message. A zero result means the call
        ' failed and gives Nothing, while no waiting message gives "".
        X = GetMailslotInfo(hFile, lpMaxMessageSize, lpNextSize, lpMessageCount, lpReadTimeout)
        If X = 0 Then Return Nothing
        If lpNextSize = MAILSLOT_NO_MESSAGE Then Return ""
        lNumberOfBytesToRead = lpNextSize
        ' The buffer holds one character more than the message.
        lpBuffer = New String(" "c, lpNextSize + 1)
        X = ReadFileSimple(hSlot, lpBuffer, lNumberOfBytesToRead, _
                      lNumberOfBytesRead, 0)
        If X = 0 Then Return ""
        ' A short read is reported the same way as an empty slot.
        If lNumberOfBytesRead <> lNumberOfBytesToRead Then Return ""
        Return lpBuffer
    End Function

    Public Sub write(hslot As Integer, Text As String)
        ' The extra byte covers the terminator added when the string is marshalled as ANSI. For
        ' example, "abc" asks for 4 bytes.
        Dim NumberOfBytesToWrite As Integer = Text.Length + 1
        Dim NumberOfBytesWritten As Integer
        Dim X As Integer

        X = WriteFileSimple(hslot, Text, NumberOfBytesToWrite, _
          NumberOfBytesWritten, 0)
        If X = 0 Then
            ' The exception is built from the last Win32 error code.
            Throw New System.ComponentModel.Win32Exception()
        Else
            If NumberOfBytesWritten <> NumberOfBytesToWrite Then Throw New System.IO.IOException("Mailslot write incomplete.")
        End If
    End Sub
End Module
