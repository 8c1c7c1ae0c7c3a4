' Stand-in for the native P2P tunnel library of the new tunnels (P2P_Create, P2P_GetVersion,
' P2P_Destroy, called by modTunnels.TestTunnels). The library can't be had: this stand-in hands out
' engine handles and names its version, and its engine never connects a peer. It sits in the global
' namespace so the callers reach the functions by their bare names, as they reached the library's
' declarations.
Imports System.Runtime.InteropServices
Imports System.Text

Public Module P2PNative
    Public Const P2P_StandInVersion As String = "P2P stand-in 0.0 (never connects)"

    ''' <summary>
    ''' Creates an engine and returns its handle (IntPtr.Zero when none could be made).
    ''' </summary>
    Public Function P2P_Create() As IntPtr
        Return GCHandle.ToIntPtr(GCHandle.Alloc(New Object()))
    End Function

    ''' <summary>
    ''' Writes the engine's version into the caller's buffer (cut to its capacity).
    ''' </summary>
    Public Sub P2P_GetVersion(engine As IntPtr, version As StringBuilder)
        If engine = IntPtr.Zero Then Throw New ArgumentException("No P2P engine", NameOf(engine))
        version.Clear()
        version.Append(If(P2P_StandInVersion.Length > version.Capacity, P2P_StandInVersion.Substring(0, version.Capacity), P2P_StandInVersion))
    End Sub

    ''' <summary>
    ''' Frees an engine made by P2P_Create.
    ''' </summary>
    Public Sub P2P_Destroy(engine As IntPtr)
        If engine = IntPtr.Zero Then Return
        GCHandle.FromIntPtr(engine).Free()
    End Sub
End Module
