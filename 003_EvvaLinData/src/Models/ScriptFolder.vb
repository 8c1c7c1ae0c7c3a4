' Forms a folder tree: each folder names its parent in ParentID, and ChildFolders gathers the
' folders whose ParentID equals this FolderID.
Imports System.ComponentModel.DataAnnotations
Namespace Models
Public Class ScriptFolder
    <Key>
    Public Property FolderID As Integer
    Public Property ParentID As Integer
    Public Property Name As String

    <ForeignKey("ParentID")>
    Public Overridable Property ChildFolders As ICollection(Of ScriptFolder)
End Class
End Namespace
