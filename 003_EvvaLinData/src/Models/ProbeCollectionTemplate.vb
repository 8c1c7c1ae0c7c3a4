' Entity model for a probe collection template row keyed by Id. It names a device by GUID string
' and holds integer settings for levels, retrieval and targets.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  Public Class ProbeCollectionTemplate
    <Key()>
    Public Property Id As Integer
    Public Property GUID As String
    Public Property DeviceGuid As String
    Public Property TemplateName As String
    Public Property LevelStop As Integer
    Public Property IsSubLevel As Integer
    Public Property CustomTable As String
    Public Property Indexes As String
    Public Property RetrievalMethod As Integer
    Public Property Targets As Integer
  End Class
End Namespace
