Imports System.Runtime.InteropServices

''' <summary>
''' The native calls of the console. On Windows they go to user32, gdi32, kernel32 and advapi32;
''' elsewhere (Mono on Linux) each gives what its callers need from managed code: key state from
''' WinForms, screen DPI from GDI+, no token elevation, a console beep.
''' </summary>
Public NotInheritable Class LibWrap
    Private Sub New()
    End Sub

    Private Shared ReadOnly IsWindows As Boolean = Environment.OSVersion.Platform = PlatformID.Win32NT

    ''' <summary>
    ''' Stands for the desktop window and its device context where there is no Win32 handle.
    ''' </summary>
    Private Shared ReadOnly ScreenHandle As New IntPtr(-1)

#Region "Native"
    Private Class Native
        <DllImport("user32.dll")>
        Friend Shared Function GetAsyncKeyState(vKey As Integer) As Short
        End Function
        <DllImport("user32.dll")>
        Friend Shared Function GetDesktopWindow() As IntPtr
        End Function
        <DllImport("user32.dll")>
        Friend Shared Function GetWindowDC(hWnd As IntPtr) As IntPtr
        End Function
        <DllImport("user32.dll")>
        Friend Shared Function ReleaseDC(hWnd As IntPtr, hDC As IntPtr) As Integer
        End Function
        <DllImport("gdi32.dll")>
        Friend Shared Function GetDeviceCaps(hdc As IntPtr, nIndex As Integer) As Integer
        End Function
        <DllImport("user32.dll", EntryPoint:="SendMessageTimeoutA", CharSet:=CharSet.Ansi)>
        Friend Shared Function SendMessageTimeoutS(hWnd As Integer, msg As Integer, wParam As Integer, lParam As String, fuFlags As Integer, uTimeout As Integer, ByRef lpdwResult As Integer) As Integer
        End Function
        <DllImport("advapi32.dll", SetLastError:=True)>
        Friend Shared Function OpenProcessToken(processHandle As IntPtr, desiredAccess As Integer, ByRef tokenHandle As IntPtr) As Boolean
        End Function
        <DllImport("advapi32.dll", SetLastError:=True)>
        Friend Shared Function GetTokenInformation(tokenHandle As IntPtr, tokenInformationClass As Integer, tokenInformation As IntPtr, tokenInformationLength As Integer, ByRef returnLength As Integer) As Boolean
        End Function
        <DllImport("kernel32.dll", SetLastError:=True)>
        Friend Shared Function CloseHandle(handle As IntPtr) As Boolean
        End Function
        <DllImport("kernel32.dll")>
        Friend Shared Function Beep(frequency As Integer, duration As Integer) As Boolean
        End Function
        <DllImport("user32.dll")>
        Friend Shared Function SetParent(hWndChild As IntPtr, hWndNewParent As IntPtr) As IntPtr
        End Function
        <DllImport("user32.dll")>
        Friend Shared Function GetScrollInfo(hWnd As IntPtr, fnBar As Integer, ByRef lpsi As ScrollInfoStruct) As Boolean
        End Function
        <DllImport("shell32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
        Friend Shared Function ShellExecuteEx(ByRef lpExecInfo As SHELLEXECUTEINFO) As Boolean
        End Function
        <DllImport("user32.dll")>
        Friend Shared Function SetScrollInfo(hWnd As IntPtr, fnBar As Integer, ByRef lpsi As ScrollInfoStruct, fRedraw As Boolean) As Integer
        End Function
    End Class
#End Region

    ''' <summary>
    ''' Negative while the key is down (virtual key codes: 16 Shift, 17 Control, 18 Alt, 1/2 mouse).
    ''' </summary>
    Public Shared Function GetAsyncKeyState(vKey As Integer) As Short
        If IsWindows Then Return Native.GetAsyncKeyState(vKey)
        Dim down As Boolean
        Select Case vKey
            Case &H10, &HA0, &HA1
                down = (Control.ModifierKeys And Keys.Shift) = Keys.Shift
            Case &H11, &HA2, &HA3
                down = (Control.ModifierKeys And Keys.Control) = Keys.Control
            Case &H12, &HA4, &HA5
                down = (Control.ModifierKeys And Keys.Alt) = Keys.Alt
            Case &H1
                down = (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
            Case &H2
                down = (Control.MouseButtons And MouseButtons.Right) = MouseButtons.Right
            Case &H4
                down = (Control.MouseButtons And MouseButtons.Middle) = MouseButtons.Middle
        End Select
        Return If(down, CShort(&H8000S), 0S)
    End Function

    Public Shared Function GetDesktopWindow() As IntPtr
        If IsWindows Then Return Native.GetDesktopWindow()
        Return ScreenHandle
    End Function

    Public Shared Function GetWindowDC(hWnd As IntPtr) As IntPtr
        If IsWindows Then Return Native.GetWindowDC(hWnd)
        Return ScreenHandle
    End Function

    Public Shared Function ReleaseDC(hWnd As IntPtr, hDC As IntPtr) As Integer
        If IsWindows Then Return Native.ReleaseDC(hWnd, hDC)
        Return 1
    End Function

    ''' <summary>
    ''' Device capabilities; elsewhere than Windows only the screen DPI (LOGPIXELSX 88,
    ''' LOGPIXELSY 90) is known, from GDI+.
    ''' </summary>
    Public Shared Function GetDeviceCaps(hdc As IntPtr, nIndex As Integer) As Integer
        If IsWindows Then Return Native.GetDeviceCaps(hdc, nIndex)
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            Select Case nIndex
                Case 88
                    Return CInt(g.DpiX)
                Case 90
                    Return CInt(g.DpiY)
            End Select
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' Broadcasts a message (environment change); there is no one to tell elsewhere.
    ''' </summary>
    Public Shared Function SendMessageTimeoutS(hWnd As Integer, msg As Integer, wParam As Integer, lParam As String, fuFlags As Integer, uTimeout As Integer, ByRef lpdwResult As Integer) As Integer
        If IsWindows Then Return Native.SendMessageTimeoutS(hWnd, msg, wParam, lParam, fuFlags, uTimeout, lpdwResult)
        lpdwResult = 0
        Return 0
    End Function

    Public Shared Function OpenProcessToken(processHandle As IntPtr, desiredAccess As Integer, ByRef tokenHandle As IntPtr) As Boolean
        If IsWindows Then Return Native.OpenProcessToken(processHandle, desiredAccess, tokenHandle)
        tokenHandle = IntPtr.Zero
        Return False
    End Function

    ''' <summary>
    ''' Token information into the buffer; elsewhere nothing is returned (returnLength 0), so the
    ''' caller sees a process that is not elevated.
    ''' </summary>
    Public Shared Function GetTokenInformation(tokenHandle As IntPtr, tokenInformationClass As TOKEN_INFORMATION_CLASS, tokenInformation As Integer, tokenInformationLength As Integer, ByRef returnLength As Integer) As Boolean
        If IsWindows Then Return Native.GetTokenInformation(tokenHandle, CInt(tokenInformationClass), New IntPtr(tokenInformation), tokenInformationLength, returnLength)
        returnLength = 0
        Return False
    End Function

    Public Shared Function CloseHandle(handle As IntPtr) As Boolean
        If IsWindows Then Return Native.CloseHandle(handle)
        Return True
    End Function

    Public Shared Function Beep(frequency As Integer, duration As Integer) As Boolean
        If IsWindows Then Return Native.Beep(frequency, duration)
        Console.Beep()
        Return True
    End Function

    ''' <summary>
    ''' Moves a window into another; elsewhere the windows stay where they are (0).
    ''' </summary>
    Public Shared Function SetParent(hWndChild As IntPtr, hWndNewParent As IntPtr) As Integer
        If IsWindows Then Return Native.SetParent(hWndChild, hWndNewParent).ToInt32()
        Return 0
    End Function
    ''' <summary>
    ''' Scroll bar position of a window; elsewhere than Windows the vertical position of a list view
    ''' is its first visible row.
    ''' </summary>
    Public Shared Function GetScrollInfo(hWnd As IntPtr, bar As Integer, ByRef info As ScrollInfoStruct) As Boolean
        If IsWindows Then Return Native.GetScrollInfo(hWnd, bar, info)
        Dim lv As ListView = TryCast(Control.FromHandle(hWnd), ListView)
        info.nMin = 0
        info.nPos = 0
        If lv Is Nothing OrElse bar <> ScrollBarDirection.SB_VERT Then Return False
        info.nMax = Math.Max(0, lv.Items.Count - 1)
        If lv.TopItem IsNot Nothing Then info.nPos = lv.TopItem.Index
        Return True
    End Function

    Public Shared Function SetScrollInfo(hWnd As IntPtr, bar As Integer, ByRef info As ScrollInfoStruct, redraw As Boolean) As Integer
        If IsWindows Then Return Native.SetScrollInfo(hWnd, bar, info, redraw)
        Dim lv As ListView = TryCast(Control.FromHandle(hWnd), ListView)
        If lv Is Nothing OrElse bar <> ScrollBarDirection.SB_VERT OrElse info.nPos < 0 OrElse info.nPos >= lv.Items.Count Then Return 0
        lv.TopItem = lv.Items(info.nPos)
        Return info.nPos
    End Function

    ''' <summary>
    ''' The position of a window's scroll bar (bar: ScrollBarDirection), through GetScrollInfo.
    ''' </summary>
    Public Shared Function GetScrollPos(hWnd As IntPtr, bar As Integer) As Integer
        Dim info As New ScrollInfoStruct With {.fMask = ScrollInfoMask.SIF_POS}
        info.cbSize = Marshal.SizeOf(info)
        If GetScrollInfo(hWnd, bar, info) Then Return info.nPos
        Return 0
    End Function

    ''' <summary>
    ''' Opens a file with its verb (open, edit, print, properties, openas); elsewhere than Windows
    ''' the desktop opens it (the verb's own dialogs are Windows'). Not 0 when it was started.
    ''' </summary>
    Public Shared Function ShellExecuteEX(ByRef info As SHELLEXECUTEINFO) As Integer
        If IsWindows Then Return If(Native.ShellExecuteEx(info), 1, 0)
        Try
            Dim psi As New ProcessStartInfo(info.lpFile) With {.UseShellExecute = True}
            If Not String.IsNullOrEmpty(info.lpParameters) Then psi.Arguments = info.lpParameters
            If Not String.IsNullOrEmpty(info.lpDirectory) Then psi.WorkingDirectory = info.lpDirectory
            Process.Start(psi)
            Return 1
        Catch ex As Exception
            LogEvent("ShellExecuteEX " & info.lpFile & ": " & ex.Message)
            Return 0
        End Try
    End Function
End Class

<StructLayout(LayoutKind.Sequential)>
Public Structure ScrollInfoStruct
    Public cbSize As Integer
    Public fMask As Integer
    Public nMin As Integer
    Public nMax As Integer
    Public nPage As Integer
    Public nPos As Integer
    Public nTrackPos As Integer
End Structure

Public Enum ScrollInfoMask
    SIF_RANGE = &H1
    SIF_PAGE = &H2
    SIF_POS = &H4
    SIF_DISABLENOSCROLL = &H8
    SIF_TRACKPOS = &H10
    SIF_ALL = SIF_RANGE Or SIF_PAGE Or SIF_POS Or SIF_TRACKPOS
End Enum

Public Enum ScrollBarDirection
    SB_HORZ = 0
    SB_VERT = 1
    SB_CTL = 2
    SB_BOTH = 3
End Enum

''' <summary>
''' The scroll bar constants under their Win32 names.
''' </summary>
Public Module ScrollBarConstants
    Public Const SB_HORZ As Integer = ScrollBarDirection.SB_HORZ
    Public Const SB_VERT As Integer = ScrollBarDirection.SB_VERT
    Public Const SIF_POS As Integer = ScrollInfoMask.SIF_POS
    Public Const SIF_ALL As Integer = ScrollInfoMask.SIF_ALL
End Module

Public Structure TOKEN_ELEVATION
    Public TokenIsElevated As Integer
End Structure

Public Enum TOKEN_INFORMATION_CLASS
    TokenUser = 1
    TokenGroups
    TokenPrivileges
    TokenOwner
    TokenPrimaryGroup
    TokenDefaultDacl
    TokenSource
    TokenType
    TokenImpersonationLevel
    TokenStatistics
    TokenRestrictedSids
    TokenSessionId
    TokenGroupsAndPrivileges
    TokenSessionReference
    TokenSandBoxInert
    TokenAuditPolicy
    TokenOrigin
    TokenElevationType
    TokenLinkedToken
    TokenElevation
End Enum

Public Enum AccessToken
    TOKEN_ASSIGN_PRIMARY = &H1
    TOKEN_DUPLICATE = &H2
    TOKEN_IMPERSONATE = &H4
    TOKEN_QUERY = &H8
    TOKEN_QUERY_SOURCE = &H10
    TOKEN_ADJUST_PRIVILEGES = &H20
    TOKEN_ADJUST_GROUPS = &H40
    TOKEN_ADJUST_DEFAULT = &H80
End Enum


''' <summary>
''' The Win32 SHELLEXECUTEINFO that LibWrap.ShellExecuteEX takes.
''' </summary>
<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
Public Structure SHELLEXECUTEINFO
    Public cbSize As Integer
    Public fMask As Integer
    Public hwnd As IntPtr
    <MarshalAs(UnmanagedType.LPTStr)> Public lpVerb As String
    <MarshalAs(UnmanagedType.LPTStr)> Public lpFile As String
    <MarshalAs(UnmanagedType.LPTStr)> Public lpParameters As String
    <MarshalAs(UnmanagedType.LPTStr)> Public lpDirectory As String
    Public nShow As Integer
    Public hInstApp As IntPtr
    Public lpIDList As IntPtr
    <MarshalAs(UnmanagedType.LPTStr)> Public lpClass As String
    Public hkeyClass As IntPtr
    Public dwHotKey As Integer
    Public hIcon As IntPtr
    Public hProcess As IntPtr
End Structure
