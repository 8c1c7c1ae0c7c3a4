Imports DevExpress.XtraGrid.Views.Base

Public Class AddManagedServiceControl
    Inherits MireVia.AsyncUIBaseControl
    Implements IValidateControl, ComponentModel.INotifyPropertyChanged

#Region "Widget"

    ''' <summary>
    ''' Repository and ServiceType stay unset here, so the loads in Init rely on the other
    ''' constructor.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Sub New(ByVal managedServiceRepository As IManagedServiceRepository, ByVal ServiceTypeFlag As EvvaLinCommon.ManagedConstants.ManagedTypeFlags)

        ' This call is required by the designer.
        InitializeComponent()
        Repository = managedServiceRepository
        ServiceType = ServiceTypeFlag

        'If saving a service, show the appropriate search control. This is the only control custom to a certain type of managed product
        Select Case ServiceType
            ' The search lookup and the quantity box share the same position, so each type shows
            ' exactly one pair. Any other type keeps the designer defaults: search shown, quantity
            ' hidden.
            Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Service
                LimitToSearchLookupEdit.Visible = True
                LimitToSearchLabel.Visible = True
                QuantityTextEdit.Visible = False
                QuantityLabel.Visible = False
            Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ToBeDecidedService
                LimitToSearchLookupEdit.Visible = False
                LimitToSearchLabel.Visible = False
                QuantityTextEdit.Visible = True
                QuantityLabel.Visible = True
            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' Call once after construction. Calling it again would add a second DataSource binding.
    ''' </summary>
    Public Sub Init() Implements IValidateControl.Init

        'Configure data binding control
        SetDataBindings()

        'Try to add an async task. If successfull, start.
        If Me.AddTask(AddressOf AsyncLoadClientServiceDefinitions, Nothing) Then
            ' Searches are queued only when the definitions task was accepted. Both tasks then
            ' start with a single StartAsyncTasks call.
            Me.AddTask(AddressOf AsyncLoadSearches, Nothing)
            StartAsyncTasks()
        Else
            ShowAsyncWaitDialog("The Client Type Service Definitions could not be loaded. Please wait for the current task to complete and try again.")
        End If

        'NeedsSaving = false as nothing will change before the user has had ability to change it.
        'This should only be set false during IsInputValid() and the delegate line 
        'should only be set true AFTER the user has done some action that changes the state of 
        '"NeedsSaving" on the control.
        NeedsSaving = False

    End Sub

#End Region

#Region "Interface"

    ''' <summary>
    ''' Used to monitor when a Service Definition has been edited in order to inform the 
    ''' GridControl to Auto Refresh.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Properties"

    ''' <summary>
    ''' Contains the list of Master Service Definitions to present to the user as a product
    ''' </summary>
    ''' <remarks></remarks>
    Private _clientServices As New Dictionary(Of Integer, MasterServiceDefinition)

    ''' <summary>
    ''' Repository containing CRUD methods
    ''' </summary>
    ''' <remarks></remarks>
    Private Property Repository As IManagedServiceRepository

    ''' <summary>
    ''' Contains the list of Master Service Definitions to present to the user as a product
    ''' </summary>
    ''' <remarks></remarks>
    Private Property MasterServices As Dictionary(Of Integer, MasterServiceDefinition)
        Get
            Return _clientServices
        End Get
        Set(value As Dictionary(Of Integer, MasterServiceDefinition))
            _clientServices = value
            ' The event names ClientServicesList, not MasterServices, because that is the property
            ' the grid's DataSource is bound to.
            RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs("ClientServicesList"))
        End Set
    End Property

    Private Property SelectedServiceDefID As Integer

    Private Property ServiceType As EvvaLinCommon.ManagedConstants.ManagedTypeFlags

    Private Property SearchComplete As Boolean = False

    Public Property NeedsSaving As Boolean = False Implements IValidateControl.NeedsSaving

    Public Property ClientServicesList As List(Of MasterServiceDefinition)
        Get
            If MasterServices Is Nothing Then
                Return Nothing
            Else
                ' Each read returns a new list, so changes to it do not reach MasterServices.
                Return MasterServices.Values.ToList
            End If
        End Get
        Set(value As List(Of MasterServiceDefinition))

        End Set
    End Property


    Private _Searches As List(Of ManagedServiceUtility.ComboboxItem)
    Public Property Searches As List(Of ManagedServiceUtility.ComboboxItem)
        Get
            Return _Searches
        End Get
        Set(value As List(Of ManagedServiceUtility.ComboboxItem))
            _Searches = value
        End Set
    End Property

#End Region

#Region "Controls"

    ''' <summary>
    ''' When focus changes, we record the selected Service Definition.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ManagedServicesGridView_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles ManagedServicesGridView.FocusedRowChanged
        Dim selectedServiceDef As MasterServiceDefinition
        selectedServiceDef = DirectCast(ManagedServicesGridView.GetFocusedRow, MasterServiceDefinition)

        If Not selectedServiceDef Is Nothing Then
            SelectedServiceDefID = selectedServiceDef.ServiceDefinitionID
        Else
            ' Assigning Nothing to an Integer stores 0. IsInputValid treats 0 as no selection.
            SelectedServiceDefID = Nothing
        End If
    End Sub

    ''' <summary>
    ''' When in Search mode, we filter as the user types.
    ''' 
    ''' Note: We restart the timer if the user is still entering data.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SearchTextEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SearchTextEdit.KeyDown

        'As the user enters data, need to start over.
        SearchComplete = False
        ' Stopping and restarting resets the 300 ms interval. The filter then runs 300 ms after
        ' the last keystroke.
        SearchTimer.Stop()
        SearchTimer.Start()

        'Always start search if return is pressed.
        If e.KeyCode = Keys.Enter Then
            DoSearchFilter()
        End If
    End Sub

    ''' <summary>
    ''' As soon as the user leaves the search box, we execute the search unless it is already completed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SearchTextEdit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchTextEdit.Leave
        DoSearchFilter()
    End Sub

    ''' <summary>
    ''' Start search if user does not change the value within a certain period.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SearchTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchTimer.Tick
        DoSearchFilter()
    End Sub

#End Region

#Region "ITabControls and IUserControl methods"

    Public Function GetFieldData() As Object Implements IValidateControl.GetFieldData
        Dim searchitem As ManagedServiceUtility.ComboboxItem

        Select Case ServiceType
            Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Service
                ' The indexer throws KeyNotFoundException when SelectedServiceDefID is not in the
                ' catalog, so call IsInputValid first.
                Dim serviceDefinition = MasterServices(SelectedServiceDefID)

                searchitem = DirectCast(LimitToSearchLookupEdit.GetSelectedDataRow, ManagedServiceUtility.ComboboxItem)

                ' With no search selected, SearchID keeps whatever value it already held.
                If searchitem Is Nothing = False Then
                    serviceDefinition.SearchID = CInt(searchitem.Value)
                End If

                Return serviceDefinition

            Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ToBeDecidedService
                Dim serviceDefinition = MasterServices(SelectedServiceDefID)

                ' CInt throws on empty text. IsInputValid rejects empty text and values of 0 or
                ' less. The five-character limit keeps the value within Integer range.
                serviceDefinition.Count = CInt(QuantityTextEdit.Text)

                Return serviceDefinition

            Case Else
        End Select


        ' Types other than Service and ToBeDecidedService return Nothing.
        Return Nothing

    End Function


    Public Function IsInputValid(ByRef ErrorMessage As String) As Boolean Implements MireVia.IValidateControl.IsInputValid

        If SelectedServiceDefID <= 0 Then
            ErrorMessage = "Please select a Managed Service to apply."
            Return False
        End If

        Select Case ServiceType
            Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ToBeDecidedService
                ' OrElse stops CInt from being called when the text is empty.
                If String.IsNullOrEmpty(QuantityTextEdit.Text) OrElse Not CInt(QuantityTextEdit.Text) > 0 Then
                    ErrorMessage = "The quantity to apply must be greater than 0."
                    Return False
                End If

            Case Else
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Provides a pop out edit.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AuxillaryButtonClick() Implements IValidateControl.AuxillaryButtonClick

        Dim control As AddEditServiceDefinitionControl

        Select Case ServiceType
            Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Service
                control = New AddEditServiceDefinitionControl(EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Service, Repository)
            ' Every type other than Service opens the editor in ToBeDecidedService mode.
            Case Else
                control = New AddEditServiceDefinitionControl(EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ToBeDecidedService, Repository)
        End Select

        Using EditDilog As New ManagedServiceDialog()
        EditDilog.Init("Managed Service Definition", control)

        EditDilog.SaveButton.Visible = False

        ' Only OK saves. The dialog's Tag is passed to AsyncSaveNewServiceDefinition, which casts
        ' it to ManagedServiceDefinition. Any other Tag makes the cast throw, and that error is
        ' logged and shown.
        If EditDilog.ShowDialog() = DialogResult.OK Then
            'Actives selection on the grid after add request is issued.
            If Me.AddTask(AddressOf AsyncSaveNewServiceDefinition, EditDilog.Tag) Then
                StartAsyncTasks()
            Else
                ShowAsyncWaitDialog("The new Service Definition could not be saved. Please wait for the current task to complete and try again.")
            End If
        End If
        End Using
    End Sub

#End Region

    ''' <summary>
    '''  Data binding of the Managed Services datatable to the PropertyChanged event on "MasterServices" 
    ''' </summary>
    ''' <remarks>Necessary because MasterServices and the datatable are not the same object. </remarks>
    Private Sub SetDataBindings()
        ' The grid is bound to ClientServicesList, which builds a new list from the dictionary on
        ' every read. A PropertyChanged event naming that property makes the grid pick up the new
        ' list.
        ManagedServicesGridControl.DataBindings.Add("DataSource", Me, "ClientServicesList", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    ''' <summary>
    ''' Does the search on the grid view.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DoSearchFilter()

        SearchTimer.Stop()
        ' SearchComplete stops the timer, Enter and Leave from applying the same filter twice. The
        ' flag is cleared again on the next key press.
        If SearchComplete = False Then
            ManagedServicesGridView.ApplyFindFilter(SearchTextEdit.Text)
            ' The handler ignores its sender and arguments and reads the focused row itself, so
            ' calling it here keeps SelectedServiceDefID in step after the filter moves focus. A
            ' filter that leaves no rows sets it to 0.
            ManagedServicesGridView_FocusedRowChanged(Nothing, Nothing)
            SearchComplete = True
        End If

    End Sub

#Region "Async Methods"

    ''' <summary>
    ''' Loads the client services available to the user.
    ''' </summary>
    ''' <param name="ignored"></param>
    ''' <remarks></remarks>
    Private Sub AsyncLoadClientServiceDefinitions(ByVal ignored As Object)
        Try

            Dim filter As EvvaLinCommon.ManagedConstants.ManagedTypeFlags
            Select Case ServiceType
                Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.Service
                    ' Several flags are combined because the Service catalog covers three
                    ' subtypes. Any other type leaves filter at its default value.
                    filter = EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ServiceBasic Or
                              EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ServiceForServers Or
                              EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ComputerOptimizationService

                Case EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ToBeDecidedService
                    filter = EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ToBeDecidedService Or
                              EvvaLinCommon.ManagedConstants.ManagedTypeFlags.FlatRateService

                Case Else

            End Select

            Dim newList = Repository.GetCatalogServiceDefinitions(filter)

            ' The setter raises PropertyChanged, which the bound grid handles, so the assignment
            ' is passed through RunInvokeOrNot while the repository call stays outside it.
            RunInvokeOrNot(Sub()
                               MasterServices = newList
                           End Sub)

        Catch ex As Exception
            Dim msg As String = "Error loading Managed Service Definitions. Message: " & ex.Message
            modUtil.LogEvent(msg)
            Me.ShowThreadSafeDialog(msg)

        End Try
    End Sub

    Private Sub FinishAsyncLoadClientServiceDefinitions()
        NeedsSaving = False
    End Sub

    ''' <summary>
    ''' Load Searches
    ''' </summary>
    ''' <param name="ignored"></param>
    ''' <remarks></remarks>
    Private Sub AsyncLoadSearches(ByVal ignored As Object)
        Try

            Dim newList = Repository.GetSearchComboboxItems

            RunInvokeOrNot(Sub()
                               Searches = newList
                               LimitToSearchLookupEdit.Properties.DataSource = Searches
                           End Sub)
        Catch ex As Exception
            Dim msg As String = "Error loading Searches. Message: " & ex.Message
            modUtil.LogEvent(msg)
            Me.ShowThreadSafeDialog(msg)

        End Try
    End Sub

    ''' <summary>
    ''' Save a new Service Definition
    ''' </summary>
    ''' <param name="ServiceDefinitionObject"></param>
    ''' <remarks></remarks>
    Private Sub AsyncSaveNewServiceDefinition(ByVal serviceDefinitionObject As Object)
        Try

            '--- Cast service definition so we can fetch its ID.
            Dim serviceDefinition As ManagedServiceDefinition = DirectCast(serviceDefinitionObject, ManagedServiceDefinition)

            'Generate a new guid if one hasn't been created yet (in case the same product runs across different
            'servers).
            If serviceDefinition.ServiceDefinitionGuid = Guid.Empty Then
                serviceDefinition.ServiceDefinitionGuid = Guid.NewGuid
            End If

            ' A ToBeDecidedService definition is stored with the same flag combination that the
            ' ToBeDecidedService catalog load filters on.
            If serviceDefinition.ServiceType = EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ToBeDecidedService Then
                serviceDefinition.ServiceType = EvvaLinCommon.ManagedConstants.ManagedTypeFlags.ToBeDecidedService Or
                                                EvvaLinCommon.ManagedConstants.ManagedTypeFlags.FlatRateService
            End If

            '--- Insert the new service definition into the database.
            Dim newId = Repository.SetManagedServiceDefinition(serviceDefinition)

            '--- Add the new definition to the catalog.
            If newId > 0 Then

                '--- Track the event.
                Repository.Audit_CreateManagedServiceDef(serviceDefinition.Name, newId)

                RunInvokeOrNot(Sub()

                                   'Set new ID and add to master.
                                   serviceDefinition.ServiceDefinitionID = newId
                                   MasterServices.Add(serviceDefinition.ServiceDefinitionID, New MasterServiceDefinition(serviceDefinition))

                                   ' Adding to the dictionary does not go through the
                                   ' MasterServices setter, so the event is raised here to make
                                   ' the grid binding read ClientServicesList again.
                                   RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs("ClientServicesList"))

                               End Sub)
            Else
                ' A returned ID of 0 or less counts as a failed insert. The audit call runs only
                ' after this check passes.
                ShowThreadSafeDialog("There was an error saving the new Managed Service Definition to the database.", "Error")
            End If
        Catch ex As Exception
            Dim msg As String = "Error saving new Managed Service Definition to the Catalog. Message: " & ex.Message
            modUtil.LogEvent(msg)
            Me.ShowThreadSafeDialog(msg, "Error")

        End Try
    End Sub

#End Region


End Class
