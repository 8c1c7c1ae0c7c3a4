' Maps the Defragmentation table, which stores volume, file, folder, page file and MFT
' fragmentation figures for a drive, linked to its computer by ComputerID.
Imports System.ComponentModel.DataAnnotations

Namespace Models
<Table("Defragmentation")>
Public Class Defragmentation
    ''' <summary>
    ''' DriveID alone is the key, so a drive can have at most one row of figures here.
    ''' </summary>
    <Key>
    Public Property DriveID As Int32
    Public Property ComputerID As Int32
    ''' <summary>
    ''' Volume and space sizes are Decimal, while the counts and percentages below are whole Int32
    ''' values.
    ''' </summary>
    Public Property Volumesize As Decimal
    Public Property ClusterSize As Int32
    Public Property UsedSpace As Decimal
    Public Property FreeSpace As Decimal
    Public Property FreePercent As Int32
    Public Property TotalFrag As Int32
    Public Property FileFrag As Int32
    Public Property FreeFrag As Int32
    Public Property TotalFiles As Int32
    Public Property AvgFileSize As Int32
    Public Property TotalFragFiles As Int32
    Public Property ExcessFileFrag As Int32
    Public Property AvgFragFile As Int32
    Public Property PageFileSize As Int32
    Public Property PageFileFrag As Int32
    Public Property TotalFolders As Int32
    Public Property FragFolders As Int32
    Public Property ExcessFolderFrag As Int32
    Public Property MFTSize As Int32
    Public Property MFTrecords As Int32
    Public Property MFTPercent As Int32
    Public Property MFTFrag As Int32
End Class
End Namespace
