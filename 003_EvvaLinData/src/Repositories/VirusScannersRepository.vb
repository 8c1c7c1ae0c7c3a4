Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class VirusScannersRepository
        Inherits GenericRepository(Of VirusScanner)
        Implements IVirusScannersRepository

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        ''' <summary>
        ''' Filters GetAll on VScanID and returns the single match or Nothing. More than one match
        ''' makes SingleOrDefault throw.
        ''' </summary>
        Public Function GetById(VirusScannerId As Integer) As VirusScanner Implements IVirusScannersRepository.GetById
            Return GetAll.Where(Function(vS) vS.VScanID = VirusScannerId).SingleOrDefault
        End Function

        Public Function GetByName(VirusScannerName As String) As VirusScanner Implements IVirusScannersRepository.GetByName
            ' Exact match on Name with the same rule: Nothing when no scanner has the name, and an
            ' exception when two do.
            Return GetAll.SingleOrDefault(Function(vS) vS.Name = VirusScannerName)
        End Function
    End Class
End Namespace
