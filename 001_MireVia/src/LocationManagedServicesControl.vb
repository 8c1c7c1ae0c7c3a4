Imports EvvaLinCommon.ManagedConstants

''' <summary>
''' The Managed Services tab of a location (frmLocation): the services applied to the location
''' with their quantities; add applies a catalog service, edit changes the quantity, remove takes
''' it off the location.
''' </summary>
Public Class LocationManagedServicesControl
    Inherits AsyncUIBaseControl

    Friend WithEvents OptionBar As ManagedServiceBar
    Private WithEvents ServicesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Private ReadOnly ServicesGridControl As DevExpress.XtraGrid.GridControl
    Private Property Repository As IManagedServiceRepository
    Private Property LocationID As Integer

    Public Sub New()
        ServicesGridControl = New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill, .Name = "LocationServicesGridControl"}
        ServicesGridView = New DevExpress.XtraGrid.Views.Grid.GridView(ServicesGridControl)
        ServicesGridControl.MainView = ServicesGridView
        OptionBar = New ManagedServiceBar With {.Dock = DockStyle.Top}
        Controls.Add(ServicesGridControl)
        Controls.Add(OptionBar)
    End Sub

    Public Sub Init(locationID As Integer, managedServiceRepository As IManagedServiceRepository)
        Me.LocationID = locationID
        Repository = managedServiceRepository
        Dim canEdit = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Managed_Services)
        OptionBar.AddButton.Enabled = canEdit
        OptionBar.EditButton.Enabled = canEdit
        OptionBar.RemoveButton.Enabled = canEdit
        QueueTask(AddressOf AsyncLoadServices, Nothing)
    End Sub

    Private Sub QueueTask(task As Action(Of Object), state As Object)
        If AddTask(task, state) Then
            StartAsyncTasks()
        Else
            ShowAsyncWaitDialog()
        End If
    End Sub

    Private Function FocusedService() As DetailManagedService
        Return TryCast(ServicesGridView.GetFocusedRow(), DetailManagedService)
    End Function

    Private Sub OptionBar_RefreshList(sender As Object, e As EventArgs) Handles OptionBar.RefreshList
        QueueTask(AddressOf AsyncLoadServices, Nothing)
    End Sub

    ''' <summary>
    ''' Applies a catalog service with a quantity (AddManagedServiceControl in quantity mode).
    ''' </summary>
    Private Sub OptionBar_AddItem(sender As Object, e As EventArgs) Handles OptionBar.AddItem
        Using dialog As New ManagedServiceDialog
            dialog.Init("Managed Service", New AddManagedServiceControl(Repository, ManagedTypeFlags.ToBeDecidedService))
            dialog.SaveButton.Visible = False
            dialog.CreateNewButton.Visible = True
            dialog.CreateNewButton.Enabled = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Library_ManagedService_Create)
            dialog.RequiredFieldsLabel.Visible = False
            If dialog.ShowDialog() <> DialogResult.OK Then Return
            Dim definition = TryCast(dialog.Tag, ManagedServiceDefinition)
            If definition Is Nothing Then Return
            QueueTask(AddressOf AsyncApplyService, New MasterService(definition))
        End Using
    End Sub

    ''' <summary>
    ''' Changes the quantity of the focused service (AddEditServiceDefinitionControl, location
    ''' style).
    ''' </summary>
    Private Sub OptionBar_EditItem(sender As Object, e As EventArgs) Handles OptionBar.EditItem
        Dim detail = FocusedService()
        If detail Is Nothing Then
            MessageBox.Show("Please select a row", "Invalid Selection")
            Return
        End If
        Dim service As New MasterService With {.ServiceDefinitionID = detail.ServiceDefinitionID, .ServiceDefinitionGuid = detail.ServiceDefinitionGUID,
                                               .Name = detail.ServiceName, .SKU = detail.SKU, .Description = detail.Description, .Count = detail.Count}
        Using dialog As New ManagedServiceDialog
            dialog.Init("Managed Service", New AddEditServiceDefinitionControl(service))
            dialog.AddButton.Visible = False
            dialog.CreateNewButton.Visible = False
            If dialog.ShowDialog() <> DialogResult.OK Then Return
            QueueTask(AddressOf AsyncApplyService, dialog.Tag)
        End Using
    End Sub

    Private Sub OptionBar_RemoveItem(sender As Object, e As EventArgs) Handles OptionBar.RemoveItem
        Dim detail = FocusedService()
        If detail Is Nothing Then Return
        If MessageBox.Show(String.Format("Would you like to remove '{0}' from this Location?", detail.ServiceName), "Remove this Managed Service?", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            QueueTask(AddressOf AsyncRemoveService, detail)
        End If
    End Sub

    Private Sub OptionBar_ExportView(sender As Object, e As EventArgs) Handles OptionBar.ExportView
        ManagedServiceUtility.ExportGridControl(ServicesGridControl)
    End Sub

    Private Sub AsyncLoadServices(ignored As Object)
        Try
            Dim services = Repository.GetServicesForLocation(LocationID)
            RunInvokeOrNot(Sub() ServicesGridControl.DataSource = services)
        Catch ex As Exception
            Dim message = String.Format("Error loading Managed Services for Location {0}. Message: {1}", LocationID, ex.Message)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies (or re-applies with its new quantity) a service to the location, then reloads.
    ''' </summary>
    Private Sub AsyncApplyService(serviceObject As Object)
        Try
            Dim service = DirectCast(serviceObject, ManagedServiceDefinition)
            Dim xRefs As New List(Of ManagedServiceXRef)({New ManagedServiceXRef With {.ServiceDefinitionID = service.ServiceDefinitionID, .SearchID = 0,
                                                            .ApplyCount = service.Count, .TargetID = LocationID, .TargetTypeFlags = ManagedTypeFlags.ST_Location}})
            Repository.ApplyManagedServiceXRef(xRefs)
            Repository.AssignManagedServices(xRefs)
            Repository.Audit_ApplyManagedService(service.Name, ManagedTypeFlags.ST_Location, LocationID, service.ServiceDefinitionID)
            AsyncLoadServices(Nothing)
        Catch ex As Exception
            Dim message = String.Format("Error saving Managed Service for Location {0}. Message: {1}", LocationID, ex.Message)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

    Private Sub AsyncRemoveService(detailObject As Object)
        Dim detail = DirectCast(detailObject, DetailManagedService)
        Try
            Repository.DeleteManagedServiceXRef(detail.ServiceDefinitionID, LocationID, ManagedTypeFlags.ST_Location)
            Repository.Audit_RemoveManagedService(detail.ServiceName, ManagedTypeFlags.ST_Location, LocationID, detail.ServiceDefinitionID)
            AsyncLoadServices(Nothing)
        Catch ex As Exception
            Dim message = String.Format("Error deleting applied Managed Service '{0}' for Location {1}. Message: {2}", detail.ServiceName, LocationID, ex.Message)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

End Class
