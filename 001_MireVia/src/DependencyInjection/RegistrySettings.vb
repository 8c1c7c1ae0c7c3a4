' Plain settings holder for a token URL, username, password, server base address and an
' IHttpClient, all read-write, with no defaults or validation.
Imports Automate.HttpClients
Imports System.Runtime.CompilerServices


Namespace DependencyInjection
  Public Class RegistrySettings
    Public Property TokenUrl As String
    Public Property Username As String
    Public Property Password As String
    Public Property ServerBaseAddress As String
    Public Property HttpClient As IHttpClient
  End Class
End Namespace
