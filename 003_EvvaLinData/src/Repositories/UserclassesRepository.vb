Imports System.Numerics
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class UserclassesRepository
        Inherits GenericRepository(Of Userclass)
        Implements IUserclassesRepository

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        ''' <summary>
        ''' Joins each class's two permission fields into one 128-bit mask, with PermissionsHigh in
        ''' the upper 64 bits, and ORs all the masks together. PermissionsHigh 1 with Permissions 2
        ''' gives 2^64 + 2. An empty or unmatched classIDs list gives 0.
        ''' </summary>
        Public Function GetCombinedPermissions(ByVal classIDs As IEnumerable(Of Integer)) As BigInteger Implements IUserclassesRepository.GetCombinedPermissions
            Dim permissions As BigInteger = 0

            ' ToList runs the query first, so the BigInteger shift happens in memory rather than
            ' in SQL.
            For Each i As BigInteger In Me.GetAll().Where(Function(uc) classIDs.Contains(uc.ClassID)).ToList().[Select](
                Function(uc) New BigInteger(uc.PermissionsHigh) << 64 Or uc.Permissions)
                permissions = i Or permissions
            Next i

            Return permissions
        End Function
    End Class
End Namespace
