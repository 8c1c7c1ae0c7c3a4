Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class UserPropertiesRepository
        Inherits GenericRepository(Of UserProperty)
        Implements IUserPropertiesRepository

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetByName(ByVal name As String) As UserProperty Implements IUserPropertiesRepository.GetByName
            ' Looks up a property by an exact Name match and returns Nothing when none exists.
            ' SingleOrDefault throws if two properties share the name, so names are expected to be
            ' unique.
            Return GetAll.SingleOrDefault(Function(up) up.Name = name)
        End Function
    End Class
End Namespace
