' Two small repositories built on the base class's permission-filtered GetAll, one for a single
' mobile configuration record and one for named properties. Every lookup reads through
' MyBase.GetAll, so rows hidden by the permissions look as if they do not exist.
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models
Imports System.Data.Entity

Namespace Repositories
Public Class MobileConfigRepository
    Inherits GenericRepository(Of MobileConfig)
    Implements IMobileConfigRepository

    Friend Sub New(context As MySQLDBContext, permissions As Interfaces.IAccessPermissions)
        MyBase.New(context, permissions)
    End Sub

    Public Function GetMobileConfig() As MobileConfig Implements IMobileConfigRepository.GetMobileConfig
        ' Returns Nothing when no visible row exists and throws when more than one row is visible.
        Return MyBase.GetAll().SingleOrDefault()
    End Function
End Class

Public Class LtPropertiesRepository
    Inherits GenericRepository(Of LtProperty)
    Implements ILtPropertiesRepository

    Friend Sub New(context As MySQLDBContext, permissions As Interfaces.IAccessPermissions)
        MyBase.New(context, permissions)
    End Sub

    Public Function GetByName(name As String) As LtProperty Implements ILtPropertiesRepository.GetByName
        ' Two visible properties with the same name make SingleOrDefault throw rather than choose
        ' one.
        Return MyBase.GetAll().SingleOrDefault(Function(lp) lp.Name = name)
    End Function

    Public Function GetValueByName(name As String) As String Implements ILtPropertiesRepository.GetValueByName
        Dim lp = GetByName(name)
        ' A missing or hidden property and one whose stored value is Nothing give the same result.
        If lp Is Nothing Then
            Return Nothing
        Else
            Return lp.Value
        End If
    End Function
End Class
End Namespace
