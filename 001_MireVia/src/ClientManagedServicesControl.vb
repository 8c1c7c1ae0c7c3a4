' Shows a client's managed services in three bound grids (by service, by contact and by location)
' and lets permitted users add, edit and remove the services applied to the client. Each grid
' binds to a list property that is rebuilt from a private dictionary. Replacing or changing a
' dictionary raises PropertyChanged with that list's name, so the binding reads it again. Init
' must run first: it stores the client ID and repository that every handler uses, and it queues
' the client-service load. The contact and location loads are queued the first time their view is
' chosen. Loads and saves run as queued tasks, and detail rows are fetched when a master row is
' expanded and then cached on that row object.
Imports EvvaLinCommon

Partial Public Class ClientManagedServicesControl : Inherits AsyncUIBaseControl : Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' These values are compared directly with e.RelationIndex in MSGridView_MasterRowExpanding, so
    ''' their order has to match the order of the master grid's relations; otherwise the wrong child
    ''' list would be loaded.
    ''' </summary>
    Private Enum RelationMember
        Computer = 0
        Location = 1
        Contact = 2
        NetworkDevice = 3
    End Enum

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The backing dictionaries start empty rather than Nothing, so the Count = 0 checks in
    ''' OptionBar_ViewChanged work before any load has run.
    ''' </summary>
    Private _clientServiceDictionary As New Dictionary(Of BaseServiceKey, MasterService)
    Private _contactServiceDictionary As New Dictionary(Of Integer, MasterContact)
    Private _locationServiceDictionary As New Dictionary(Of Integer, MasterLocation)

    Private Property Repository As IManagedServiceRepository
    Private Property ClientID As Integer
    ''' <summary>
    ''' Set whenever a master row gains focus, and read by the edit and remove handlers to find the
    ''' service in ClientServiceDictionary.
    ''' </summary>
    Private Property SelectedClientServiceKey As BaseServiceKey

    ''' <summary>
    ''' The Hidden attribute keeps the designer from writing this computed list into designer code;
    ''' the empty setter means assigning from outside has no effect.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ClientServiceList As List(Of MasterService)
        Get
            ' A new List is built from the dictionary values on every read, so each
            ' PropertyChanged hands the grid a fresh snapshot rather than the live dictionary.
            If ClientServiceDictionary Is Nothing Then Return Nothing
            Return ClientServiceDictionary.Values.ToList
        End Get
        Set(value As List(Of MasterService))
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LocationServiceList As List(Of MasterLocation)
        Get
            If LocationServiceDictionary Is Nothing Then Return Nothing
            Return LocationServiceDictionary.Values.ToList
        End Get
        Set(value As List(Of MasterLocation))
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ContactServiceList As List(Of MasterContact)
        Get
            If ContactServiceDictionary Is Nothing Then Return Nothing
            Return ContactServiceDictionary.Values.ToList
        End Get
        Set(value As List(Of MasterContact))
        End Set
    End Property

    Private Property ClientServiceDictionary As Dictionary(Of BaseServiceKey, MasterService)
        Get
            Return _clientServiceDictionary
        End Get
        Set(value As Dictionary(Of BaseServiceKey, MasterService))
            _clientServiceDictionary = value
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ClientServiceList"))
        End Set
    End Property

    Private Property LocationServiceDictionary As Dictionary(Of Integer, MasterLocation)
        Get
            Return _locationServiceDictionary
        End Get
        Set(value As Dictionary(Of Integer, MasterLocation))
            _locationServiceDictionary = value
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("LocationServiceList"))
        End Set
    End Property

    Private Property ContactServiceDictionary As Dictionary(Of Integer, MasterContact)
        Get
            Return _contactServiceDictionary
        End Get
        Set(value As Dictionary(Of Integer, MasterContact))
            _contactServiceDictionary = value
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ContactServiceList"))
        End Set
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Each grid's DataSource is bound to a list property of this control; because the control
        ' implements INotifyPropertyChanged, raising PropertyChanged with the matching name makes
        ' the binding read the property again.
        Me.MSGridControl.DataBindings.Add("DataSource", Me, "ClientServiceList", True, Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)
        Me.UCGridControl.DataBindings.Add("DataSource", Me, "ContactServiceList", True, Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)
        Me.LSGridControl.DataBindings.Add("DataSource", Me, "LocationServiceList", True, Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Init(ClientID As Integer, managedServiceRepository As IManagedServiceRepository)
        ' With the tab headers hidden, the visible page changes only through
        ' OptionBar_ViewChanged.
        Me.ClientMSTabControl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        ' Without Managed_Services access, all three buttons stay off. With it, only Add is
        ' enabled here, and Edit and Remove wait for a suitable focused master row.
        If (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Managed_Services)) Then
            Me.OptionBar.AddButton.Enabled = True
        Else
            Me.OptionBar.AddButton.Enabled = False
            Me.OptionBar.EditButton.Enabled = False
            Me.OptionBar.RemoveButton.Enabled = False
        End If

        Me.ClientID = ClientID
        Me.Repository = managedServiceRepository
        ' Only the client-service list is loaded up front. If AddTask returns False, the wait
        ' dialog is shown instead of starting tasks, and no load is queued.
        If Me.AddTask(AddressOf AsyncLoadClientServices, Nothing) Then
            Me.StartAsyncTasks()
        Else
            Me.ShowAsyncWaitDialog()
        End If
    End Sub

#Region "Relation Member load/view"
    ''' <summary>
    ''' Children are loaded only for the relation that matches the service's type, and are stored on
    ''' the MasterService so a later expand skips the repository. Any exception, including a row
    ''' with no MasterService, is only logged and the expand goes ahead.
    ''' </summary>
    Private Sub MSGridView_MasterRowExpanding(sender As Object, e As DevExpress.XtraGrid.Views.Grid.MasterRowCanExpandEventArgs) Handles MSGridView.MasterRowExpanding
        Try
            Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim ms As MasterService = gridView.GetRow(e.RowHandle)

            Select Case ms.ServiceType
                Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Script
                    ' Script-type services never expand.
                    e.Allow = False
                Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Internal
                    If e.RelationIndex = RelationMember.Computer Then
                        ' An already-loaded child list ends the handler early, so each row hits
                        ' the repository at most once per load of the client list.
                        If Not ms.Computers Is Nothing Then Return
                        ms.Computers = Me.Repository.GetComputersForServiceDef(ms.ServiceDefinitionID, Me.ClientID, 3)
                    End If
                Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Location
                    If e.RelationIndex = RelationMember.Location Then
                        If Not ms.Locations Is Nothing Then Return
                        ms.Locations = Me.Repository.GetLocationsForServiceDef(ms.ServiceDefinitionID, Me.ClientID)
                    End If
                Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Contact
                    If e.RelationIndex = RelationMember.Contact Then
                        If Not ms.Contacts Is Nothing Then Return
                        ms.Contacts = Me.Repository.GetContactsForServiceDef(ms.ServiceDefinitionID, Me.ClientID, 3)
                    End If
                Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_NetworkDevice
                    If e.RelationIndex = RelationMember.NetworkDevice Then
                        If Not ms.NetworkDevices Is Nothing Then Return
                        ms.NetworkDevices = Repository.GetNetworkDevicesForServiceDef(ms.ServiceDefinitionID, ClientID, 3)
                    End If
            End Select
        Catch ex As Exception
            modUtil.LogEvent(String.Format("Error loading children for Managed Service on Client {0}. Message: {1}", Me.ClientID, ex.Message))
        End Try

    End Sub

    Private Sub MSGridView_FocusedRowChanged(sender As Object, e As System.EventArgs) Handles MSGridView.FocusedRowChanged
        Dim ms As MasterService = MSGridView.GetFocusedRow
        If Not ms Is Nothing Then
            Me.SelectedClientServiceKey = ms.ServiceKey
            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Managed_Services) Then
                ' A bitwise test rather than an equality check: a ServiceType of 8 gives 8 And 12
                ' = 8, which enables the buttons, while 1 gives 1 And 12 = 0, which disables them.
                ' Users without access keep the state Init gave them.
                If (ms.ServiceType And 12) <> 0 Then
                    Me.OptionBar.EditButton.Enabled = True
                    Me.OptionBar.RemoveButton.Enabled = True
                Else
                    Me.OptionBar.EditButton.Enabled = False
                    Me.OptionBar.RemoveButton.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focusing any detail row disables Edit and Remove, since those actions act only on the master
    ''' service held in SelectedClientServiceKey.
    ''' </summary>
    Private Sub ChildView_FocusedRowChanged(sender As Object, e As System.EventArgs) Handles ComputerGridView.FocusedRowChanged, ContactGridView.FocusedRowChanged, NetworkDeviceGridView.FocusedRowChanged, LocationGridView.FocusedRowChanged
        Me.OptionBar.EditButton.Enabled = False
        Me.OptionBar.RemoveButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Each detail grid's double-click casts the focused row to its own detail type and opens the
    ''' matching main-window editor by that row's ID; nothing opens when no row is focused.
    ''' </summary>
    Private Sub ComputerGridView_DoubleClick(sender As Object, e As EventArgs) Handles ComputerGridView.DoubleClick
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim detailCS As DetailComputerService = grid.GetFocusedRow
        If Not detailCS Is Nothing Then
            objFrmMain.OpenWindow_Computer(Nothing, Nothing, detailCS.ComputerID)
        End If
    End Sub

    Private Sub NetworkDeviceGridView_DoubleClick(sender As Object, e As EventArgs) Handles NetworkDeviceGridView.DoubleClick
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim detailCS As DetailNetworkDeviceService = grid.GetFocusedRow
        If Not detailCS Is Nothing Then
            objFrmMain.OpenWindow_NetDevice(Nothing, Nothing, detailCS.NetworkDeviceID)
        End If
    End Sub

    Private Sub ContactGridView_DoubleClick(sender As Object, e As EventArgs) Handles ContactGridView.DoubleClick
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim detailCS As DetailContactService = grid.GetFocusedRow
        If Not detailCS Is Nothing Then
            objFrmMain.OpenWindow_Contacts(Nothing, Nothing, detailCS.ContactID)
        End If
    End Sub

    Private Sub LocationGridView_DoubleClick(sender As Object, e As EventArgs) Handles LocationGridView.DoubleClick
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim detailLS As DetailLocationService = grid.GetFocusedRow
        If Not detailLS Is Nothing Then
            objFrmMain.OpenWindow_Location(Nothing, Nothing, detailLS.LocationID)
        End If
    End Sub
#End Region


#Region "User-Centric ServiceList"
    ''' <summary>
    ''' Same cache-on-the-row scheme as the master grid: a contact's services are fetched the first
    ''' time its row expands and reused afterwards.
    ''' </summary>
    Private Sub UCGridView_MasterExpanding(sender As Object, e As DevExpress.XtraGrid.Views.Grid.MasterRowCanExpandEventArgs) Handles UCGridView.MasterRowExpanding
        Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim contact As MasterContact = gridView.GetRow(e.RowHandle)
        If Not contact.Services Is Nothing Then Return
        contact.Services = Me.Repository.GetServicesForContact(contact.ContactID)
    End Sub

    Private Sub UCGridView_DoubleClick(sender As Object, e As EventArgs) Handles UCGridView.DoubleClick
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim detailCS As MasterContact = grid.GetFocusedRow
        If Not detailCS Is Nothing Then
            objFrmMain.OpenWindow_Contacts(Nothing, Nothing, detailCS.ContactID)
        End If
    End Sub

#End Region

#Region "Location Services List"

    ''' <summary>
    ''' A location's services are fetched on first expand and kept on the MasterLocation until the
    ''' location list is reloaded.
    ''' </summary>
    Private Sub LSGridView_MasterExpanding(sender As Object, e As DevExpress.XtraGrid.Views.Grid.MasterRowCanExpandEventArgs) Handles LSGridView.MasterRowExpanding
        Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim location As MasterLocation = gridView.GetRow(e.RowHandle)
        If Not location.Services Is Nothing Then Return
        location.Services = Me.Repository.GetServicesForLocation(location.LocationID)
    End Sub

    Private Sub LSGridView_DoubleClick(sender As Object, e As EventArgs) Handles LSGridView.DoubleClick
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim detailcs As MasterLocation = grid.GetFocusedRow
        If Not detailcs Is Nothing Then
            objFrmMain.OpenWindow_Location(Nothing, Nothing, detailcs.LocationID)
        End If
    End Sub

#End Region
#Region "Option Bar"

    ''' <summary>
    ''' Switching views loads the contact or location list only while its dictionary is still empty,
    ''' so later switches reuse the cached data and only Refresh reloads it. A load that returned no
    ''' rows is queued again on the next switch.
    ''' </summary>
    Private Sub OptionBar_ViewChanged(sender As Object, e As EventArgs) Handles OptionBar.ViewChanged
        Select Case Me.OptionBar.View
            Case ManagedServiceBar.ListType.ManagedService
                Me.ClientMSTabControl.SelectedTabPage = Me.XtraTabServices
            Case ManagedServiceBar.ListType.UserCentric
                If Me.ContactServiceDictionary.Count = 0 Then
                    If Me.AddTask(AddressOf AsyncLoadContactServices, Nothing) Then
                        StartAsyncTasks()
                    Else
                        Me.ShowAsyncWaitDialog()
                    End If
                End If
                Me.ClientMSTabControl.SelectedTabPage = Me.XtraTabUserCentric
            Case ManagedServiceBar.ListType.Locations
                If Me.LocationServiceDictionary.Count = 0 Then
                    If Me.AddTask(AddressOf AsyncLoadLocationServices, Nothing) Then
                        StartAsyncTasks()
                    Else
                        Me.ShowAsyncWaitDialog()
                    End If
                End If
                Me.ClientMSTabControl.SelectedTabPage = Me.XtraTabLocations
        End Select

        ' Leaving a view clears the selection context, so Edit and Remove are turned off until a
        ' suitable master row is focused again.
        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Managed_Services) Then
            Me.OptionBar.EditButton.Enabled = False
            Me.OptionBar.RemoveButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Refresh reloads the current view unconditionally, replacing its dictionary, and with it any
    ''' child lists cached on the old row objects.
    ''' </summary>
    Private Sub OptionBar_RefreshList(sender As Object, e As EventArgs) Handles OptionBar.RefreshList
        Select Case Me.OptionBar.View
            Case ManagedServiceBar.ListType.ManagedService
                If Me.AddTask(AddressOf AsyncLoadClientServices, Nothing) Then
                    StartAsyncTasks()
                Else
                    Me.ShowAsyncWaitDialog()
                End If
            Case ManagedServiceBar.ListType.UserCentric
                If Me.AddTask(AddressOf AsyncLoadContactServices, Nothing) Then
                    StartAsyncTasks()
                Else
                    Me.ShowAsyncWaitDialog()
                End If
            Case ManagedServiceBar.ListType.Locations
                If Me.AddTask(AddressOf AsyncLoadLocationServices, Nothing) Then
                    StartAsyncTasks()
                Else
                    Me.ShowAsyncWaitDialog()
                End If
        End Select
    End Sub

    Private Sub OptionBar_AddItem(sender As Object, e As System.EventArgs) Handles OptionBar.AddItem
        Dim addDialogControl As IManagedServiceDialogControl = Nothing
        addDialogControl = New AddManagedServiceToClient(Me.ClientID, Me.Repository)
        ' The dialog's Tag is read and queued inside the Using block, before the dialog is
        ' disposed. AsyncSaveAppliedService receives that object and tells add from edit by its
        ' type.
        Using msDiag As New ManagedServiceDialog
            msDiag.Init("Managed Service", addDialogControl)
            msDiag.SaveButton.Visible = False
            msDiag.CreateNewButton.Visible = True
            msDiag.RequiredFieldsLabel.Visible = False
            If Not msDiag.ShowDialog = Windows.Forms.DialogResult.OK Then Return
            If Me.AddTask(AddressOf AsyncSaveAppliedService, msDiag.Tag) Then
                StartAsyncTasks()
            Else
                Me.ShowAsyncWaitDialog(String.Format("The added Service Definition for Client {0} could not be saved. Please wait for the current task to complete and try again.", Me.ClientID))
            End If
        End Using
    End Sub

    Private Sub OptionBar_EditItem(sender As Object, e As EventArgs) Handles OptionBar.EditItem
        If Me.SelectedClientServiceKey Is Nothing Then Return
        ' The key can refer to a service that is no longer in the dictionary after a reload or
        ' removal, so both checks must pass before a dialog opens.
        If Not Me.ClientServiceDictionary.ContainsKey(Me.SelectedClientServiceKey) Then Return
        Dim editDialogControl As IManagedServiceDialogControl = Nothing
        ' The editor gets the MasterService instance held in the dictionary itself, not a lookup
        ' by ID.
        editDialogControl = New EditManagedServiceOnClient(Me.ClientID, Me.ClientServiceDictionary(Me.SelectedClientServiceKey), Me.Repository)


        Using msDiag As New ManagedServiceDialog
            msDiag.Init("Managed Service", editDialogControl)
            msDiag.SaveButton.Visible = True
            msDiag.AddButton.Visible = False
            msDiag.CreateNewButton.Visible = False
            msDiag.RequiredFieldsLabel.Visible = False
            If Not msDiag.ShowDialog = Windows.Forms.DialogResult.OK Then Return
            If Me.AddTask(AddressOf AsyncSaveAppliedService, msDiag.Tag) Then
                StartAsyncTasks()
            Else
                Me.ShowAsyncWaitDialog(String.Format("The edited Service Definition for Client {0} could not be saved. Please wait for the current task to complete and try again.", Me.ClientID))
            End If
        End Using
    End Sub

    Private Sub OptionBar_RemoveItem(sender As Object, e As EventArgs) Handles OptionBar.RemoveItem
        If Me.SelectedClientServiceKey Is Nothing Then Return
        If Not Me.ClientServiceDictionary.ContainsKey(Me.SelectedClientServiceKey) Then Return
        ' After confirmation, the dictionary's own MasterService object is queued, and the delete
        ' task uses its ServiceKey to drop it from the view.
        If MessageBox.Show(String.Format("Would you like to remove '{0}' from this Client?", Me.ClientServiceDictionary(Me.SelectedClientServiceKey).Name), "Remove this Managed Service?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            If Me.AddTask(AddressOf AsyncDeleteAppliedService, Me.ClientServiceDictionary(Me.SelectedClientServiceKey)) Then
                StartAsyncTasks()
            Else
                Me.ShowAsyncWaitDialog()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exports whichever grid belongs to the current view.
    ''' </summary>
    Private Sub OptionBar_ExportView(sender As Object, e As EventArgs) Handles OptionBar.ExportView
        Select Case Me.OptionBar.View
            Case ManagedServiceBar.ListType.ManagedService
                ManagedServiceUtility.ExportGridControl(Me.MSGridControl)
            Case ManagedServiceBar.ListType.UserCentric
                ManagedServiceUtility.ExportGridControl(Me.UCGridControl)
            Case ManagedServiceBar.ListType.Locations
                ManagedServiceUtility.ExportGridControl(Me.LSGridControl)
        End Select
    End Sub

#End Region

#Region "ManagedService Data methods"
    ''' <summary>
    ''' An existing entry keeps its object, and with it any cached child lists, and only takes the
    ''' new Count. Because the dictionary is changed in place rather than replaced, the event has to
    ''' be raised here by hand.
    ''' </summary>
    Private Sub AddClientMasterServiceToView(service As MasterService)
        If Me.ClientServiceDictionary.ContainsKey(service.ServiceKey) Then
            Me.ClientServiceDictionary(service.ServiceKey).Count = service.Count
        Else
            Me.ClientServiceDictionary.Add(service.ServiceKey, service)
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ClientServiceList"))
    End Sub

    ''' <summary>
    ''' The repository call runs inside the queued task; only the dictionary assignment, which fires
    ''' PropertyChanged and refreshes the bound grid, passes through RunInvokeOrNot. Failures are
    ''' logged and shown, and the previous list stays in place.
    ''' </summary>
    Private Sub AsyncLoadClientServices(ignored As Object)
        Try
            Dim msFromDatabase = Me.Repository.GetMasterServicesForClient(Me.ClientID)
            RunInvokeOrNot(Sub() Me.ClientServiceDictionary = msFromDatabase)
        Catch ex As Exception
            Dim message As String = String.Format("Error loading Managed Services for Client {0}. Message: {1}", Me.ClientID, ex.Message)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

    Private Sub AsyncLoadLocationServices(ignored As Object)
        Try
            Dim msLocationFromDatabase = Me.Repository.GetLocationsWithServices(Me.ClientID)
            RunInvokeOrNot(Sub() Me.LocationServiceDictionary = msLocationFromDatabase)
        Catch ex As Exception
            Dim message As String = String.Format("Error loading Location Managed Services for Client {0}. Message: {1}", Me.ClientID, ex.Message)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

    Private Sub AsyncLoadContactServices(ignored As Object)
        Try
            Dim contactFromDatabase = Me.Repository.GetMasterContactsWithServices(Me.ClientID)
            RunInvokeOrNot(Sub() Me.ContactServiceDictionary = contactFromDatabase)
        Catch ex As Exception
            Dim message As String = String.Format("Error loading Contact Managed Services for Client {0}. Message: {1}", Me.ClientID, ex.Message)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Two kinds of object are accepted: a ManagedServiceDefinition subclass saves one client-level
    ''' assignment, and an enumerable saves a batch of location assignments. A Nothing argument
    ''' makes GetType throw into the Catch, and any other type does nothing.
    ''' </summary>
    Private Sub AsyncSaveAppliedService(objectToSave As Object)
        Try
            ' IsSubclassOf is False for ManagedServiceDefinition itself, so only derived types
            ' enter this branch.
            If objectToSave.GetType.IsSubclassOf(GetType(ManagedServiceDefinition)) Then
                Dim ms As MasterService
                ' A MasterService, from the edit dialog, is used as is. Any other derived type is
                ' cast to MasterServiceDefinition and wrapped in a new MasterService carrying its
                ' Count. A type that is neither throws on the cast, and the Catch reports it.
                If objectToSave.GetType Is GetType(MasterService) Then
                    ms = objectToSave
                Else
                    Dim msDef As MasterServiceDefinition = objectToSave
                    ms = New MasterService(msDef)
                    ms.Count = msDef.Count
                    ms.ServiceType = EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Script 'TargetsFlags  = 8
                End If

                ' A single cross-reference ties the definition to this client with the service's
                ' Count. It goes through ApplyManagedServiceXRef and then AssignManagedServices,
                ' in the same order as the location branch.
                Dim msXref As New ManagedServiceXRef
                msXref.ServiceDefinitionID = ms.ServiceDefinitionID
                msXref.SearchID = 0
                msXref.ApplyCount = ms.Count
                msXref.TargetID = Me.ClientID
                msXref.TargetTypeFlags = EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Script

                Dim msXrefList As New List(Of ManagedServiceXRef)({msXref})
                Repository.ApplyManagedServiceXRef(msXrefList)
                Repository.AssignManagedServices(msXrefList)

                Repository.Audit_ApplyManagedService(ms.Name, ManagedConstants.ManagedTypeFlags.ST_Script, ClientID, ms.ServiceDefinitionID)
                ' The view is updated only after both repository calls and the audit succeed, so a
                ' failed save leaves the grid unchanged.
                RunInvokeOrNot(Sub() AddClientMasterServiceToView(ms))
            ElseIf objectToSave.GetType.GetInterfaces.Contains(GetType(System.Collections.IEnumerable)) Then
                ' The enumerable must actually be a List(Of DetailLocationService). Each item
                ' becomes one cross-reference with its LocationID as target, so three locations
                ' give three entries.
                Dim editMSL As List(Of DetailLocationService) = objectToSave
                Dim xRefList As New List(Of ManagedServiceXRef)

                For Each xRef In editMSL
                    xRefList.Add(New ManagedServiceXRef With {.ServiceDefinitionID = xRef.ServiceDefinitionID, .SearchID = 0, .ApplyCount = xRef.Count, .TargetID = xRef.LocationID, .TargetTypeFlags = EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Location})
                Next
                Repository.ApplyManagedServiceXRef(xRefList)
                Repository.AssignManagedServices(xRefList)
                ' The audit takes the definition ID from the first entry, so an empty list throws
                ' here, after the two repository calls, and ends in the Catch. This branch leaves
                ' the dictionaries untouched.
                Repository.Audit_UpdateManagedServiceForLocations(ClientID, xRefList(0).ServiceDefinitionID)
            End If
        Catch ex As Exception
            Dim message As String = String.Format("Error saving edited Managed Service(s). Message: {0}", ex.Message)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

    Private Sub AsyncDeleteAppliedService(objectToDelete As Object)
        ' Declared before Try so the Catch can put ms.Name into the error message.
        Dim ms As MasterService = objectToDelete
        Try
            Repository.DeleteManagedServiceXRef(ms.ServiceDefinitionID, ClientID, EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Script)
            Repository.Audit_RemoveManagedService(ms.Name, EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ST_Script, Me.ClientID, ms.ServiceDefinitionID)
            ' The entry is removed from the view only after the delete and the audit both succeed.
            ' The event is raised by hand because the dictionary is changed in place.
            RunInvokeOrNot(Sub()
                               Me.ClientServiceDictionary.Remove(ms.ServiceKey)
                               RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ClientServiceList"))
                           End Sub)
        Catch ex As Exception
            ' The format indices run out of order: {0} is the client ID, {1} the exception message
            ' and {2} the service name.
            Dim message As String = String.Format("Error deleting applied Managed Service '{2}' for Client {0}. Message: {1}", Me.ClientID, ex.Message, ms.Name)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

#End Region


End Class
