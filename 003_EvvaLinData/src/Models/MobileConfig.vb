' Configuration row in mobileconfig, identified by the pair of major and minor version numbers.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models

    <Table("mobileconfig")>
    Public Class MobileConfig

        ''' <summary>
        ''' This is a composite key. Column Order 1 and 2 set the key's column order, which
        ''' annotations need when there are two Key attributes, so Find takes the values as (major,
        ''' minor).
        ''' </summary>
        <Key()>
        <Column(Order:=1)>
        Public Property MajorVersion As Integer
        <Key()>
        <Column(Order:=2)>
        Public Property MinorVersion As Integer

        Public Property SignUpPreCode As String
        Public Property ClientFrontPageSignup As Integer?
        Public Property KeyPair As Byte()
        Public Property KeyPass As String
        Public Property APNSCert As String
        Public Property ServerCert As String
        Public Property IosOrganization As String
        Public Property IosIdentifier As String

    End Class

End Namespace
