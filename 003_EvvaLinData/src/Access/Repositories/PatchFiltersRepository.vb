Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models

Namespace Access.Repositories
    ''' <summary>
    ''' Saved patch filters, with the links between a filter and the filter items it holds.
    ''' </summary>
    Public Class PatchFiltersRepository
        Inherits AccessRepository(Of PatchFilter)
        Implements IPatchFiltersRepository

        Friend Sub New(context As AccessDBContext)
            MyBase.New(context)
        End Sub

        ''' <summary>
        ''' Links the filter item with this ID to the filter; saved with the unit of work.
        ''' </summary>
        Public Sub AddPatchFilterItemById(filter As PatchFilter, patchFilterItemId As Integer) Implements IPatchFiltersRepository.AddPatchFilterItemById
            Dim item As PatchFilterItem = Context.PatchFilterItems.Find(patchFilterItemId)
            If item Is Nothing Then Throw New EvvaLinDataException(String.Format("Patch filter item {0} does not exist.", patchFilterItemId))
            If Not filter.PatchFilterItems.Any(Function(i) i.ID = patchFilterItemId) Then filter.PatchFilterItems.Add(item)
        End Sub

        ''' <summary>
        ''' Unlinks the filter item with this ID from the filter; the item itself stays.
        ''' </summary>
        Public Sub RemovePatchFilterItemById(filter As PatchFilter, patchFilterItemId As Integer) Implements IPatchFiltersRepository.RemovePatchFilterItemById
            If filter Is Nothing Then Return
            ' The filter's items are loaded so the link can be taken out of the collection.
            Dim entry = Context.Entry(filter)
            If entry.State <> System.Data.Entity.EntityState.Added AndAlso entry.State <> System.Data.Entity.EntityState.Detached Then
                entry.Collection(Function(f) f.PatchFilterItems).Load()
            End If
            Dim item As PatchFilterItem = filter.PatchFilterItems.FirstOrDefault(Function(i) i.ID = patchFilterItemId)
            If item IsNot Nothing Then filter.PatchFilterItems.Remove(item)
        End Sub
    End Class
End Namespace
