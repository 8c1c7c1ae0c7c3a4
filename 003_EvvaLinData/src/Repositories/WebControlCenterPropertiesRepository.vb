' Looks up web control center properties by name through the generic repository's GetAll. It can
' return either the whole property row or only its Value string.
Imports EvvaLin.Data.Models
Imports EvvaLin.Data.Interfaces
Imports System.Linq

Namespace Repositories
    Public Class WebControlCenterPropertiesRepository
        Inherits GenericRepository(Of WebControlCenterProperty)
        Implements Interfaces.Repositories.IWebControlCenterPropertiesRepository

        ''' <summary>
        ''' Friend, so only code in this assembly can build the repository. The context and
        ''' permissions pass straight to the base class.
        ''' </summary>
        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetByName(name As String) As WebControlCenterProperty Implements Interfaces.Repositories.IWebControlCenterPropertiesRepository.GetByName
            ' SingleOrDefault gives Nothing when no property has the name and throws if two or
            ' more share it.
            Return GetAll().SingleOrDefault(Function(wc) wc.Name = name)
        End Function

        Public Function GetValueByName(name As String) As String Implements Interfaces.Repositories.IWebControlCenterPropertiesRepository.GetValueByName
            ' Projects to Value before calling SingleOrDefault, so a missing name yields Nothing
            ' and duplicate names throw, just as in GetByName.
            Return GetAll().Where(Function(p) p.Name = name).Select(Function(p) p.Value).SingleOrDefault()
        End Function

    End Class
End Namespace
