Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class ContactsRepository
        Inherits GenericRepository(Of Contact)
        Implements IContactsRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetByContactID(contactID As Integer) As Contact Implements IContactsRepository.GetByContactID
            ' Throws if two contacts share a ContactID, and returns Nothing if none matches.
            Return GetAll.SingleOrDefault(Function(c) c.ContactID = contactID)
        End Function

        Public Function GetByEmail(email As String) As Contact Implements IContactsRepository.GetByEmail
            ' FirstOrDefault tolerates duplicate emails and returns whichever match GetAll yields
            ' first.
            Return GetAll.FirstOrDefault(Function(c) c.Email = email)
        End Function

        Public Function GetByEmailPassword(email As String, password As String) As Contact Implements IContactsRepository.GetByEmailPassword
            ' Both the email and the stored password value must match the arguments exactly. If
            ' either differs, the result is Nothing.
            Return GetAll.FirstOrDefault(Function(c) c.Email = email AndAlso c.password = password)
        End Function
    End Class
End Namespace
