' Entity model for a plugin record. It holds identity and descriptive text, the plugin's raw
' source bytes beside an MD5 string, and integer columns for load and enable state.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  Public Class Plugin
    <Key()>
    Public Property PluginID As Integer
    Public Property GUID As String
    Public Property Name As String
    Public Property Version As String
    Public Property Author As String
    Public Property Description As String
    Public Property Icon As String
    Public Property MD5 As String
    Public Property Source As Byte()
    Public Property Filename As String
    Public Property ReleaseDate As DateTime
    Public Property Enable As Integer
    Public Property IISLoaded As Integer
    ''' <summary>
    ''' Not mapped, so it starts at 0 on every instance and is never stored.
    ''' </summary>
    <NotMapped>
    Public Property Wcc2Loaded As Integer = 0
    Public Property AgentLoaded As Integer
    Public Property Exclusive As Integer
    Public Property RemoteAgent As Integer
  End Class
End Namespace
