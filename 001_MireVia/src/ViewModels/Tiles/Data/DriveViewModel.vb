' Two plain data classes with no logic. One carries a drive's identity, capacity, fragmentation
' figures, file and folder counts, SMART status and network details. The other extends a SMART
' attribute model with a name and a description. Neither class computes or checks anything, so
' every value is whatever callers assign.
Namespace ViewModels.Tiles.Data
    Public NotInheritable Class DriveViewModel
        Public Property DriveId As Integer
        Public Property ComputerId As Integer
        Public Property DriveLetter As String
        Public Property TotalSpace As Long
        Public Property FreeSpace As Long
        ''' <summary>
        ''' UsedSpace is stored on its own and is not derived here from TotalSpace and FreeSpace, so
        ''' whoever fills the object keeps the three figures consistent.
        ''' </summary>
        Public Property UsedSpace As Long
        Public Property FileSystem As String
        Public Property Model As String
        Public Property VolumeName As String
        Public Property BackupFlag As Boolean
        Public Property IsSSD As Boolean
        Public Property LastUpdate As DateTime
        Public Property IsMissing As Boolean
        Public Property IsInternal As Boolean

        Public Property ClusterSize As Integer
        Public Property TotalFragmentation As Integer
        Public Property FileFragmentation As Integer
        Public Property FreeSpaceFragmentation As Integer
        Public Property TotalFragmentedFiles As Integer
        Public Property AverageFileSize As Integer

        Public Property TotalFiles As Integer
        Public Property TotalFolders As Integer

        Public Property SMARTStatus As String

        Public Property IsNetworkDrive As Boolean
        Public Property Path As String
        Public Property User As String
    End Class

    ''' <summary>
    ''' Adds only a display name and a description to the inherited attribute model. Both use plain
    ''' backing fields.
    ''' </summary>
    Public NotInheritable Class SmartAttributeViewModel
        Inherits EvvaLin.Data.Models.SmartAttribute

#Region "Additional"
        Private _Name As String
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        Private _Description As String
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property
#End Region
    End Class
End Namespace
