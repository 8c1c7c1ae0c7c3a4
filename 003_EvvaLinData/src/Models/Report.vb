' Report rows refer to a folder by FolderID, which matches the key of ReportFolder in the
' ReportFolders table. No navigation property links the two, so reports and folders are joined by
' ID.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  Public Class Report
    <Key()>
    Public Property ReportID As Integer
    Public Property Name As String
    Public Property FolderID As Integer
    Public Property SearchID As Integer
    Public Property Title As String
    ''' <summary>
    ''' Five fixed column slots are stored as separate fields rather than as a collection.
    ''' </summary>
    Public Property Column1 As String
    Public Property Column2 As String
    Public Property Column3 As String
    Public Property Column4 As String
    Public Property Column5 As String
    Public Property GUID As String
  End Class

  <Table("ReportFolders")>
  Public Class ReportFolder
    <Key()>
    Public Property FolderID As Integer
    Public Property Name As String
  End Class
End Namespace
