Imports System.Data.Entity
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class PasswordRepository
        Inherits GenericRepository(Of Password)
        Implements IPasswordRepository


        Private _context As MySQLDBContext

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
            _context = context
        End Sub

        ''' <summary>
        ''' Loads the row through GetAll and returns Nothing when no row has this id. Otherwise it
        ''' fills DecryptedPassword from a second query against the same row. SingleOrDefault throws
        ''' if more than one row matches.
        ''' </summary>
        Public Function GetDecryptedPassword(ByVal id As Integer) As Password Implements IPasswordRepository.GetDecryptedPassword
            Dim password As Password = GetAll().SingleOrDefault(Function(p) p.PasswordID = id)
            If password Is Nothing Then
                Return Nothing
            Else
                Dim params As Dictionary(Of String, Object) = New Dictionary(Of String, Object) ' you use dictionary for named parameters
                ' The key is the client's ID plus one, written as text after a space, so ClientID
                ' 4 gives " 5". MySQL hashes this with SHA and passes the hash to AES_DECRYPT, so
                ' the decryption runs in the database.
                params.Add("Key", $" {(password.ClientID + 1).ToString()}")
                params.Add("id", id.ToString())

                password.DecryptedPassword = _context.ExecuteScalar(
                    "SELECT convert(AES_DECRYPT(Password, SHA(?Key)) using utf8) FROM Passwords WHERE PasswordID = ?id",
                    params.ToArray()).ToString()
                Return password
            End If
        End Function
    End Class
End Namespace
