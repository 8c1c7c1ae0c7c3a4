' Shows the managed services applied to one group in a grid and lets the user refresh, apply, edit
' or remove them. Init stores the group ID and repository, sets the option bar buttons from a
' permission, and queues an initial load. Each repository call runs as a queued task through
' AddTask, and the result is then written to the GroupServices dictionary inside RunInvokeOrNot.
' The grid's DataSource is bound to GroupServicesList, which is rebuilt from that dictionary each
' time PropertyChanged names it. The dictionary is keyed by ServiceDefinitionID, so a service
' appears at most once.
Imports EvvaLinCommon

Public Class GroupManagedServicesControl
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Members"
    ''' <summary>
    ''' The grid binding set up in the constructor listens to this event, and every raise in this
    ''' class names GroupServicesList so the grid re-reads it.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, _
    ByVal e As System.ComponentModel.PropertyChangedEventArgs) _
    Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Set only by Init, so Init must run before the refresh, add, edit or remove handlers use the
    ''' repository or the group ID.
    ''' </summary>
    Private Property Repository As IManagedServiceRepository
    Private Property GroupID As Integer
#End Region

#Region "Getter/Setter"
    ''' <summary>
    ''' Starts as an empty dictionary rather than Nothing, so the Count check in Init works before
    ''' any load has finished.
    ''' </summary>
    Private _groupServices As New System.Collections.Generic.Dictionary(Of Integer, MasterServiceDefinition)
    ''' <summary>
    ''' Assigning a new dictionary raises the change for GroupServicesList, not for this property,
    ''' because the binding watches the list.
    ''' </summary>
    Private Property GroupServices As System.Collections.Generic.Dictionary(Of Integer, MasterServiceDefinition)
        Set(value As System.Collections.Generic.Dictionary(Of Integer, MasterServiceDefinition))
            _groupServices = value
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("GroupServicesList"))
        End Set
        Get
            Return _groupServices
        End Get
    End Property

    ''' <summary>
    ''' Hidden from designer serialization so the form designer does not write this bound list into
    ''' generated code.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property GroupServicesList As List(Of MasterServiceDefinition)
        Get
            ' The getter copies the dictionary values into a new list on each read, so the grid
            ' sees a fresh list after every change notification.
            If GroupServices IsNot Nothing Then
                Return GroupServices.Values.ToList()
            End If
            Return Nothing
        End Get
        Set(value As List(Of MasterServiceDefinition))
            ''Ignore sets (values)...this is just for binding reasons
        End Set
    End Property
#End Region

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ManagedServicesGridControl.DataBindings.Add("DataSource", Me, "GroupServicesList", True,
                                                        System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    ''' <summary>
    ''' The GroupID parameter shares the property's name, which is why the assignment below uses
    ''' Me.GroupID.
    ''' </summary>
    Sub Init(ByVal GroupID As Integer, ByVal managedServiceRepository As IManagedServiceRepository)

        ' One permission controls all three edit buttons together, and they are switched on or off
        ' as a set.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Groups_MngSrv_AddRem) Then
            Me.OptionBar.AddButton.Enabled = True
            Me.OptionBar.EditButton.Enabled = True
            Me.OptionBar.RemoveButton.Enabled = True
        Else
            Me.OptionBar.AddButton.Enabled = False
            Me.OptionBar.EditButton.Enabled = False
            Me.OptionBar.RemoveButton.Enabled = False
        End If

        Me.GroupID = GroupID
        Repository = managedServiceRepository

        ' The load is queued only while the dictionary is empty, so a repeated Init call after a
        ' load does not fetch again. An explicit refresh reloads regardless.
        If GroupServices.Count = 0 Then
            ' When AddTask returns False the load is not started, and a wait dialog is shown
            ' instead.
            If AddTask(AddressOf LoadGroupServicesAsync, Nothing, Nothing) Then
                StartAsyncTasks()
            Else
                ShowAsyncWaitDialog()
            End If
        End If
    End Sub

#Region "Events"
    Private Sub OptionBar_RefreshList(sender As Object, e As EventArgs) Handles OptionBar.RefreshList
        If AddTask(AddressOf LoadGroupServicesAsync, Nothing, Nothing) Then
            StartAsyncTasks()
        Else
            ShowAsyncWaitDialog()
        End If
    End Sub

    Private Sub OptionBar_AddItem(sender As Object, e As EventArgs) Handles OptionBar.AddItem
        Dim addControl As New AddManagedServiceControl(Repository, EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Group)
        Dim adSvc As New ManagedServiceDialog

        adSvc.Init("Managed Service", addControl)
        adSvc.SaveButton.Visible = False
        ' The Create New button stays visible in both branches, and only its Enabled state follows
        ' the create permission.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Library_ManagedService_Create) Then
            adSvc.CreateNewButton.Visible = True
            adSvc.CreateNewButton.Enabled = True
        Else
            adSvc.CreateNewButton.Visible = True
            adSvc.CreateNewButton.Enabled = False
        End If
        adSvc.RequiredFieldsLabel.Visible = False

        ' On OK the dialog's Tag is handed to the save task. AsyncSaveAppliedService acts only
        ' when that Tag is a MasterServiceDefinition.
        If adSvc.ShowDialog() = DialogResult.OK Then
            If AddTask(AddressOf AsyncSaveAppliedService, adSvc.Tag, Nothing) Then
                StartAsyncTasks()
            Else
                ShowAsyncWaitDialog("The new Service Definition could not be saved. Please wait for the current task to complete and try again.")
            End If
        End If
        adSvc.Dispose()
    End Sub

    Private Sub OptionBar_EditItem(sender As Object, e As EventArgs) Handles OptionBar.EditItem
        ' DirectCast of Nothing yields Nothing, so an empty focus falls through to the selection
        ' message below.
        Dim focusedItem As MasterServiceDefinition = DirectCast(ManagedServicesGridView.GetFocusedRow(), MasterServiceDefinition)
        If focusedItem Is Nothing Then
            System.Windows.Forms.MessageBox.Show("Please select a row", "Invalid Selection")
            Return
        End If

        Dim editControl As New AddEditServiceDefinitionControl(focusedItem, True, Repository)
        Dim editManService As New ManagedServiceDialog

        editManService.Init("Managed Service", editControl)
        editManService.AddButton.Visible = False

        If editManService.ShowDialog() = DialogResult.OK Then
            If AddTask(AddressOf AsyncSaveAppliedService, editManService.Tag, Nothing) Then
                StartAsyncTasks()
            Else
                ShowAsyncWaitDialog("The modified Service Definition could not be saved. Please wait for the current task to complete and try again.")
            End If
        End If
        editManService.Dispose()
    End Sub

    Private Sub OptionBar_RemoveItem(sender As Object, e As EventArgs) Handles OptionBar.RemoveItem

        Dim removeSvc As MasterServiceDefinition = DirectCast(ManagedServicesGridView.GetFocusedRow(), MasterServiceDefinition)
        If removeSvc Is Nothing Then
            System.Windows.Forms.MessageBox.Show("Please select a row", "Invalid Selection")
            Return
        End If
        If MessageBox.Show($"Would you like remove {removeSvc.Name} from this Group?", "Remove this Managed Service?", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            If AddTask(AddressOf AsyncDeleteAppliedService, removeSvc, Nothing) Then
                StartAsyncTasks()
            Else
                ShowAsyncWaitDialog()
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' An existing entry is updated in place, keeping the same object the grid already holds. For
    ''' example, if ID 7 is present with Count 1 and an incoming service 7 has Count 2, the entry
    ''' now shows Count 2 along with a SearchName looked up for the new SearchID. An unseen ID is
    ''' added as a new entry.
    ''' </summary>
    Private Sub AddGroupMasterServiceToView(service As MasterServiceDefinition)
        If GroupServices.ContainsKey(service.ServiceDefinitionID) Then
            GroupServices(service.ServiceDefinitionID).Count = service.Count
            GroupServices(service.ServiceDefinitionID).SearchID = service.SearchID
            GroupServices(service.ServiceDefinitionID).SearchName = Repository.GetSearchName(service.SearchID)
        Else
            GroupServices.Add(service.ServiceDefinitionID, service)
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("GroupServicesList"))
    End Sub

#Region "Async Methods"
    ''' <summary>
    ''' The parameter exists only to fit the AddTask delegate. The whole dictionary is replaced, so
    ''' a refresh drops entries that the repository no longer returns.
    ''' </summary>
    Private Sub LoadGroupServicesAsync(ByVal ignored As Object)
        Try
            Dim services As Dictionary(Of Integer, MasterServiceDefinition) = _
                Repository.GetMasterServicesForGroup(GroupID)
            RunInvokeOrNot(Sub()
                               GroupServices = services
                           End Sub)
        Catch ex As Exception
            Dim msg As String = String.Format("Error Loading Managed Services for Group {0}. Message: {1}", GroupID, ex.Message)
            LogEvent(msg)
            ShowThreadSafeDialog(msg, Nothing)
        End Try
    End Sub

    Private Sub AsyncSaveAppliedService(ByVal objectToSave As Object)
        Try
            ' The check compares exact types, so a subclass instance or any other Tag type is
            ' skipped without saving.
            If objectToSave.GetType Is GetType(MasterServiceDefinition) Then
                'Apply existing ManagedServiceDefinition to group
                Dim masterSvc As MasterServiceDefinition = DirectCast(objectToSave, MasterServiceDefinition)
                Dim svcXRef As New ManagedServiceXRef
                svcXRef.ServiceDefinitionID = masterSvc.ServiceDefinitionID
                svcXRef.SearchID = masterSvc.SearchID
                ' Each save applies the service to this group once, targeting GroupID with the
                ' Group type flag.
                svcXRef.ApplyCount = 1
                svcXRef.TargetID = GroupID
                svcXRef.TargetTypeFlags = EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Group
                ' The audit entry and the view update follow the apply call, so if the apply
                ' throws, neither happens and the error is logged and shown.
                Repository.ApplyManagedServiceXRef(New List(Of ManagedServiceXRef)({svcXRef}))
                Repository.Audit_ApplyManagedService(masterSvc.Name, EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Group, GroupID, masterSvc.ServiceDefinitionID)
                RunInvokeOrNot(Sub()
                                   AddGroupMasterServiceToView(masterSvc)
                               End Sub)
            End If
        Catch ex As Exception
            Dim msg As String = String.Format("Error saving Managed Service for Group {0}. Message: {1}", GroupID, ex.Message)
            LogEvent(msg)
            ShowThreadSafeDialog(msg, Nothing)
        End Try
    End Sub

    Private Sub AsyncDeleteAppliedService(ByVal objectToDelete As Object)
        Dim deleteSvc As MasterServiceDefinition
        ' A Nothing argument returns before the Try, so nothing is logged.
        If objectToDelete Is Nothing Then Return
        deleteSvc = DirectCast(objectToDelete, MasterServiceDefinition)

        Try
            ' The cross-reference is deleted first, then audited, and only then removed from the
            ' view. A failure at either repository step leaves the grid unchanged.
            Repository.DeleteManagedServiceXRef(deleteSvc.ServiceDefinitionID, GroupID, EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Group)
            Repository.Audit_RemoveManagedService(deleteSvc.Name, EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Group, GroupID, deleteSvc.ServiceDefinitionID)
            RunInvokeOrNot(Sub()
                               ' Dictionary.Remove returns False rather than throwing when the key
                               ' is already gone, so removing twice does no harm.
                               GroupServices.Remove(deleteSvc.ServiceDefinitionID)
                               RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("GroupServicesList"))
                           End Sub)
        Catch ex As Exception
            Dim msg As String = String.Format("Error deleting applied Managed Service '{2}' for Group {0}. Message: {1}", GroupID, ex.Message, deleteSvc.Name)
            LogEvent(msg)
            ShowThreadSafeDialog(msg, Nothing)
        End Try
    End Sub

#End Region

End Class
