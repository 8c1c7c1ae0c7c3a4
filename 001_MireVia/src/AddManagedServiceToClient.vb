Imports EvvaLinCommon.ManagedConstants

''' <summary>
''' Dialog panel that applies a catalog service (a Client/Location type definition) to a client
''' with a quantity; the dialog's extra button creates a new definition first.
''' GetFieldData returns the chosen MasterServiceDefinition with Count set.
''' </summary>
Public Class AddManagedServiceToClient
    Inherits AsyncUIBaseControl
    Implements IManagedServiceDialogControl

    Private ReadOnly ServicesGrid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                                            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoGenerateColumns = False}
    Private ReadOnly QuantityUpDown As New NumericUpDown With {.Minimum = 1, .Maximum = 99999, .Value = 1, .Dock = DockStyle.Right}
    Private Property Repository As IManagedServiceRepository
    Private Property ClientID As Integer
    Private m_Definitions As New Dictionary(Of Integer, MasterServiceDefinition)

    Public Property NeedsSaving As Boolean Implements IValidateControl.NeedsSaving

    Public Sub New(clientID As Integer, managedServiceRepository As IManagedServiceRepository)
        Me.ClientID = clientID
        Repository = managedServiceRepository
        ServicesGrid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "SKU", .HeaderText = "SKU"})
        ServicesGrid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "Name", .HeaderText = "Name", .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
        ServicesGrid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "Description", .HeaderText = "Description"})
        Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 26}
        bottom.Controls.Add(QuantityUpDown)
        bottom.Controls.Add(New Label With {.Text = "Quantity:", .Dock = DockStyle.Right, .AutoSize = True})
        Controls.Add(ServicesGrid)
        Controls.Add(bottom)
        AddHandler ServicesGrid.SelectionChanged, Sub() NeedsSaving = True
        AddHandler QuantityUpDown.ValueChanged, Sub() NeedsSaving = True
    End Sub

    Public Sub Init() Implements IValidateControl.Init
        LoadDefinitions()
        NeedsSaving = False
    End Sub

    Private Sub LoadDefinitions()
        If AddTask(AddressOf AsyncLoadDefinitions, Nothing) Then
            StartAsyncTasks()
        Else
            ShowAsyncWaitDialog("The Client Type Service Definitions could not be loaded. Please wait for the current task to complete and try again.")
        End If
    End Sub

    Private Function SelectedDefinition() As MasterServiceDefinition
        If ServicesGrid.CurrentRow Is Nothing Then Return Nothing
        Return TryCast(ServicesGrid.CurrentRow.DataBoundItem, MasterServiceDefinition)
    End Function

    Public Function GetFieldData() As Object Implements IValidateControl.GetFieldData
        Dim definition = SelectedDefinition()
        If definition Is Nothing Then Return Nothing
        Dim result As New MasterServiceDefinition(definition)
        result.Count = CInt(QuantityUpDown.Value)
        Return result
    End Function

    Public Function IsInputValid(ByRef ErrorMessage As String) As Boolean Implements IValidateControl.IsInputValid
        If SelectedDefinition() Is Nothing Then
            ErrorMessage = "Please select a Managed Service to apply."
            Return False
        End If
        If QuantityUpDown.Value <= 0 Then
            ErrorMessage = "The quantity to apply must be greater than 0."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Creates a new Client/Location definition in the catalog, then lists it.
    ''' </summary>
    Public Sub AuxillaryButtonClick() Implements IValidateControl.AuxillaryButtonClick
        Dim dialog As New ManagedServiceDialog
        dialog.Init("Managed Service Definition", New AddEditServiceDefinitionControl(ManagedTypeFlags.Client, Repository))
        dialog.SaveButton.Visible = False
        dialog.CreateNewButton.Visible = False
        If dialog.ShowDialog() <> DialogResult.OK Then Return
        If AddTask(AddressOf AsyncSaveDefinition, dialog.Tag) Then
            StartAsyncTasks()
        Else
            ShowAsyncWaitDialog("The new Service Definition could not be saved. Please wait for the current task to complete and try again.")
        End If
    End Sub

    Private Sub AsyncLoadDefinitions(ignored As Object)
        Try
            Dim definitions = Repository.GetCatalogServiceDefinitions(ManagedTypeFlags.Client Or ManagedTypeFlags.Location)
            RunInvokeOrNot(Sub()
                               m_Definitions = definitions
                               ServicesGrid.DataSource = m_Definitions.Values.OrderBy(Function(d) d.Name).ToList()
                           End Sub)
        Catch ex As Exception
            Dim message = "Error loading Managed Service Definitions. Message: " & ex.Message
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

    Private Sub AsyncSaveDefinition(definitionObject As Object)
        Try
            Dim definition = DirectCast(definitionObject, ManagedServiceDefinition)
            Dim id = Repository.SetManagedServiceDefinition(definition)
            If id <= 0 Then
                ShowThreadSafeDialog("There was an error saving the new Managed Service Definition to the database.", "Error")
                Return
            End If
            Repository.Audit_CreateManagedServiceDef(definition.Name, id)
            AsyncLoadDefinitions(Nothing)
        Catch ex As Exception
            Dim message = "Error saving new Managed Service Definition to the Catalog. Message: " & ex.Message
            LogEvent(message)
            ShowThreadSafeDialog(message, "Error")
        End Try
    End Sub

End Class
