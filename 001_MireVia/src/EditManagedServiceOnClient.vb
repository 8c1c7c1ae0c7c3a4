Imports System.ComponentModel
Imports EvvaLinCommon.ManagedConstants

''' <summary>
''' Dialog panel that edits a service applied to a client: a service applied to the client itself
''' gets a new quantity (GetFieldData returns the MasterService); a location service gets new
''' quantities per location (GetFieldData returns the List(Of DetailLocationService); 0 takes the
''' service off that location).
''' </summary>
Public Class EditManagedServiceOnClient
    Inherits AsyncUIBaseControl
    Implements IManagedServiceDialogControl

    Private ReadOnly Service As MasterService
    Private ReadOnly QuantityUpDown As New NumericUpDown With {.Minimum = 1, .Maximum = 99999, .Dock = DockStyle.Top}
    Private ReadOnly LocationsGrid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AutoGenerateColumns = False}
    Private Property Repository As IManagedServiceRepository
    Private Property ClientID As Integer
    Private m_Locations As New BindingList(Of DetailLocationService)

    Public Property NeedsSaving As Boolean Implements IValidateControl.NeedsSaving

    Private ReadOnly Property IsLocationService As Boolean
        Get
            Return Service.ServiceType = ManagedTypeFlags.ST_Location
        End Get
    End Property

    Public Sub New(clientID As Integer, serviceToEdit As MasterService, managedServiceRepository As IManagedServiceRepository)
        Me.ClientID = clientID
        Service = serviceToEdit
        Repository = managedServiceRepository
        Controls.Add(New Label With {.Text = serviceToEdit.Name, .Dock = DockStyle.Top, .Font = New Drawing.Font(Font, Drawing.FontStyle.Bold)})
        If IsLocationService Then
            LocationsGrid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "LocationName", .HeaderText = "Location", .ReadOnly = True, .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
            LocationsGrid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "Count", .HeaderText = "Quantity"})
            Controls.Add(LocationsGrid)
            LocationsGrid.BringToFront()
            AddHandler LocationsGrid.CellValueChanged, Sub() NeedsSaving = True
        Else
            QuantityUpDown.Value = Math.Max(1, Math.Min(99999, serviceToEdit.Count))
            Controls.Add(QuantityUpDown)
            QuantityUpDown.BringToFront()
            AddHandler QuantityUpDown.ValueChanged, Sub() NeedsSaving = True
        End If
    End Sub

    Public Sub Init() Implements IValidateControl.Init
        If IsLocationService Then
            If AddTask(AddressOf AsyncLoadLocations, Nothing) Then
                StartAsyncTasks()
            Else
                ShowAsyncWaitDialog()
            End If
        End If
        NeedsSaving = False
    End Sub

    Public Function GetFieldData() As Object Implements IValidateControl.GetFieldData
        LocationsGrid.EndEdit()
        If IsLocationService Then Return m_Locations.ToList()
        Service.Count = CInt(QuantityUpDown.Value)
        Return Service
    End Function

    Public Function IsInputValid(ByRef ErrorMessage As String) As Boolean Implements IValidateControl.IsInputValid
        LocationsGrid.EndEdit()
        If IsLocationService Then
            If m_Locations.Count = 0 Then
                ErrorMessage = "This service is applied to no location of the client."
                Return False
            End If
            If m_Locations.Any(Function(l) l.Count < 0) Then
                ErrorMessage = "A quantity can not be negative."
                Return False
            End If
        ElseIf QuantityUpDown.Value <= 0 Then
            ErrorMessage = "The quantity to apply must be greater than 0."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Editing offers no extra action (the dialog hides its button).
    ''' </summary>
    Public Sub AuxillaryButtonClick() Implements IValidateControl.AuxillaryButtonClick
        Exit Sub
    End Sub

    Private Sub AsyncLoadLocations(ignored As Object)
        Try
            Dim locations = Repository.GetLocationsForServiceDef(Service.ServiceDefinitionID, ClientID)
            RunInvokeOrNot(Sub()
                               m_Locations = locations
                               LocationsGrid.DataSource = m_Locations
                           End Sub)
        Catch ex As Exception
            Dim message = String.Format("Error loading the Locations of Managed Service '{0}'. Message: {1}", Service.Name, ex.Message)
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

End Class
