' Maps the Config table, which holds settings for each version pair: download and redirect
' endpoints, system passwords, licensing, mail server access, support and site text, and dynamic
' client counts. No values are computed here, and each property maps to one column as it stands.
Imports System.ComponentModel.DataAnnotations

Namespace Models
<Table("Config")>
Public Class Config
    ''' <summary>
    ''' MajorVersion and MinorVersion together form the key, ordered major then minor, so each
    ''' version pair can have at most one row.
    ''' </summary>
    <Key, Column(Order:=1)>
    Public Property MajorVersion As Int32
    <Key, Column(Order:=2)>
    Public Property MinorVersion As Int32
    Public Property DownloadURL As String
    Public Property RedirHostName As String
    Public Property RedirPort As Int32
    Public Property RedirPasscode As Int32
    Public Property UpdateName As String
    Public Property SystemPassword As String
    Public Property OldSystemPassword As String
    Public Property ElnoLin As String
    Public Property LocalElnoLin As String
    Public Property License As String
    Public Property VerifierData As String
    Public Property LastUpdate As DateTime
    Public Property AgentIP As String
    Public Property DynamicClients As Int32
    Public Property MailServer As String
    Public Property MailUser As String
    Public Property MailPass As String
    Public Property SubjectFilter As String
    Public Property SupportEmail As String
    Public Property SupportMessage As String
    Public Property SiteName As String
    Public Property ClientVersion As Int32
    Public Property FinishMessage As String
    Public Property MessageFooter As String
    Public Property DynamicPhones As Int32
    Public Property DynamicTablets As Int32
End Class
End Namespace
