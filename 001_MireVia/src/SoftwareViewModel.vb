Public NotInheritable Class SoftwareViewModel

#Region " Properties "

#Region " SoftwareId "

    Public Property SoftwareId As Long
    ''' <summary>
    ''' The same id as SoftwareId, by the name the tile's black and white lists use.
    ''' </summary>
    Public Property Id As Long
        Get
            Return SoftwareId
        End Get
        Set(value As Long)
            SoftwareId = value
        End Set
    End Property

#End Region

#Region " SoftwareName "

    Public Property SoftwareName As String

#End Region

#Region " InstallPath "

    Public Property InstallPath As String

#End Region

#Region " UninstallPath "

    Public Property UninstallPath As String

#End Region

#Region " DateInstalled "

    ''' <summary>
    ''' Kept as text and never parsed into a date.
    ''' </summary>
    Public Property DateInstalled As String

#End Region

#Region " Size "

    Public Property Size As Integer

#End Region

#Region " Version "

    Public Property Version As String

#End Region

#Region " InstallType, DateUninstalled, Language "

    ''' <summary>
    ''' How the software was installed, when it was uninstalled (Nothing while installed) and its
    ''' language, as the software inventory holds them.
    ''' </summary>
    Public Property InstallType As Integer
    Public Property DateUninstalled As Date?
    Public Property Language As String

#End Region

#Region " Listing "

    ''' <summary>
    ''' Computed from the two flags on every read, so it has no setter.
    ''' </summary>
    Public ReadOnly Property Listing As String
        Get

            ' Both flags set or both clear give Unclassified, so conflicting flags never pick a
            ' list.
            If (Whitelisted AndAlso Not Blacklisted) Then

                Return "Whitelisted"

            ElseIf (Not Whitelisted AndAlso Blacklisted) Then

                Return "Blacklisted"

            Else

                Return "Unclassified"

            End If

        End Get
    End Property

#End Region

#Region " Whitelisted "

    Public Property Whitelisted As Boolean

#End Region

#Region " Blacklisted "

    Public Property Blacklisted As Boolean

#End Region

#End Region

End Class
