' Adds or edits either a managed service definition (catalog or group style) or a location/client
' managed service; which one depends on the constructor used. Each constructor records the
' repository, whether the item is new, the dialog style and the object being edited. Init must
' then run: it installs validation rules, fills the type combo box for that style, binds the
' editors to ServiceDefinition or Service, and clears NeedsSaving. Editor change handlers set
' NeedsSaving, and the host calls IsInputValid and then GetFieldData to get the edited object
' back. For an existing group definition, Init queues AsyncLoadSearches, which fills the search
' lookup and preselects the saved search.
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedConstants
Imports MireVia.ManagedServiceUtility
Imports mirevia.PublicFieldSearches
Imports mirevia.PublicFieldSearchesDataTableAdapters
Imports mirevia.Repository
Imports SearchInstance = mirevia.PublicFieldSearches.SearchRow
Public Class AddEditServiceDefinitionControl
    Implements IValidateControl

    ''' <summary>
    ''' Creates a new catalog definition. DialogStyle keeps its Catalog default, and ServiceType is
    ''' left unset, so Init preselects no type and the user must choose one.
    ''' </summary>
    Public Sub New(repo As IManagedServiceRepository)
        InitializeComponent()

        Repository = repo
        IsNew = True

        ' ServiceDefinition already holds the instance created by the field initializer, so it can
        ' be written to here without assigning it first.
        ServiceDefinition.ServiceDefinitionGuid = Guid.NewGuid()
        ServiceDefinition.IsDeployed = False
    End Sub

    ''' <summary>
    ''' SetTypeOverride makes Init preselect the type even though IsNew is True. Search maps to
    ''' Group style, and any flag not listed keeps the Catalog default. For Search, no Group combo
    ''' item matches, so the combo stays unselected.
    ''' </summary>
    Public Sub New(definitionType As EvvaLinCommon.ManagedConstants.ManagedTypeFlags, repo As IManagedServiceRepository)
        InitializeComponent()

        Repository = repo
        IsNew = True
        SetTypeOverride = True

        ServiceDefinition.ServiceDefinitionGuid = Guid.NewGuid()
        ServiceDefinition.IsDeployed = False
        ServiceDefinition.ServiceType = definitionType

        Select Case definitionType
            Case ManagedTypeFlags.Search
                DialogStyle = DialogType.Group
            Case ManagedTypeFlags.Client
                DialogStyle = DialogType.Client
            Case ManagedTypeFlags.Location
                DialogStyle = DialogType.Location
        End Select
    End Sub

    ''' <summary>
    ''' Constructor used for when editing an existing ServiceDefinition
    ''' </summary>
    ''' <param name="definition"></param>
    ''' <remarks></remarks>
    Public Sub New(definition As MasterServiceDefinition, isGroup As Boolean, repo As IManagedServiceRepository)
        InitializeComponent()

        Repository = repo
        IsNew = False
        ' Replaces the default instance with the caller's object, so the bindings set up in Init
        ' edit that object in place.
        ServiceDefinition = definition
        If isGroup Then
            DialogStyle = DialogType.Group
        Else
            DialogStyle = DialogType.Catalog
        End If
    End Sub

    'Constructor used for editing Manage Services excluding search and deployed values. (Location)
    Public Sub New(serviceToEdit As MasterService)
        InitializeComponent()

        ' No repository is set here. That works because an existing Location only runs the
        ' quantity check in IsInputValid and never reaches a Repository call.
        IsNew = False
        DialogStyle = DialogType.Location
        Service = serviceToEdit
    End Sub

    ''' <summary>
    ''' Call once after construction. Each call appends combo items and adds data bindings, so a
    ''' second call would duplicate them.
    ''' </summary>
    Public Sub Init() Implements IValidateControl.Init
        SetInputValidationRules()
        ' The order of items added below is the index mapping that SetSeviceTypeInComboBox relies
        ' on. Reordering them means updating the indices there too.
        TypeObjectList = New List(Of ComboboxItem)

        Select Case DialogStyle
            Case DialogType.Catalog
                ' The combined Client Or Location flag is offered as a single choice.
                TypeObjectList.Add(New ComboboxItem("Client/Location", ManagedTypeFlags.Client Or ManagedTypeFlags.Location))
                TypeObjectList.Add(New ComboboxItem("Computer", ManagedTypeFlags.Computer))
                TypeObjectList.Add(New ComboboxItem("Contact", ManagedTypeFlags.Contact))
                TypeObjectList.Add(New ComboboxItem("Network Device", ManagedTypeFlags.NetworkDevice))
                SetDataBindings()

                If IsNew Then
                    TitleLabelControl.Text = "Add New Managed Service"
                Else
                    TitleLabelControl.Text = "Edit Managed Service"
                End If

                ' Once a definition is deployed, its type can no longer be changed.
                If Not IsNew AndAlso ServiceDefinition.IsDeployed Then
                    TypeComboBox.Enabled = False
                    DeploymentLabel.Visible = True
                End If
            Case DialogType.Group
                TypeObjectList.Add(New ComboboxItem("Computer", ManagedTypeFlags.Computer))
                TypeObjectList.Add(New ComboboxItem("Contact", ManagedTypeFlags.Contact))
                TypeObjectList.Add(New ComboboxItem("Network Device", ManagedTypeFlags.NetworkDevice))
                SetDataBindings()
                TypeComboBox.Enabled = True

                If IsNew Then
                    TitleLabelControl.Text = "New Group Managed Service"
                    NameTextEdit.Enabled = True
                    SKUTextEdit.Enabled = True
                    DeploymentLabel.Enabled = False
                    DeploymentLabel.Visible = False
                Else
                    TitleLabelControl.Text = "Edit Group Managed Service"
                    NameTextEdit.Enabled = False
                    SKUTextEdit.Enabled = False
                    DescriptionMemoEdit.Enabled = False

                    ' The search lookup is shown only when editing an existing group definition.
                    LimitToSearchLookupEdit.Visible = True
                    LimitToSearchLabel.Visible = True
                    ' AddTask returns False when the task cannot be queued; the user is then asked
                    ' to retry later and the lookup stays empty.
                    If AddTask(AddressOf AsyncLoadSearches, Nothing, Nothing) Then
                        StartAsyncTasks()
                    Else
                        ShowAsyncWaitDialog("The Searches could not be loaded. Please wait for the current task to complete and try again.")
                    End If

                    If ServiceDefinition.IsDeployed Then
                        TypeComboBox.Enabled = False
                        DeploymentLabel.Enabled = True
                        DeploymentLabel.Visible = True
                    Else
                        DeploymentLabel.Enabled = False
                        DeploymentLabel.Visible = False
                    End If
                End If
            Case DialogType.Location
                TypeObjectList.Add(New ComboboxItem("Client/Location", ManagedTypeFlags.Client Or ManagedTypeFlags.Location))
                ' Service is Nothing when this style came from the type constructor. A blank
                ' MasterService gives the bindings a source, and its ServiceType is forced to
                ' Location.
                If Service Is Nothing Then Service = New MasterService
                Service.ServiceType = ManagedTypeFlags.Location

                ' Location binds to Service through the alternate bindings, which also bind the
                ' quantity editor to Count.
                SetAlternateDataBindings()
                If Not IsNew Then
                    TitleLabelControl.Text = "Edit Location Managed Service"
                    QuantityTextEdit.Visible = True
                    QuantityLabel.Visible = True

                    NameTextEdit.Enabled = False
                    SKUTextEdit.Enabled = False
                    DeploymentLabel.Enabled = False
                    TypeComboBox.Enabled = False

                    DeploymentLabel.Visible = False
                Else
                    TitleLabelControl.Text = "Add New Location Managed Service"
                End If
            Case DialogType.Client
                TypeObjectList.Add(New ComboboxItem("Client/Location", ManagedTypeFlags.Client Or ManagedTypeFlags.Location))
                ' Client creates a Service object, but the editors below bind to
                ' ServiceDefinition, and GetFieldData also returns ServiceDefinition for this
                ' style.
                If Service Is Nothing Then Service = New MasterService
                Service.ServiceType = ManagedTypeFlags.Client

                SetDataBindings()
                If Not IsNew Then
                    TitleLabelControl.Text = "Edit Managed Service"
                    QuantityTextEdit.Visible = True
                    QuantityLabel.Visible = True

                    NameTextEdit.Enabled = False
                    SKUTextEdit.Enabled = False
                    DeploymentLabel.Enabled = False
                    TypeComboBox.Enabled = False

                    DeploymentLabel.Visible = False
                Else
                    TitleLabelControl.Text = "Add New Managed Service"
                End If
        End Select
        ' Items are added after the Select so that every style shares this one step.
        TypeComboBox.Properties.Items.AddRange(TypeObjectList)
        ' Only existing items or type-overridden new ones get a preselected type. For example, a
        ' new plain catalog definition starts with nothing selected, so the type rule forces a
        ' choice.
        If Not IsNew Or SetTypeOverride Then
            SetSeviceTypeInComboBox()
        End If

        ' Binding and preselection raise the change events that set NeedsSaving, so the flag is
        ' cleared last.
        NeedsSaving = False
    End Sub

#Region "Private functions"
    'Private variables
    Private Enum DialogType
        Catalog = 1
        Group = 2
        Location = 3
        Client = 4
    End Enum

    'Private member variables
    Private _Repository As IManagedServiceRepository
    Private _IsNew As Boolean
    Private _SetTypeOverride As Boolean = False

    Private _Service As MasterService
    ''' <summary>
    ''' Created eagerly so that the constructors can set fields on it before, or instead of,
    ''' replacing it.
    ''' </summary>
    Private _ServiceDefinition As MasterServiceDefinition = New MasterServiceDefinition
    Private _TypeObjectList As List(Of ComboboxItem)
    ''' <summary>
    ''' Any constructor that does not assign a style gets Catalog.
    ''' </summary>
    Private _DialogStyle As DialogType = DialogType.Catalog

    'Data Access
    Private Property Repository As IManagedServiceRepository
        Get
            Return _Repository
        End Get
        Set(value As IManagedServiceRepository)
            _Repository = value
        End Set
    End Property

    Private Property IsNew As Boolean
        Get
            Return _IsNew
        End Get
        Set(value As Boolean)
            _IsNew = value
        End Set
    End Property

    Private Property SetTypeOverride As Boolean
        Get
            Return _SetTypeOverride
        End Get
        Set(value As Boolean)
            _SetTypeOverride = value
        End Set
    End Property

    Private Property Service As MasterService
        Get
            Return _Service
        End Get
        Set(value As MasterService)
            _Service = value
        End Set
    End Property
    Private Property ServiceDefinition As MasterServiceDefinition
        Get
            Return _ServiceDefinition
        End Get
        Set(value As MasterServiceDefinition)
            _ServiceDefinition = value
        End Set
    End Property

    Private Property TypeObjectList As List(Of ComboboxItem)
        Get
            Return _TypeObjectList
        End Get
        Set(value As List(Of ComboboxItem))
            _TypeObjectList = value
        End Set
    End Property
    Private Property DialogStyle As DialogType
        Get
            Return _DialogStyle
        End Get
        Set(value As DialogType)
            _DialogStyle = value
        End Set
    End Property
    ''' <summary>
    ''' Set by the change handlers, and cleared at the end of Init and after the saved search is
    ''' preselected.
    ''' </summary>
    Public Property NeedsSaving As Boolean = False Implements IValidateControl.NeedsSaving
#End Region

    ''' <summary>
    ''' Any change to these editors marks the control dirty, including changes pushed in by the
    ''' bindings during Init.
    ''' </summary>
    Private Sub ValueChanged(sender As Object, e As EventArgs) Handles _
        SKUTextEdit.TextChanged,
        NameTextEdit.TextChanged,
        TypeComboBox.EditValueChanged, DescriptionMemoEdit.TextChanged
        NeedsSaving = True
    End Sub

    Private Sub LimitToSearchLookupEdit_EditValueChanged(sender As Object, e As EventArgs) Handles LimitToSearchLookupEdit.EditValueChanged
        Dim editor As DevExpress.XtraEditors.LookUpEdit = sender
        ' The lookup's data source is List(Of ComboboxItem), so the selected row is a
        ' ComboboxItem. It is Nothing when the selection is cleared, in which case nothing
        ' changes.
        Dim selectedItem As ComboboxItem = editor.GetSelectedDataRow()
        If selectedItem Is Nothing Then Return

        Select Case DialogStyle
            Case DialogType.Catalog, DialogType.Group
                ' The item's Value holds the search ID and its Name the display name; both are
                ' copied onto the definition.
                ServiceDefinition.SearchID = CInt(selectedItem.Value)
                ServiceDefinition.SearchName = selectedItem.Name
            Case DialogType.Location
        End Select
        NeedsSaving = True
    End Sub


    Public Function GetFieldData() As Object Implements IValidateControl.GetFieldData
        Select Case DialogStyle
            Case DialogType.Location
                ' Run IsInputValid first: if no type is selected, SelectedItem is Nothing and this
                ' cast fails. Choosing "Client/Location" here stores Client Or Location, replacing
                ' the Location value set in Init.
                Service.ServiceType = DirectCast(DirectCast(TypeComboBox.SelectedItem, ComboboxItem).Value, ManagedTypeFlags)
                Return Service
            Case Else
                ServiceDefinition.ServiceType = DirectCast(DirectCast(TypeComboBox.SelectedItem, ComboboxItem).Value, ManagedTypeFlags)
                Return ServiceDefinition
        End Select
    End Function

    ''' <summary>
    ''' Checks run in the order SKU, name, type and then SKU uniqueness. The first failure returns
    ''' False with that rule's message in ErrorMessage.
    ''' </summary>
    Public Function IsInputValid(ByRef ErrorMessage As String) As Boolean Implements IValidateControl.IsInputValid
        Select Case DialogStyle
            Case DialogType.Catalog
                If (Not SKU_DxValidationProvider.Validate) Then
                    ErrorMessage = SKU_DxValidationProvider.GetValidationRule(SKUTextEdit).ErrorText
                    Return False
                End If

                If (Not Name_DxValidationProvider.Validate) Then
                    ErrorMessage = Name_DxValidationProvider.GetValidationRule(NameTextEdit).ErrorText
                    Return False
                End If

                If (Not Type_DxValidationProvider.Validate) Then
                    ErrorMessage = Type_DxValidationProvider.GetValidationRule(TypeComboBox).ErrorText
                    Return False
                End If

                ' Only new items are checked against the repository, so editing an existing
                ' definition never queries it.
                If IsNew AndAlso Repository.DoesSKUExist(SKUTextEdit.Text) Then
                    ErrorMessage = "This SKU already exists, please enter a unique SKU."
                    SKUTextEdit.SelectAll()
                    Return False
                Else
                    Return True
                End If
            Case DialogType.Group
                ' Group style accepts input without any checks.
                Return True
            Case DialogType.Location, DialogType.Client

                If IsNew Then
                    If (Not SKU_DxValidationProvider.Validate) Then
                        ErrorMessage = SKU_DxValidationProvider.GetValidationRule(SKUTextEdit).ErrorText
                        Return False
                    End If

                    If (Not Name_DxValidationProvider.Validate) Then
                        ErrorMessage = Name_DxValidationProvider.GetValidationRule(NameTextEdit).ErrorText
                        Return False
                    End If

                    If (Not Type_DxValidationProvider.Validate) Then
                        ErrorMessage = Type_DxValidationProvider.GetValidationRule(TypeComboBox).ErrorText
                        Return False
                    End If

                    If IsNew AndAlso Repository.DoesSKUExist(SKUTextEdit.Text) Then
                        ErrorMessage = "This SKU already exists, please enter a unique SKU."
                        SKUTextEdit.SelectAll()
                        Return False
                    End If
                Else
                    ' Existing location or client services are checked only for quantity, since
                    ' their other fields are disabled in Init.
                    If (Not Quantity_DxValidationProvider.Validate) Then
                        ErrorMessage = Quantity_DxValidationProvider.GetValidationRule(QuantityTextEdit).ErrorText
                        Return False
                    Else
                        Return True
                    End If
                End If
        End Select
        ' Reached when a new location or client service passes every check.
        Return True
    End Function

    ''' <summary>
    ''' This control has no auxiliary action.
    ''' </summary>
    Public Sub AuxillaryButtonClick() Implements IValidateControl.AuxillaryButtonClick
        Exit Sub
    End Sub

    Private Sub SetInputValidationRules()
        ' Only the SKU and name providers receive rules here. The type and quantity providers are
        ' validated in IsInputValid with whatever rules they already carry.
        Dim SKUEmpty As New FieldValidation.CustomTextLengthRule(1)
        SKUEmpty.ErrorText = "SKU field is required."
        SKUEmpty.ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default
        SKU_DxValidationProvider.SetValidationRule(SKUTextEdit, SKUEmpty)

        Dim NameEmpty As New FieldValidation.CustomTextLengthRule(1)
        NameEmpty.ErrorText = "Name field is required."
        NameEmpty.ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default
        Name_DxValidationProvider.SetValidationRule(NameTextEdit, NameEmpty)
    End Sub

    Private Sub SetDataBindings()
        ' OnPropertyChanged writes each change straight back to the object, so GetFieldData
        ' returns the current values without copying from the editors.
        SKUTextEdit.DataBindings.Add("Text", ServiceDefinition, "SKU", True, DataSourceUpdateMode.OnPropertyChanged)
        NameTextEdit.DataBindings.Add("Text", ServiceDefinition, "Name", True, DataSourceUpdateMode.OnPropertyChanged)
        DescriptionMemoEdit.DataBindings.Add("Text", ServiceDefinition, "Description", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    Private Sub SetAlternateDataBindings()
        SKUTextEdit.DataBindings.Add("Text", Service, "SKU", True, DataSourceUpdateMode.OnPropertyChanged)
        NameTextEdit.DataBindings.Add("Text", Service, "Name", True, DataSourceUpdateMode.OnPropertyChanged)
        DescriptionMemoEdit.DataBindings.Add("Text", Service, "Description", True, DataSourceUpdateMode.OnPropertyChanged)
        ' Count is shown and edited through the quantity editor.
        QuantityTextEdit.DataBindings.Add("Text", Service, "Count", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    ''' <summary>
    ''' Maps the edited object's ServiceType onto the combo index, following the item order built in
    ''' Init.
    ''' </summary>
    Private Sub SetSeviceTypeInComboBox()

        ' This local hides the Service property, so the property is reached through Me.Service.
        ' Its declared type lets it hold either object.
        Dim Service As ManagedServiceDefinition

        Select Case DialogStyle
            Case DialogType.Location
                ' Client style falls through to Case Else and reads ServiceDefinition.
                Service = Me.Service
            Case Else
                Service = ServiceDefinition
        End Select

        Select Case DialogStyle
            Case DialogType.Catalog
                Select Case Service.ServiceType
                    ' The Catalog branch needs an exact match on the combined flag. A definition
                    ' carrying only Client, for example, matches no case and leaves the combo
                    ' unselected.
                    Case ManagedTypeFlags.Client Or ManagedTypeFlags.Location
                        TypeComboBox.SelectedIndex = 0
                    Case ManagedTypeFlags.Computer
                        TypeComboBox.SelectedIndex = 1
                    Case ManagedTypeFlags.Contact
                        TypeComboBox.SelectedIndex = 2
                    Case ManagedTypeFlags.NetworkDevice
                        TypeComboBox.SelectedIndex = 3
                End Select
            Case DialogType.Group
                Select Case Service.ServiceType
                    Case ManagedTypeFlags.Computer
                        TypeComboBox.SelectedIndex = 0
                    Case ManagedTypeFlags.Contact
                        TypeComboBox.SelectedIndex = 1
                    Case ManagedTypeFlags.NetworkDevice
                        TypeComboBox.SelectedIndex = 2
                End Select
            Case DialogType.Location, DialogType.Client
                Select Case Service.ServiceType
                    ' Either single flag selects the one Client/Location item at index 0.
                    Case ManagedTypeFlags.Location, ManagedTypeFlags.Client
                        TypeComboBox.SelectedIndex = 0
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Returns without change when SearchID is 0 or the ID is not in Searches. Searches must
    ''' already be loaded, which is why AsyncLoadSearches calls this after assigning it.
    ''' </summary>
    Public Sub SetSearchInLimitToSearchLookupEdit()
        If ServiceDefinition.SearchID = 0 Then Return

        Dim search As ComboboxItem = Searches.FirstOrDefault(Function(s) CInt(s.Value) = ServiceDefinition.SearchID)
        If search Is Nothing Then Return

        LimitToSearchLookupEdit.EditValue = search
        ' Setting EditValue raises EditValueChanged, which sets NeedsSaving, so the flag is reset
        ' because nothing was edited by the user.
        NeedsSaving = False
    End Sub

    ''' <summary>
    ''' Stays Nothing until AsyncLoadSearches assigns the repository's list.
    ''' </summary>
    Public Property Searches As List(Of ComboboxItem)
#Region "Async methods"
    ''' <summary>
    ''' Runs as a queued task. The repository is queried first, and the controls are touched only
    ''' inside the lambda passed to RunInvokeOrNot.
    ''' </summary>
    Private Sub AsyncLoadSearches(ignored As Object)
        Try
            Dim li = Repository.GetSearchComboboxItems()
            RunInvokeOrNot(
                Sub()
                    Searches = li
                    LimitToSearchLookupEdit.Properties.DataSource = Searches
                    If DialogStyle = DialogType.Group Then
                        SetSearchInLimitToSearchLookupEdit()
                    End If
                End Sub)


        Catch ex As Exception
            ' On failure the error is logged and shown, Searches is not assigned and the lookup
            ' stays empty.
            Dim message = "Error loading Searches. Message: " & ex.Message
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

#End Region
End Class
