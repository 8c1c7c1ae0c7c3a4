' Holds process-wide provider setup. The static constructor reads the default inner provider name
' from the application setting DBProvider.WrappedProvider. RegisterProvider registers the wrapper
' factory under LTEFProvider, checking the flag again inside the lock so concurrent callers
' register it once.
Imports EvvaLin.Data
Imports System.Data.Common
Imports System.Configuration

Namespace Global.EvvaLin.ConnectionWrapper
Public Class DBProviderConfiguration
    Public Shared Property DefaultWrappedProvider As String

    Shared Sub New()
        DBProviderConfiguration.DefaultWrappedProvider = ConfigurationManager.AppSettings("DBProvider.WrappedProvider")
    End Sub

    Private Shared ReadOnly _syncObject As New Object
    Public Shared Registered As Boolean = False

    Public Shared Sub RegisterProvider()
        If Registered Then
            Return
        End If

        SyncLock (_syncObject)
            If (Registered) Then
                Return
            End If

            DbWrapperProviderFactory.RegisterProvider("EvvaLin EF Data Provider", "LTEFProvider", GetType(DbWrapperProviderFactory))
            Registered = True
        End SyncLock

    End Sub
End Class
End Namespace
