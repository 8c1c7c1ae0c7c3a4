' Declares sequential-layout .NET copies of Windows access-control types (ACL headers, ACE
' headers, allowed-access entries and ACL size information) plus the ACCESS_MODE values, for
' passing to native security calls.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Sequential)> _
Friend Structure ACL_SIZE_INFORMATION
    Friend AceCount As Integer
    Friend AclBytesInUse As Integer
    Friend AclBytesFree As Integer
End Structure

Friend Enum ACCESS_MODE
    NOT_USED_ACCESS = 0
    GRANT_ACCESS
    SET_ACCESS
    DENY_ACCESS
    REVOKE_ACCESS
    SET_AUDIT_SUCCESS
    SET_AUDIT_FAILURE
End Enum

<StructLayout(LayoutKind.Sequential)> _
Friend Structure ACE_HEADER
    Friend AceType As Byte
    Friend AceFlags As Byte
    Friend AceSize As Short
End Structure

<StructLayout(LayoutKind.Sequential)> _
Friend Structure ACCESS_ALLOWED_ACE
    Friend Header As ACE_HEADER
    Friend Mask As Integer
    ''' <summary>
    ''' SidStart marks where the variable-length SID begins; only its first four bytes fit inside
    ''' this structure.
    ''' </summary>
    Friend SidStart As Integer
End Structure

<StructLayout(LayoutKind.Sequential)> _
Friend Structure ACL
    Friend AclRevision As Byte
    Friend Sbz1 As Byte
    Friend AclSize As Short
    Friend AceCount As Short
    Friend Sbz2 As Short
End Structure
