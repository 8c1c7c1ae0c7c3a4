' Maps a computer's drive, with its size, free space, file system, SMART status and flags.
Imports System.ComponentModel.DataAnnotations

Namespace Models
Public Class Drive

    ''' <summary>
    ''' There is no Key attribute, so DriveID becomes the key through the class-name-plus-ID
    ''' convention.
    ''' </summary>
    Public Property DriveID As Int32
    Public Property ComputerID As Int32
    Public Property Letter As String
    Public Property Size As Int32
    Public Property Free As Int32
    Public Property FileSystem As String
    Public Property Model As String
    Public Property SmartStatus As String
    Public Property Missing As Boolean
    Public Property Last_Date As Date
    Public Property VolumeName As String
    Public Property BackupFlag As Int32
    Public Property SSD As Boolean
    Public Property Internal As Boolean
    ''' <summary>
    ''' Ties the Computer navigation to the ComputerID column, and Overridable allows it to be
    ''' loaded lazily.
    ''' </summary>
    <ForeignKey("ComputerID")>
    Public Overridable Property Computer As Computer
End Class
End Namespace
