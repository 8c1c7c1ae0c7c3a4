Imports System.Runtime.InteropServices

Namespace Interfaces.Types
    ''' <summary>
    ''' The Win32 SCROLLINFO structure (GetScrollInfo / SetScrollInfo).
    ''' </summary>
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

    ''' <summary>
    ''' SCROLLINFO.fMask flags.
    ''' </summary>
    <Flags>
    Public Enum ScrollInfoMask
        SIF_RANGE = &H1
        SIF_PAGE = &H2
        SIF_POS = &H4
        SIF_DISABLENOSCROLL = &H8
        SIF_TRACKPOS = &H10
        SIF_ALL = SIF_RANGE Or SIF_PAGE Or SIF_POS Or SIF_TRACKPOS
    End Enum

    ''' <summary>
    ''' The scroll bar GetScrollInfo reads.
    ''' </summary>
    Public Enum ScrollBarDirection
        SB_HORZ = 0
        SB_VERT = 1
        SB_CTL = 2
        SB_BOTH = 3
    End Enum
End Namespace
