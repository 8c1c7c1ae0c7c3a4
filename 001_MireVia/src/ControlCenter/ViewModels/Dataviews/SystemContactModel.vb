' Copies every public writable instance property of a Contact onto a new instance through
' reflection, then adds an integer form of its Id and an optional set of assigned computers.
Imports System.Reflection

Imports EvvaLin.Models

Namespace ControlCenter.ViewModels.Dataviews
Public Class SystemContactModel
	Inherits Contact

	Private Shared ReadOnly _propInfos As IEnumerable(Of PropertyInfo) = GetType(Contact).GetProperties(BindingFlags.Instance Or BindingFlags.Public).Where(
		Function(p) p.CanWrite)

	Public Sub New(model As Contact)
		' When Id does not parse as an integer, ContactId stays 0.
		Int32.TryParse(model.Id, _id)

		For Each propInfo In _propInfos
			propInfo.SetValue(Me, propInfo.GetValue(model))
		Next
	End Sub

	Public Sub New(model As Contact, associatedComputers As IEnumerable(Of Computer))
		Me.New(model)

		' A null or empty list keeps the default empty list, so AssignedComputers is never
		' Nothing.
		If associatedComputers IsNot Nothing AndAlso associatedComputers.Count > 0 Then
			_assignedComputers = associatedComputers
		End If
	End Sub

	Private _id As Integer
	Public ReadOnly Property ContactId As Integer
		Get
			Return _id
		End Get
	End Property

	Private _assignedComputers As IEnumerable(Of Computer) = New List(Of Computer)
	Public ReadOnly Property AssignedComputers As IEnumerable(Of Computer)
		Get
			Return _assignedComputers
		End Get
	End Property
End Class
End Namespace
