Imports EvvaLinCommon.ManagedConstants

''' <summary>
''' The managed service catalog (ManagedServiceCatalogForm): every definition, added and edited
''' through ManagedServiceDialog with AddEditServiceDefinitionControl.
''' </summary>
Public Class ManagedServiceCatalogControl
    Inherits AsyncUIBaseControl

    Friend WithEvents OptionBar As ManagedServiceBar
    Private WithEvents CatalogGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Private ReadOnly CatalogGridControl As DevExpress.XtraGrid.GridControl
    Private Property Repository As IManagedServiceRepository
    Private m_Definitions As New Dictionary(Of Integer, MasterServiceDefinition)

    Public Sub New()
        CatalogGridControl = New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill, .Name = "CatalogGridControl"}
        CatalogGridView = New DevExpress.XtraGrid.Views.Grid.GridView(CatalogGridControl)
        CatalogGridControl.MainView = CatalogGridView
        OptionBar = New ManagedServiceBar With {.Dock = DockStyle.Top}
        Controls.Add(CatalogGridControl)
        Controls.Add(OptionBar)
    End Sub

    ''' <summary>
    ''' Loads the catalog. Definitions are never deleted (they stay on the clients they were
    ''' applied to), so the bar's Remove is hidden.
    ''' </summary>
    Public Sub Init(managedServiceRepository As IManagedServiceRepository)
        Repository = managedServiceRepository
        OptionBar.RemoveButton.Visible = False
        Dim canEdit = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Library_ManagedService_Create)
        OptionBar.AddButton.Enabled = canEdit
        OptionBar.EditButton.Enabled = canEdit
        QueueTask(AddressOf AsyncLoadCatalog, Nothing)
    End Sub

    Private Sub QueueTask(task As Action(Of Object), state As Object)
        If AddTask(task, state) Then
            StartAsyncTasks()
        Else
            ShowAsyncWaitDialog()
        End If
    End Sub

    Private Sub ShowDefinitions()
        CatalogGridControl.DataSource = m_Definitions.Values.OrderBy(Function(d) d.Name).ToList()
    End Sub

    Private Sub OptionBar_RefreshList(sender As Object, e As EventArgs) Handles OptionBar.RefreshList
        QueueTask(AddressOf AsyncLoadCatalog, Nothing)
    End Sub

    Private Sub OptionBar_AddItem(sender As Object, e As EventArgs) Handles OptionBar.AddItem
        EditDefinition(New AddEditServiceDefinitionControl(Repository), "The new Service Definition could not be saved. Please wait for the current task to complete and try again.")
    End Sub

    Private Sub OptionBar_EditItem(sender As Object, e As EventArgs) Handles OptionBar.EditItem
        Dim focused = TryCast(CatalogGridView.GetFocusedRow(), MasterServiceDefinition)
        If focused Is Nothing Then
            MessageBox.Show("Please select a row", "Invalid Selection")
            Return
        End If
        EditDefinition(New AddEditServiceDefinitionControl(New MasterServiceDefinition(focused), False, Repository), "The modified Service Definition could not be saved. Please wait for the current task to complete and try again.")
    End Sub

    Private Sub CatalogGridView_DoubleClick(sender As Object, e As EventArgs) Handles CatalogGridView.DoubleClick
        If OptionBar.EditButton.Enabled Then OptionBar_EditItem(sender, e)
    End Sub

    Private Sub OptionBar_ExportView(sender As Object, e As EventArgs) Handles OptionBar.ExportView
        ManagedServiceUtility.ExportGridControl(CatalogGridControl)
    End Sub

    Private Sub EditDefinition(editor As AddEditServiceDefinitionControl, busyMessage As String)
        Dim dialog As New ManagedServiceDialog
        dialog.Init("Managed Service Definition", editor)
        dialog.AddButton.Visible = False
        dialog.CreateNewButton.Visible = False
        If dialog.ShowDialog() <> DialogResult.OK Then Return
        If AddTask(AddressOf AsyncSaveDefinition, dialog.Tag) Then
            StartAsyncTasks()
        Else
            ShowAsyncWaitDialog(busyMessage)
        End If
    End Sub

    Private Sub AsyncLoadCatalog(ignored As Object)
        Try
            Dim definitions = Repository.GetCatalogServiceDefinitions(0)
            RunInvokeOrNot(Sub()
                               m_Definitions = definitions
                               ShowDefinitions()
                           End Sub)
        Catch ex As Exception
            Dim message = "Error loading the Managed Service Catalog. Message: " & ex.Message
            LogEvent(message)
            ShowThreadSafeDialog(message, Nothing)
        End Try
    End Sub

    Private Sub AsyncSaveDefinition(definitionObject As Object)
        Try
            Dim definition = DirectCast(definitionObject, MasterServiceDefinition)
            Dim isNew = definition.ServiceDefinitionID <= 0
            Dim id = Repository.SetManagedServiceDefinition(definition)
            If id <= 0 Then
                ShowThreadSafeDialog("There was an error saving the Managed Service Definition to the database.", "Error")
                Return
            End If
            definition.ServiceDefinitionID = id
            If isNew Then Repository.Audit_CreateManagedServiceDef(definition.Name, id)
            RunInvokeOrNot(Sub()
                               m_Definitions(id) = definition
                               ShowDefinitions()
                           End Sub)
        Catch ex As Exception
            Dim message = "Error saving the Managed Service Definition. Message: " & ex.Message
            LogEvent(message)
            ShowThreadSafeDialog(message, "Error")
        End Try
    End Sub

End Class
