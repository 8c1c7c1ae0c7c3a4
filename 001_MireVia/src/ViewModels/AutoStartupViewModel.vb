' Carries one auto-start record for a computer as plain read-write properties, with no validation
' or logic of its own.
Imports EvvaLinCommon

Namespace ViewModels
	Public Class AutoStartupViewModel
		Public Property AutoStartId As Int32
		Public Property AutoDefId As Int32
		Public Property Name As String
		Public Property Definition As String
		Public Property Value As String
		Public Property FileName As String
		Public Property Location As String
		''' <summary>
		''' Location and removal kinds are enum values from ManagedEnums in the imported
		''' EvvaLinCommon namespace.
		''' </summary>
		Public Property LocationType As ManagedEnums.AutoStartupLocationType
		Public Property RemovalType As ManagedEnums.AutoStartupRemovalType
		Public Property LastDate As Date
		Public Property ComputerId As Int32
	End Class
End Namespace
