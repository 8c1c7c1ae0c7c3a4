Imports System.Collections.Generic
Imports DetectedRole = MireVia.RoleDefinitionControlViewModel.DetectedRole

Public Class frmRoleDetectionOverrides
    Private _compId As Integer


    ''' <summary>
    ''' The currently applied overriding roles.  Does not contain ignores. Loaded in OnLoad handler.  Used as backing data source for Grid.
    ''' </summary>
    Private _appliedRoles As New List(Of RoleDefinitionControlViewModel.DetectedRole)

    Dim _roleRepo As RoleDefinitionControlViewModel.RoleDefRepo

    Public Sub New(argCompId As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _compId = argCompId
        _roleRepo = New RoleDefinitionControlViewModel.RoleDefRepo(objdbfrm)

    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        LoadRoleOverrides()
    End Sub

    ''' <summary>
    ''' Provide interface to select  new roles to add to override table.
    ''' </summary>
    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        Using dlg As New frmAddRoleOverride(_compId)

        Dim dr = dlg.ShowDialog()

        If dr = Windows.Forms.DialogResult.OK Then
            ' Relies on the dialog putting the chosen role in Tag when it returns OK.
            Dim result = DirectCast(dlg.Tag, DetectedRole)

            _roleRepo.AddRoleOverride(_compId, result)      'Write to database first
            _appliedRoles.Add(result)                       'Add to internal data
            ' A plain List raises no change notifications, so the grid must be told to refresh
            ' before it shows the added role.
            OverrideGridControl.DataSource = _appliedRoles  'Reset backing data
            OverrideGridControl.RefreshDataSource()         'Refresh UI
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Remove selected rows from override table.
    ''' </summary>
    Private Sub RemoveButton_Click(sender As Object, e As EventArgs) Handles RemoveButton.Click
        ' These are row handles into the current grid. The grid is left alone inside the loop so
        ' the handles stay valid, and the list is reloaded once afterwards. With no selection,
        ' only the reload happens.
        For Each i As Integer In OverrideGridView.GetSelectedRows
            Dim result = CType(OverrideGridView.GetRow(i), DetectedRole)

            _roleRepo.RemoveRoleOverride(_compId, result)
        Next

        LoadRoleOverrides()
    End Sub


    Private Sub LoadRoleOverrides()
        Try
            'Load applied role definitions from database into backing table
            _appliedRoles = _roleRepo.GetOnlyAppliedRoles(_compId)
            'Assign backing table to UI table; this effects the UI.
            OverrideGridControl.DataSource = _appliedRoles
        Catch ex As Exception
            ' Failures are only logged, and the grid keeps its previous data.
            LogEvent(String.Format("Error loading role definition overrides for computer {0} : {1}", _compId, ex.Message))
        End Try
    End Sub

End Class
