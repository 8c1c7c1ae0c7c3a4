' Groups the client, location and command action services behind one IActionService object. The
' constructor builds all three together and gives the data access, database and window service
' only to the client actions; the other two take no dependencies.
Imports IxbeDor.Services.WindowService.Interfaces

Namespace ActionService
	Friend Class ActionService : Implements IActionService
		Public Property ClientActions As Interfaces.IClientActions Implements IActionService.ClientActions
		Public Property LocationActions As Interfaces.ILocationActions Implements IActionService.LocationActions
		Public Property CommandActions As Interfaces.ICommandActions Implements IActionService.CommandActions

		Public Sub New(dal As IControlCenterDAL, db As IDb, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
			ClientActions = New MireVia.ActionService.Services.ClientActionService(dal, db, windowService)
			LocationActions = New MireVia.ActionService.Services.LocationActionService()
			CommandActions = New MireVia.ActionService.Services.CommandActionService()
		End Sub

	End Class
End Namespace
