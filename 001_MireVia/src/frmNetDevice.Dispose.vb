' Tells each tab plugin the device is closing, then, on explicit disposal, frees the form's tables
' and components before base disposal.
Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Exceptions are swallowed so plugin errors cannot block disposal, but the first one ends
        ' the loop and the remaining plugins are skipped.
        Try
            For Each Plugin As EvvaLin.Interfaces.ITabs In modMain.objPlugin.TabPlugin
                Plugin.DeviceClose(m_DeviceID)
            Next
        Catch excp As Exception
        End Try

        ' Plugin notification runs even when disposing is False.
        If disposing Then
            If Not (m_GlobalMIBTable Is Nothing) Then
                m_GlobalMIBTable.Dispose()
            End If

            If Not (m_LoadedOIDWalkResults Is Nothing) Then
                m_LoadedOIDWalkResults.Dispose()
            End If

            If Not (m_StorageDetailsTable Is Nothing) Then
                m_StorageDetailsTable.Dispose()
            End If

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)

    End Sub

#End Region

End Class
