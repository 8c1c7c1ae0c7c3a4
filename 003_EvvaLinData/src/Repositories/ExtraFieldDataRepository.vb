Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class ExtraFieldDataRepository
        Inherits GenericRepository(Of ExtraFieldData)
        Implements IExtraFieldDataRepository

        ''' <summary>
        ''' Holds the same context instance that is also handed to the base constructor.
        ''' </summary>
        Private _context As EvvaLin.Data.MySQLDBContext

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
            _context = context
        End Sub

        Public Function GetByIdAndExtraFieldId(id As Integer, extraFieldId As Integer) As ExtraFieldData Implements IExtraFieldDataRepository.GetByIdAndExtraFieldId
            ' Throws if the id/extra-field pair appears more than once, and returns Nothing if it
            ' is absent.
            Return GetAll.SingleOrDefault(Function(efd) efd.ID = id AndAlso efd.ExtraFieldID = extraFieldId)
        End Function

        ''' <summary>
        ''' Falls back to a row with ID 0, which serves as the shared default for that extra field.
        ''' </summary>
        Public Overloads Function GetByIdAndExtraFieldIdOrDefault(id As Integer, extraFieldId As Integer) As ExtraFieldData Implements IExtraFieldDataRepository.GetByIdAndExtraFieldIdOrDefault
            Dim ret = GetByIdAndExtraFieldId(id, extraFieldId)
            If ret Is Nothing Then
                ' Example: for id 7 and extraFieldId 3 with no (7,3) row, this returns the (0,3)
                ' row if one exists, and otherwise Nothing. A duplicated (0,3) row throws.
                ret = GetAll.SingleOrDefault(Function(efd) efd.ID = 0 AndAlso efd.ExtraFieldID = extraFieldId)
            End If
            Return ret
        End Function

    End Class
End Namespace
