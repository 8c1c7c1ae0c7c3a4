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

#Region "Device contexts, adapters, telephony, window flashing, file search"
    Private Class NativeMore
        <DllImport("user32.dll")>
        Friend Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
        End Function
        <DllImport("gdi32.dll")>
        Friend Shared Function CreateCompatibleDC(hDC As IntPtr) As IntPtr
        End Function
        <DllImport("gdi32.dll")>
        Friend Shared Function CreateCompatibleBitmap(hDC As IntPtr, width As Integer, height As Integer) As IntPtr
        End Function
        <DllImport("gdi32.dll")>
        Friend Shared Function SelectObject(hDC As IntPtr, hObject As IntPtr) As IntPtr
        End Function
        <DllImport("gdi32.dll")>
        Friend Shared Function BitBlt(hDest As IntPtr, x As Integer, y As Integer, width As Integer, height As Integer, hSrc As IntPtr, xSrc As Integer, ySrc As Integer, rop As Integer) As Boolean
        End Function
        <DllImport("gdi32.dll")>
        Friend Shared Function DeleteDC(hDC As IntPtr) As Boolean
        End Function
        <DllImport("gdi32.dll")>
        Friend Shared Function DeleteObject(hObject As IntPtr) As Boolean
        End Function
        <DllImport("iphlpapi.dll")>
        Friend Shared Function GetAdaptersInfo(buffer As Byte(), ByRef size As Integer) As Integer
        End Function
        <DllImport("tapi32.dll", CharSet:=CharSet.Ansi)>
        Friend Shared Function tapiRequestMakeCall(destAddress As String, appName As String, calledParty As String, comment As String) As Integer
        End Function
        <DllImport("user32.dll")>
        Friend Shared Function FlashWindowEx(ByRef info As FlashWInfo) As Boolean
        End Function
    End Class

    ''' <summary>
    ''' A memory device context like the given one (0 elsewhere than Windows, where there are no
    ''' GDI device contexts: the callers' bitmap copies then come to nothing).
    ''' </summary>
    Public Shared Function CreateCompatibleDC(hDC As IntPtr) As IntPtr
        If IsWindows Then Return NativeMore.CreateCompatibleDC(hDC)
        Return IntPtr.Zero
    End Function

    Public Shared Function CreateCompatibleBitmap(hDC As IntPtr, width As Integer, height As Integer) As IntPtr
        If IsWindows Then Return NativeMore.CreateCompatibleBitmap(hDC, width, height)
        Return IntPtr.Zero
    End Function

    Public Shared Function SelectObject(hDC As IntPtr, hObject As IntPtr) As IntPtr
        If IsWindows Then Return NativeMore.SelectObject(hDC, hObject)
        Return IntPtr.Zero
    End Function

    Public Shared Function BitBlt(hDest As IntPtr, x As Integer, y As Integer, width As Integer, height As Integer, hSrc As IntPtr, xSrc As Integer, ySrc As Integer, rop As Integer) As Boolean
        If IsWindows Then Return NativeMore.BitBlt(hDest, x, y, width, height, hSrc, xSrc, ySrc, rop)
        Return False
    End Function

    Public Shared Function DeleteDC(hDC As IntPtr) As Boolean
        If IsWindows Then Return NativeMore.DeleteDC(hDC)
        Return hDC = IntPtr.Zero
    End Function

    ''' <summary>
    ''' Frees the icon handle that Bitmap.GetHicon made (on Windows; elsewhere there is no user32
    ''' to free it with, and the call does nothing).
    ''' </summary>
    Public Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
        If IsWindows Then Return NativeMore.DestroyIcon(hIcon)
        Return False
    End Function

    Public Shared Function DeleteObject(hObject As IntPtr) As Boolean
        If IsWindows Then Return NativeMore.DeleteObject(hObject)
        Return hObject = IntPtr.Zero
    End Function

    ''' <summary>
    ''' The network adapters as a chain of IP_ADAPTER_INFO (0, or 111 with the size needed when
    ''' the buffer is missing or too small). Elsewhere than Windows the chain is built from the
    ''' machine's network interfaces: one adapter holding the first IPv4 address that is up and
    ''' not the loopback (a single entry, as the chain's pointers are not followed there).
    ''' </summary>
    Public Shared Function GetAdaptersInfo(buffer As Byte(), ByRef size As Integer) As Integer
        If IsWindows Then Return NativeMore.GetAdaptersInfo(buffer, size)
        Dim info As New IPAdapterInfo With {.AdapterName = "", .Description = "", .Address = New Byte(7) {}}
        Dim needed As Integer = Marshal.SizeOf(info)
        If buffer Is Nothing OrElse buffer.Length < needed OrElse size < needed Then
            size = needed
            Return 111
        End If
        For Each nic As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus <> Net.NetworkInformation.OperationalStatus.Up OrElse nic.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Loopback Then Continue For
            For Each address As Net.NetworkInformation.UnicastIPAddressInformation In nic.GetIPProperties().UnicastAddresses
                If address.Address.AddressFamily <> Net.Sockets.AddressFamily.InterNetwork Then Continue For
                info.AdapterName = nic.Id
                info.Description = nic.Description
                info.Index = nic.GetIPProperties().GetIPv4Properties().Index
                Dim mac As Byte() = nic.GetPhysicalAddress().GetAddressBytes()
                info.AddressLength = Math.Min(mac.Length, 8)
                Array.Copy(mac, info.Address, info.AddressLength)
                info.IPAddressList = New IPAddrString With {.IPAddressString = address.Address.ToString(), .IPMaskString = If(address.IPv4Mask Is Nothing, "", address.IPv4Mask.ToString())}
                Exit For
            Next
            If info.IPAddressList.IPAddressString IsNot Nothing Then Exit For
        Next
        If info.IPAddressList.IPAddressString Is Nothing Then info.IPAddressList = New IPAddrString With {.IPAddressString = "0.0.0.0", .IPMaskString = "0.0.0.0"}
        Dim handle As GCHandle = GCHandle.Alloc(buffer, GCHandleType.Pinned)
        Try
            Marshal.StructureToPtr(info, handle.AddrOfPinnedObject(), False)
        Finally
            handle.Free()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The adapter at the start of a GetAdaptersInfo buffer (len: the size of the structure).
    ''' </summary>
    Public Shared Sub CopyMemoryIPAdapterInfo(ByRef dest As IPAdapterInfo, src As Byte(), len As Integer)
        Dim handle As GCHandle = GCHandle.Alloc(src, GCHandleType.Pinned)
        Try
            dest = DirectCast(Marshal.PtrToStructure(handle.AddrOfPinnedObject(), GetType(IPAdapterInfo)), IPAdapterInfo)
        Finally
            handle.Free()
        End Try
    End Sub

    ''' <summary>
    ''' The adapter a chain pointer (IPAdapterInfo.NextPointer) points to.
    ''' </summary>
    Public Shared Sub CopyMemoryIPAdapterInfoP(ByRef dest As IPAdapterInfo, src As IntPtr, len As Integer)
        dest = DirectCast(Marshal.PtrToStructure(src, GetType(IPAdapterInfo)), IPAdapterInfo)
    End Sub

    ''' <summary>
    ''' The address entry a chain pointer (IPAddrString.NextPointer) points to.
    ''' </summary>
    Public Shared Sub CopyMemoryIPAddrString(ByRef dest As IPAddrString, src As IntPtr, len As Integer)
        dest = DirectCast(Marshal.PtrToStructure(src, GetType(IPAddrString)), IPAddrString)
    End Sub

    ''' <summary>
    ''' Asks the telephony application to dial a number (0 when the request was taken). There is
    ''' no telephony elsewhere than Windows: the request is logged and refused
    ''' (TAPIERR_NOREQUESTRECIPIENT, -2).
    ''' </summary>
    Public Shared Function tapiRequestMakeCall(number As String, appName As String, calledParty As String, comment As String) As Integer
        If IsWindows Then Return NativeMore.tapiRequestMakeCall(number, appName, calledParty, comment)
        LogEvent("Telephony is not available here; not dialed: " & number)
        Return -2
    End Function

    ''' <summary>
    ''' Flashes a window to draw the user's eye; elsewhere than Windows the window is brought to
    ''' the front instead (False: it was not flashed).
    ''' </summary>
    Public Shared Function FlashWindowEx(ByRef info As FlashWInfo) As Boolean
        If IsWindows Then Return NativeMore.FlashWindowEx(info)
        Dim form As Form = TryCast(Control.FromHandle(info.hwnd), Form)
        If form IsNot Nothing AndAlso Not form.IsDisposed Then
            If form.WindowState = FormWindowState.Minimized Then form.WindowState = FormWindowState.Normal
            form.BringToFront()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Searches for a file as SearchPath does: in path when it is given, else in the program's
    ''' folder, the current folder, the system folder and the folders of PATH; extension is added
    ''' when the name has none. The full name goes to buffer; the result is its length (0: not
    ''' found, or the length needed when it is longer than bufferLength).
    ''' </summary>
    Public Shared Function SearchPath(path As String, fileName As String, extension As String, bufferLength As Integer, ByRef buffer As String, filePart As Integer) As Integer
        If String.IsNullOrEmpty(fileName) Then Return 0
        Dim name As String = fileName
        If Not String.IsNullOrEmpty(extension) AndAlso IO.Path.GetExtension(name) = "" Then name &= extension
        Dim folders As New List(Of String)
        If Not String.IsNullOrEmpty(path) Then
            folders.AddRange(path.Split(IO.Path.PathSeparator))
        Else
            folders.Add(Application.StartupPath)
            folders.Add(Environment.CurrentDirectory)
            folders.Add(Environment.SystemDirectory)
            folders.AddRange(If(Environment.GetEnvironmentVariable("PATH"), "").Split(IO.Path.PathSeparator))
        End If
        For Each folder As String In folders
            If String.IsNullOrEmpty(folder) Then Continue For
            Dim full As String = IO.Path.Combine(folder, name)
            If IO.File.Exists(full) Then
                full = IO.Path.GetFullPath(full)
                If full.Length >= bufferLength Then Return full.Length + 1
                buffer = full
                Return full.Length
            End If
        Next
        Return 0
    End Function
#End Region
End Class

''' <summary>
''' FLASHWINFO: the window to flash (hwnd), what to flash (dwFlags: 1 caption, 2 taskbar button,
''' 3 both), how often (uCount) and at what rate (dwTimeout, ms; 0 the cursor's rate).
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Public Structure FlashWInfo
    Public cbSize As Integer
    Public hwnd As IntPtr
    Public dwFlags As Integer
    Public uCount As Integer
    Public dwTimeout As Integer
End Structure

''' <summary>
''' IP_ADDR_STRING: one address of an adapter and the pointer to the next.
''' </summary>
<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
Public Structure IPAddrString
    Public NextPointer As IntPtr
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)>
    Public IPAddressString As String
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)>
    Public IPMaskString As String
    Public Context As Integer
End Structure

''' <summary>
''' IP_ADAPTER_INFO: one network adapter of GetAdaptersInfo and the pointer to the next.
''' </summary>
<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
Public Structure IPAdapterInfo
    Public NextPointer As IntPtr
    Public ComboIndex As Integer
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
    Public AdapterName As String
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)>
    Public Description As String
    Public AddressLength As Integer
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)>
    Public Address As Byte()
    Public Index As Integer
    Public Type As Integer
    Public DhcpEnabled As Integer
    Public CurrentIPAddress As IntPtr
    Public IPAddressList As IPAddrString
    Public GatewayList As IPAddrString
    Public DhcpServer As IPAddrString
    Public HaveWins As Boolean
    Public PrimaryWinsServer As IPAddrString
    Public SecondaryWinsServer As IPAddrString
    Public LeaseObtained As IntPtr
    Public LeaseExpires As IntPtr
End Structure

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
