<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTicketInbox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTicketInbox))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("My New Tickets")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Unassigned")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Other Peoples")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("New", 2, 2, New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3})
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Open", 3, 3)
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Stalled", 4, 4)
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Complete", 5, 5)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tickets", New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode5, TreeNode6, TreeNode7})
        Me.treeMain = New System.Windows.Forms.TreeView()
        Me.imgsMain = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'treeMain
        '
        Me.treeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeMain.ImageIndex = 0
        Me.treeMain.ImageList = Me.imgsMain
        Me.treeMain.Location = New System.Drawing.Point(0, 0)
        Me.treeMain.Name = "treeMain"
        TreeNode1.Name = "node_Tickets_New_My"
        TreeNode1.Text = "My New Tickets"
        TreeNode2.Name = "node_Tickets_New_Unassigned"
        TreeNode2.Text = "Unassigned"
        TreeNode3.Name = "node_Tickets_New_Other"
        TreeNode3.Text = "Other Peoples"
        TreeNode4.ImageIndex = 2
        TreeNode4.Name = "node_Tickets_New"
        TreeNode4.SelectedImageIndex = 2
        TreeNode4.Text = "New"
        TreeNode5.ImageIndex = 3
        TreeNode5.Name = "node_Tickets_Open"
        TreeNode5.SelectedImageIndex = 3
        TreeNode5.Text = "Open"
        TreeNode6.ImageIndex = 4
        TreeNode6.Name = "node_Tickets_Stalled"
        TreeNode6.SelectedImageIndex = 4
        TreeNode6.Text = "Stalled"
        TreeNode7.ImageIndex = 5
        TreeNode7.Name = "node_Tickets_Complete"
        TreeNode7.SelectedImageIndex = 5
        TreeNode7.Text = "Complete"
        TreeNode8.Name = "node_Tickets"
        TreeNode8.SelectedImageKey = "Tickets"
        TreeNode8.Text = "Tickets"
        Me.treeMain.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode8})
        Me.treeMain.SelectedImageIndex = 0
        Me.treeMain.ShowLines = False
        Me.treeMain.Size = New System.Drawing.Size(195, 418)
        Me.treeMain.TabIndex = 0
        '
        'imgsMain
        '
        Me.imgsMain.ImageStream = CType(resources.GetObject("imgsMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgsMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imgsMain.Images.SetKeyName(0, "Tickets")
        Me.imgsMain.Images.SetKeyName(1, "Tickets_All")
        Me.imgsMain.Images.SetKeyName(2, "Tickets_New")
        Me.imgsMain.Images.SetKeyName(3, "Tickets_Open")
        Me.imgsMain.Images.SetKeyName(4, "Tickets_Stalled")
        Me.imgsMain.Images.SetKeyName(5, "Tickets_Complete")
        Me.imgsMain.Images.SetKeyName(6, "Tickets_Billed.png")
        Me.imgsMain.Images.SetKeyName(7, "Tickets_Other.png")
        '
        'ucTicketInbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.treeMain)
        Me.Name = "ucTicketInbox"
        Me.Size = New System.Drawing.Size(195, 418)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents treeMain As System.Windows.Forms.TreeView
    Friend WithEvents imgsMain As System.Windows.Forms.ImageList
End Class
