Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models

Namespace PatchManagerResources
''' <summary>
''' The Patch Manager's per-user settings: the rows of PatchManagerSettings (Name, UserId, Value)
''' that the dashboard, filters and general settings read, with their defaults created on first
''' use.
''' </summary>
Public Module PatchManagerEnums

    ''' <summary>
    ''' Stores a new setting row for the user through a unit of work of its own and commits it.
    ''' The callers create a setting only when the user has none of that name yet.
    ''' </summary>
    Public Sub CreateUserSetting(name As String, userId As Integer, value As String, unitOfWorkFactory As IUnitOfWorkFactory)
        Dim unitOfWork As IUnitOfWork = unitOfWorkFactory.CreateUnitOfWork()
        unitOfWork.PatchManagerSettings.Add(New PatchManagerSetting With {.Name = name, .UserId = userId, .Value = value})
        unitOfWork.CommitChanges()
    End Sub
End Module
End Namespace
