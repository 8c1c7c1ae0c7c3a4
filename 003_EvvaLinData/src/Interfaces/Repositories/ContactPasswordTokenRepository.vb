Imports EvvaLin.Data.Models

Namespace Interfaces.Repositories
    ''' <summary>
    ''' Stores contact password tokens in the ContactPWToken table by running SQL directly through
    ''' the context, not through GenericRepository. Each ?Name placeholder in the SQL text is filled
    ''' from the dictionary entry with the same name.
    ''' </summary>
    Public Class ContactPasswordTokenRepository
        Implements IContactPasswordTokenRepository

        'Insert Query
        'Delete Query
        Const InsertSQL As String = "INSERT INTO ContactPWToken (ContactID, Email, Date, Token) VALUES (?ContactID, ?Email, ?Date, ?Token)"
        ''' <summary>
        ''' A row is removed only when ContactID, Email and Token all match. Date plays no part, so
        ''' the caller's Date value does not matter for deletes.
        ''' </summary>
        Const DeleteSQL As String = "DELETE FROM ContactPWToken WHERE ContactID = ?ContactID AND Email = ?Email AND Token = ?Token"

        'Select Query (no filter)
        Const SelectSQL As String = "SELECT ContactID, Email, Date, Token FROM ContactPWToken"

        ''' <summary>
        ''' Gates Add and Delete: a refused entity is skipped silently, with no exception.
        ''' </summary>
        Private ReadOnly _permissions As IAccessPermissions
        Private ReadOnly _context As MySQLDBContext

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            _context = context
            _permissions = permissions
        End Sub

        Public Sub Add(entity As ContactPasswordToken) Implements IContactPasswordTokenRepository.Add
            ' Validation runs before the permission check, so an entity with ContactID 0 or a
            ' blank Email or Token always throws, even if permissions would refuse it.
            If entity.ContactID = 0 OrElse String.IsNullOrWhiteSpace(entity.Email) OrElse String.IsNullOrWhiteSpace(entity.Token) Then
                Throw New EvvaLinDataException("Invalid ContactPasswordToken, insert failed")
            End If
            If _permissions.OkToAdd(entity) Then
                'Execute Insert
                Dim args = New Dictionary(Of String, Object) From {
                    {"ContactID", entity.ContactID},
                    {"Email", entity.Email},
                    {"Date", entity.Date},
                    {"Token", entity.Token}
                }
                ' ToArray turns the dictionary into key/value pairs whose keys match the
                ' placeholders without the leading "?". The scalar result of the insert is
                ' discarded.
                _context.ExecuteScalar(InsertSQL, args.ToArray)
            End If
        End Sub

        Public Sub Delete(entity As ContactPasswordToken) Implements IContactPasswordTokenRepository.Delete
            If entity.ContactID = 0 OrElse String.IsNullOrWhiteSpace(entity.Email) OrElse String.IsNullOrWhiteSpace(entity.Token) Then
                Throw New EvvaLinDataException("Invalid ContactPasswordToken, delete failed")
            End If
            If _permissions.OkToDelete(entity) Then
                'Execute Delete
                Dim args = New Dictionary(Of String, Object) From {
                    {"ContactID", entity.ContactID},
                    {"Email", entity.Email},
                    {"Token", entity.Token}
                }
                ' Date is left out because DeleteSQL has no ?Date placeholder.
                _context.ExecuteScalar(DeleteSQL, args.ToArray)
            End If
        End Sub

        Public Function GetAll() As IQueryable(Of ContactPasswordToken) Implements IContactPasswordTokenRepository.GetAll
            ' Loads the whole table on every call. Any filtering a caller adds to the returned
            ' IQueryable runs in memory over these rows.
            Dim ds = _context.ExecuteDataset(SelectSQL)

            ' Field(Of Integer) and Field(Of DateTime) throw on a DBNull column, while Field(Of
            ' String) returns Nothing. AsQueryable only wraps the in-memory sequence.
            Return (From row In ds.Tables(0) Select New ContactPasswordToken With {
                .ContactID = row.Field(Of Integer)("ContactID"),
                .Date = row.Field(Of DateTime)("Date"),
                .Email = row.Field(Of String)("Email"),
                .Token = row.Field(Of String)("Token")
            }).AsQueryable

        End Function

        Public Sub Update(entity As ContactPasswordToken) Implements IContactPasswordTokenRepository.Update
            Throw New NotImplementedException
        End Sub

        Public Sub Attach(entity As ContactPasswordToken) Implements IContactPasswordTokenRepository.Attach
            Throw New NotSupportedException
        End Sub
    End Class
End Namespace
