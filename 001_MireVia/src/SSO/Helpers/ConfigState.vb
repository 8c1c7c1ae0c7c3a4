' Copies an SsoConfig into a dictionary keyed by property name, so values can be read and changed
' by name. ClientId is copied, but FQDN is not. UserFolders is cloned, so edits made here stay
' separate from the source config.
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports MireVia.SSO.DomainModels

Namespace SSO.Helpers
    Public Class ConfigState
        Public Sub New(config As SsoConfig)
            ' Add throws on a duplicate key, so each name must appear only once here.
            _lookup.Add("AllowLocal", config.AllowLocal)
            _lookup.Add("ClientId", config.ClientId)
            _lookup.Add("InvitedUsersCount", config.InvitedUsersCount)
            _lookup.Add("PendingUsersCount", config.PendingUsersCount)
            _lookup.Add("RegistrationDate", config.RegistrationDate)
            _lookup.Add("ServiceId", config.ServiceId)
            _lookup.Add("UserFolders", config.UserFolders.Clone())
            _lookup.Add("UseSso", config.UseSso)
        End Sub

        Public Sub SetValue(propertyName As String, value As Object)
            ' The indexer adds a new key or overwrites an existing one. Any name is accepted, even
            ' one the constructor did not copy.
            _lookup(propertyName) = value

        End Sub

        Public Function GetValue(Of T)(propertyName As String) As T
            If Not _lookup.ContainsKey(propertyName) Then
                LogEvent(String.Format("SSO.ConfigState: Couldn't get {0}", propertyName))
                ' For a missing key this returns Nothing, which becomes the default of T, such as
                ' 0 for Int32 or False for Boolean.
                Return Nothing
            End If

            ' DirectCast throws InvalidCastException when T does not match the stored type. For
            ' example, GetValue(Of Int32)("UseSso") fails because a Boolean is stored.
            Return DirectCast(_lookup(propertyName), T)
        End Function

        Private ReadOnly _lookup As New Dictionary(Of String, Object)
    End Class
End Namespace
