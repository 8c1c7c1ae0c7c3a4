' Extension helpers: a first-match lookup of a tile by Guid, a substitute completed task when the
' source is Nothing so the result can be awaited, and a predicate-based position search.
Imports System.Runtime.CompilerServices
Imports IxbeDor.Integrations.Interfaces

Namespace ComputerScreen.ViewModels

	Module Extensions

		<Extension>
		Public Function TryGetTileByGuid(
			collection As IEnumerable(Of IDataTileViewModel),
			tileGuid As Guid,
			ByRef tile As IDataTileViewModel) As Boolean

			' Returns at the first tile whose Guid matches; with no match, tile keeps whatever the
			' caller passed in.
			For Each t As IDataTileViewModel In collection
				If t.Guid = tileGuid Then
					tile = t
					Return True
				End If
			Next

			Return False
		End Function

		<Extension>
		Public Function Safe(
			sourceTask As Task) As Task

			If Not sourceTask Is Nothing Then
				Return sourceTask
			Else
				Dim result As Boolean = True
				Return Task.FromResult(result)
			End If
		End Function

		<Extension>
		Public Function IndexOf(Of T)(collection As IEnumerable(Of T), predicate As Func(Of T, Boolean)) As Int32

			Dim itemIndex As Int32 = 0

			For Each item As T In collection
				If Not predicate.Invoke(item) Then
					itemIndex += 1
				Else
					Return itemIndex
				End If
			Next

			' For example, a predicate matching only the third item returns 2; an empty sequence
			' or no match gives -1.
			Return -1

		End Function

	End Module
End Namespace
