<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoJoinSearchForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LookUpEditFolders = New DevExpress.XtraEditors.LookUpEdit()
        Me.FolderBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PanelControlSearchResults = New DevExpress.XtraEditors.PanelControl()
        Me.GridControlSearchResults = New DevExpress.XtraGrid.GridControl()
        Me.GridViewSearchResults = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControlFolder = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButtonShowSQL = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonTestSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControlAdvancedSearch = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControlCriteria = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditSearchName = New DevExpress.XtraEditors.TextEdit()
        Me.SimpleButtonAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.LookUpEditFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FolderBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControlSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControlSearchResults.SuspendLayout()
        CType(Me.GridControlSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControlAdvancedSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSearchName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LookUpEditFolders
        '
        Me.LookUpEditFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LookUpEditFolders.Location = New System.Drawing.Point(374, 31)
        Me.LookUpEditFolders.Name = "LookUpEditFolders"
        Me.LookUpEditFolders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LookUpEditFolders.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Key", "ID", 28, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Value", "Name", 36, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
        Me.LookUpEditFolders.Properties.DataSource = Me.FolderBindingSource
        Me.LookUpEditFolders.Properties.DisplayMember = "Value"
        Me.LookUpEditFolders.Properties.NullText = "Select a Folder"
        Me.LookUpEditFolders.Properties.ValueMember = "Key"
        Me.LookUpEditFolders.Size = New System.Drawing.Size(205, 20)
        Me.LookUpEditFolders.TabIndex = 57
        '
        'PanelControlSearchResults
        '
        Me.PanelControlSearchResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelControlSearchResults.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlSearchResults.Controls.Add(Me.GridControlSearchResults)
        Me.PanelControlSearchResults.Location = New System.Drawing.Point(13, 251)
        Me.PanelControlSearchResults.Name = "PanelControlSearchResults"
        Me.PanelControlSearchResults.Size = New System.Drawing.Size(568, 10)
        Me.PanelControlSearchResults.TabIndex = 59
        Me.PanelControlSearchResults.Visible = False
        '
        'GridControlSearchResults
        '
        Me.GridControlSearchResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControlSearchResults.Location = New System.Drawing.Point(0, 0)
        Me.GridControlSearchResults.MainView = Me.GridViewSearchResults
        Me.GridControlSearchResults.Name = "GridControlSearchResults"
        Me.GridControlSearchResults.Size = New System.Drawing.Size(568, 10)
        Me.GridControlSearchResults.TabIndex = 0
        Me.GridControlSearchResults.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSearchResults})
        '
        'GridViewSearchResults
        '
        Me.GridViewSearchResults.GridControl = Me.GridControlSearchResults
        Me.GridViewSearchResults.Name = "GridViewSearchResults"
        Me.GridViewSearchResults.OptionsCustomization.AllowColumnMoving = False
        Me.GridViewSearchResults.OptionsView.ShowGroupPanel = False
        '
        'LabelControlFolder
        '
        Me.LabelControlFolder.Location = New System.Drawing.Point(374, 12)
        Me.LabelControlFolder.Name = "LabelControlFolder"
        Me.LabelControlFolder.Size = New System.Drawing.Size(72, 13)
        Me.LabelControlFolder.TabIndex = 58
        Me.LabelControlFolder.Text = "Save To Folder"
        '
        'SimpleButtonShowSQL
        '
        Me.SimpleButtonShowSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonShowSQL.Location = New System.Drawing.Point(419, 222)
        Me.SimpleButtonShowSQL.Name = "SimpleButtonShowSQL"
        Me.SimpleButtonShowSQL.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButtonShowSQL.TabIndex = 55
        Me.SimpleButtonShowSQL.Text = "Show SQL"
        '
        'SimpleButtonTestSearch
        '
        Me.SimpleButtonTestSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonTestSearch.Location = New System.Drawing.Point(504, 222)
        Me.SimpleButtonTestSearch.Name = "SimpleButtonTestSearch"
        Me.SimpleButtonTestSearch.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButtonTestSearch.TabIndex = 54
        Me.SimpleButtonTestSearch.Text = "Test"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(63, 13)
        Me.LabelControl2.TabIndex = 53
        Me.LabelControl2.Text = "Search Name"
        '
        'PanelControlAdvancedSearch
        '
        Me.PanelControlAdvancedSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelControlAdvancedSearch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlAdvancedSearch.Location = New System.Drawing.Point(13, 76)
        Me.PanelControlAdvancedSearch.Name = "PanelControlAdvancedSearch"
        Me.PanelControlAdvancedSearch.Size = New System.Drawing.Size(567, 140)
        Me.PanelControlAdvancedSearch.TabIndex = 52
        '
        'LabelControlCriteria
        '
        Me.LabelControlCriteria.Location = New System.Drawing.Point(12, 57)
        Me.LabelControlCriteria.Name = "LabelControlCriteria"
        Me.LabelControlCriteria.Size = New System.Drawing.Size(82, 13)
        Me.LabelControlCriteria.TabIndex = 51
        Me.LabelControlCriteria.Text = "Standard Criteria"
        '
        'TextEditSearchName
        '
        Me.TextEditSearchName.Location = New System.Drawing.Point(12, 31)
        Me.TextEditSearchName.Name = "TextEditSearchName"
        Me.TextEditSearchName.Size = New System.Drawing.Size(356, 20)
        Me.TextEditSearchName.TabIndex = 56
        '
        'SimpleButtonAdd
        '
        Me.SimpleButtonAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonAdd.Location = New System.Drawing.Point(425, 277)
        Me.SimpleButtonAdd.Name = "SimpleButtonAdd"
        Me.SimpleButtonAdd.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButtonAdd.TabIndex = 61
        Me.SimpleButtonAdd.Text = "Save"
        '
        'SimpleButtonCancel
        '
        Me.SimpleButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonCancel.Location = New System.Drawing.Point(506, 276)
        Me.SimpleButtonCancel.Name = "SimpleButtonCancel"
        Me.SimpleButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButtonCancel.TabIndex = 62
        Me.SimpleButtonCancel.Text = "Cancel"
        '
        'AutoJoinSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(595, 311)
        Me.Controls.Add(Me.SimpleButtonAdd)
        Me.Controls.Add(Me.SimpleButtonCancel)
        Me.Controls.Add(Me.LookUpEditFolders)
        Me.Controls.Add(Me.PanelControlSearchResults)
        Me.Controls.Add(Me.LabelControlFolder)
        Me.Controls.Add(Me.SimpleButtonShowSQL)
        Me.Controls.Add(Me.SimpleButtonTestSearch)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.PanelControlAdvancedSearch)
        Me.Controls.Add(Me.LabelControlCriteria)
        Me.Controls.Add(Me.TextEditSearchName)
        Me.Name = "AutoJoinSearchForm"
        Me.Text = "Autojoin Search Form"
        CType(Me.LookUpEditFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FolderBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControlSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlSearchResults.ResumeLayout(False)
        CType(Me.GridControlSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControlAdvancedSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSearchName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LookUpEditFolders As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents PanelControlSearchResults As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GridControlSearchResults As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewSearchResults As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControlFolder As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButtonShowSQL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonTestSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControlAdvancedSearch As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControlCriteria As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditSearchName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SimpleButtonAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FolderBindingSource As BindingSource
End Class
