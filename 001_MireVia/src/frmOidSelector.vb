Option Explicit On

Imports System.Windows
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Public Class frmOidSelector
    ''' <summary>
    ''' Menu check states are copied here on the UI thread by GetTreeBuildArgs, so BuildTree can run
    ''' in the background without reading controls.
    ''' </summary>
    Private Class treeBuilderArgs
        Public ShowName As Boolean
        Public ShowModuleName As Boolean
        Public ShowOid As Boolean
        Public ShowSubId As Boolean
        Public MibTable As DataTable

    End Class
    Private Class NodeAndParent
        Public Node As TreeNode
        Public Parent As String
    End Class

    Dim dtMIBTable As DataTable = Nothing
    Dim drCurrentlySelectedNodeRow As DataRow = Nothing
    Dim bCurrentNodeFound As Boolean = False
    Dim nodesDictionary As Dictionary(Of String, NodeAndParent)

    ''' <summary>
    ''' Set by the caller before showing the form. On load, a trailing ".0" is removed from it
    ''' before lookup.
    ''' </summary>
    Public Property SelectedOid As String = String.Empty

    Public ReadOnly Property ReportingName() As String
        Get
            'Return the name that should be reported when IPWorks does a walk
            Return txtReportingName.Text
        End Get
    End Property

    Public ReadOnly Property ReportingOid() As String
        Get
            'Return the oid that should be used when IPWorks does a walk
            Return txtReportingOID.Text
        End Get
    End Property

    Public ReadOnly Property SelectedOidAccessType() As Integer
        Get
            ' Returns -1 when no node row is selected.
            Return If(drCurrentlySelectedNodeRow Is Nothing, -1, drCurrentlySelectedNodeRow("NodeAccess"))
        End Get
    End Property

    Public ReadOnly Property SelectedOidSyntax() As Integer
        Get
            Return If(drCurrentlySelectedNodeRow Is Nothing, -1, drCurrentlySelectedNodeRow("NodeSyntax"))
        End Get
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

#Region "General Form Functions / Sub-Routines"

    'Handles the loading of this form
    Private Sub OidSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Load the previously selected OID and build the tree
        If dtMIBTable Is Nothing Then
            Try

                ' Holds the same table object as the global, not a copy.
                dtMIBTable = g_GlobalMIBDataTable

                ' Restored to Arrow in TreeBuildBackgroundWorker_RunWorkerCompleted.
                Me.Cursor = Cursors.WaitCursor

                tvMIBTree.Nodes.Clear()
                ' This placeholder has no Tag. It stays until RunWorkerCompleted clears the tree.
                tvMIBTree.Nodes.Add(New TreeNode("Building OID Tree (This may take a minute...)"))

                Me.TreeBuildBackgroundWorker.RunWorkerAsync(GetTreeBuildArgs(dtMIBTable))
            Catch ex As Exception
                LogEvent(String.Format("An exception was caught in OidSelector_Load(): {0}", ex.Message))
            End Try
        Else
            tvMIBTree.ExpandAll()
        End If

        'Get the last bounds value used for this form
        getObjectBounds(Me)
    End Sub

    Private Function GetTreeBuildArgs(dt As DataTable) As treeBuilderArgs


        Return New treeBuilderArgs With _
        {
            .ShowModuleName = tsmiShowModuleName.Checked,
            .ShowName = tsmiShowName.Checked,
            .ShowOid = tsmiShowOID.Checked,
            .ShowSubId = tsmiShowSubID.Checked,
            .MibTable = dt
        }
    End Function


    ''' <summary>
    ''' Creates one TreeNode per row, keyed by its OID, then links each node under its parent's
    ''' node. The result also holds an extra "__SpecialRootNode__" entry for the row with an empty
    ''' parent.
    ''' </summary>
    Private Function BuildTree(args As treeBuilderArgs) As Dictionary(Of String, NodeAndParent)

        Dim dt As DataTable = args.MibTable

        'we will be adding a special root node, so add one to the capacity
        Dim nodeDict As New Dictionary(Of String, NodeAndParent)(dt.Rows.Count + 1)
        ' The placeholders are {0} module, {1} label, {2} OID and {3} sub-ID. With only Name and
        ' Sub-ID checked the format is "{1} ({3})". With nothing checked it is empty, so every
        ' node gets empty text.
        Dim treeFormatSb As New StringBuilder
        If args.ShowModuleName Then treeFormatSb.Append("<{0}>")
        If args.ShowModuleName AndAlso args.ShowName Then treeFormatSb.Append(" :: ")
        If args.ShowName Then treeFormatSb.Append("{1}")
        If args.ShowOid Then
            If args.ShowName Then treeFormatSb.Append(" - ")
            treeFormatSb.Append("{2}")
        End If
        ' IndexOf returns -1 for a missing column. Only the sub-ID column is tested for that case,
        ' and it gives an empty string when absent.
        Dim colIdxModuleName As Integer = dt.Columns.IndexOf("NodeModuleName")
        Dim colIdxLabel As Integer = dt.Columns.IndexOf("NodeLabel")
        Dim colIdxOid As Integer = dt.Columns.IndexOf("NodeOid")
        Dim colIdxParent As Integer = dt.Columns.IndexOf("NodeParentOid")
        Dim colIdxSubId As Integer = dt.Columns.IndexOf("NodeSubID")
        If args.ShowSubId Then treeFormatSb.Append(" ({3})")
        '<> :: Ifindex - .1.3.6.1.2.1.2.2.1.1 (1)
        Dim treeNodeFormat As String = treeFormatSb.ToString()

        For Each currentNodeRow As DataRow In dt.Rows
            Dim newNode As New TreeNode(String.Format(treeNodeFormat, currentNodeRow(colIdxModuleName), currentNodeRow(colIdxLabel), currentNodeRow(colIdxOid), If(colIdxSubId >= 0, currentNodeRow(colIdxSubId), String.Empty)))
            ' Tag holds the OID string. Every lookup in this form compares Tag with NodeOid.
            newNode.Tag = currentNodeRow(colIdxOid).ToString()

            Dim newNodeAndParent As New NodeAndParent With {.Node = newNode, .Parent = currentNodeRow(colIdxParent).ToString()}
            ' Add throws ArgumentException on a duplicate OID. This loop is outside the Try, so
            ' that exception leaves BuildTree.
            nodeDict.Add(newNode.Tag.ToString(), newNodeAndParent)
            If currentNodeRow(colIdxParent).ToString() = String.Empty Then
                ' The root row is entered twice, under its OID and under this key, and both
                ' entries share one NodeAndParent. A second row with an empty parent makes this
                ' Add throw.
                nodeDict.Add("__SpecialRootNode__", newNodeAndParent)
            End If

        Next

        'build up the tree (minus the hacky root node)
        Try
            ' Entries with an empty parent, the special key among them, are never attached and
            ' stay top-level nodes.
            For Each oid In nodeDict.Keys.Skip(1)
                If nodeDict(oid).Parent IsNot Nothing AndAlso nodeDict(oid).Parent <> "" AndAlso nodeDict.ContainsKey(nodeDict(oid).Parent) Then
                    ' A parent OID that is not in the dictionary is skipped, and only that entry
                    ' stays unlinked.
                    nodeDict(nodeDict(oid).Parent).Node.Nodes.Add(nodeDict(oid).Node)
                End If
            Next
        Catch ex As Exception
            LogEvent(String.Format("An exception was caught in BuildTree(): {0}", ex.Message))
        End Try

        Return nodeDict

    End Function


    'Empties all textboxes and listboxes in the Handler box
    Private Sub ClearFields()
        ' With no row, SelectedOidAccessType and SelectedOidSyntax return -1, and FindNextMatch
        ' has no anchor.
        drCurrentlySelectedNodeRow = Nothing

        'Clear the fields
        txtName.Text = String.Empty
        txtSyntax.Text = String.Empty
        txtAccessType.Text = String.Empty
        txtModule.Text = String.Empty
        rtbDescription.Text = String.Empty
        txtReportingName.Text = String.Empty
        txtReportingOID.Text = String.Empty
        txtAugments.Text = String.Empty
        dgvIndexes.Rows.Clear()
    End Sub

    Private Sub RefreshSpecificOIDComboBox()
        'Rebuild the Specific OID combo box
        cbSpecificMIB.Items.Clear()
        Dim sMIBList As New List(Of String)

        For Each drCurrentTableRow As DataRow In dtMIBTable.Rows
            If Not sMIBList.Contains(drCurrentTableRow("NodeModuleName").ToString()) Then
                sMIBList.Add(drCurrentTableRow("NodeModuleName").ToString())
            End If
        Next

        sMIBList.Sort()

        For Each sModuleName As String In sMIBList
            ' DisplayMember "Text" and ValueMember "Tag" bind to these ListViewItem properties.
            Dim lviMIB As New ListViewItem(sModuleName)
            lviMIB.Tag = sModuleName
            cbSpecificMIB.Items.Add(lviMIB)
        Next
    End Sub

#End Region

#Region "Tree Functions"

    ''' <summary>
    ''' Builds the same label text as BuildTree but reads the menu items directly, so it must run on
    ''' the UI thread. It places the node under the first node whose Tag equals NodeParentOid. Rows
    ''' must arrive parent-first, or a child becomes a top-level node.
    ''' </summary>
    Private Sub AddNodeToTree(ByRef currentNodeRow As DataRow)
        Dim newNode As New TreeNode

        Dim currentNode As TreeNode

        If tsmiShowModuleName.Checked Then
            newNode.Text &= String.Format("<{0}>", currentNodeRow("NodeModuleName").ToString())
        End If

        If tsmiShowModuleName.Checked AndAlso tsmiShowName.Checked Then
            newNode.Text &= " :: "
        End If

        If tsmiShowName.Checked Then
            newNode.Text &= currentNodeRow("NodeLabel").ToString()
        End If

        If tsmiShowOID.Checked Then
            If tsmiShowName.Checked Then
                newNode.Text &= " - "
            End If

            newNode.Text &= currentNodeRow("NodeOid").ToString()
        End If

        If tsmiShowSubID.Checked Then
            newNode.Text &= " (" & currentNodeRow("NodeSubID").ToString() & ")"
        End If

        newNode.Tag = currentNodeRow("NodeOid").ToString()

        If tvMIBTree.Nodes.Count = 0 Then
            tvMIBTree.Nodes.Add(newNode)
        Else
            Dim foundNode As TreeNode = Nothing

            'Search the tree for the parent node recursively and add the node - if parent found
            For Each currentNode In tvMIBTree.Nodes
                ' Each call walks the tree from the top, so adding n rows visits on the order of
                ' n² nodes.
                foundNode = FindParentNodeRecursively(currentNode, currentNodeRow("NodeParentOid").ToString())

                'If we found the parent node stop looking
                If Not foundNode Is Nothing Then Exit For
            Next

            'If the parent node is found add this node as a child node
            If Not foundNode Is Nothing Then
                foundNode.Nodes.Add(newNode)
                foundNode.Expand()
            Else
                tvMIBTree.Nodes.Add(newNode)
                newNode.Expand()
            End If
        End If
    End Sub

    'Finds the node entry for a specific OID
    Private Function FindParentNodeRecursively(ByRef pParentNode As TreeNode, ByVal pParentOid As String) As TreeNode
        'Return the node if its OID matches
        If pParentNode.Tag.ToString() = pParentOid Then
            Return pParentNode
        End If

        Dim foundNode As TreeNode

        'Recursively check all child nodes
        For Each childNode As TreeNode In pParentNode.Nodes
            foundNode = FindParentNodeRecursively(childNode, pParentOid)
            If Not foundNode Is Nothing Then
                Return foundNode
            End If
        Next
        Return Nothing
    End Function

    'Similar to FindParent loop but searches for a list of matching nodes
    Private Function FindNextMatch(ByVal pParentNode As TreeNode) As TreeNode
        'Return the node if its OID matches
        If pParentNode.Text.ToLower.Contains(txtSearchText.Text.ToLower) AndAlso bCurrentNodeFound Then
            Return pParentNode
        End If

        ' With no selected row the flag is never set, and the search returns Nothing.
        If Not drCurrentlySelectedNodeRow Is Nothing Then
            If pParentNode.Tag.ToString() = drCurrentlySelectedNodeRow("NodeOid").ToString() Then
                bCurrentNodeFound = True
            End If
        End If

        Dim nextMatch As TreeNode = Nothing

        'Recursively check all child nodes
        For Each childNode As TreeNode In pParentNode.Nodes
            nextMatch = FindNextMatch(childNode)
            If Not nextMatch Is Nothing Then Return nextMatch
        Next
        Return Nothing
    End Function

    'Selects an OID in the tree.  This is used to (re)select the specified OID (if it exists) in the tree
    Public Sub SelectSpecifiedOIDInTree(pOIDString As String)
        ' nodesDictionary is set only when a build finishes, so callers must wait for that. The
        ' placeholder node also makes Nodes.Count > 0.
        If tvMIBTree.Nodes.Count > 0 AndAlso nodesDictionary.ContainsKey(pOIDString) Then

            'Look the node up in the dictionary
            Dim foundNode As TreeNode = nodesDictionary(pOIDString).Node

            'Select the node if we found it
            If foundNode IsNot Nothing Then
                tvMIBTree.SelectedNode = foundNode
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends each grid Value to both the label and the OID. For example, ifDescr with OID
    ''' 1.3.6.1.2.1.2.2.1.2 and values 1 and 5 gives "ifDescr.1.5" and "1.3.6.1.2.1.2.2.1.2.1.5".
    ''' </summary>
    Private Sub AddIndexDataToReportingFields()
        Dim sIndexListingForTextFields As String = drCurrentlySelectedNodeRow("NodeLabel").ToString()
        Dim sIndexOidForTextFields As String = drCurrentlySelectedNodeRow("NodeOid").ToString()

        For Each drIndexRow As DataGridViewRow In dgvIndexes.Rows
            sIndexListingForTextFields &= "." & drIndexRow.Cells(2).Value.ToString
            sIndexOidForTextFields &= "." & drIndexRow.Cells(2).Value.ToString
        Next

        txtReportingName.Text = sIndexListingForTextFields
        txtReportingOID.Text = sIndexOidForTextFields
    End Sub

    'Convert list of OIDs for nodes and parents into list of indexes from the respective nodes
    'Note: If the OID list doesn't exist in the tree, then use the alternate $dtMIBTable (which should contain all nodes to root)
    Public Function GetAllIndexesForNodeRecursively(pParentOid As String) As String
        Dim sAllIndexes As String = String.Empty
        If pParentOid.Length > 0 Then 'Avoid looping as dtMibTable will contain all records in the plugin
            For Each drMibRow As DataRow In dtMIBTable.Rows
                If drMibRow("NodeOid").ToString = pParentOid Then
                    Dim sParentIndexes As String = GetAllIndexesForNodeRecursively(drMibRow("NodeParentOid").ToString)
                    'Add the indexes for the parent nodes (if any) as well as the indexes for the child node
                    If sParentIndexes.Length > 0 Then
                        sAllIndexes &= "," & sParentIndexes
                    End If
                    If drMibRow("NodeIndex").ToString.Length > 0 Then
                        sAllIndexes &= "," & drMibRow("NodeIndex").ToString
                    End If
                End If
            Next
        End If

        'Avoid returning a string that starts with a comma for root
        If (sAllIndexes.Length > 0) AndAlso (sAllIndexes.Chars(0) = ",") Then
            ' Every append adds a leading comma, so any non-empty result starts with one. For
            ' example ",ifIndex" becomes "ifIndex".
            sAllIndexes = sAllIndexes.Substring(1)
        End If

        Return sAllIndexes
    End Function

    'Finds the node for a specific OID by searching the tree recursively
    Public Function SelectNodeFromOIDRecursively(pCurrentNode As TreeNode, pOIDString As String) As TreeNode
        'Return the node if its OID matches
        If pCurrentNode.Tag.ToString() = pOIDString Then
            Return pCurrentNode
        End If

        Dim foundNode As TreeNode = Nothing

        'Recursively check all child nodes
        For Each childNode As TreeNode In pCurrentNode.Nodes
            foundNode = SelectNodeFromOIDRecursively(childNode, pOIDString)
            If Not foundNode Is Nothing Then Exit For
        Next
        Return foundNode
    End Function

    'Makes sure the row of the parent OID (and all of its parents) exists in the given table
    Public Sub AddParentRowIfNotExistsRecursively(ByRef pMIBTable As DataTable, pParentOid As String)
        Dim bParentFound As Boolean = False

        For Each drTableRow As DataRow In pMIBTable.Rows
            If drTableRow("NodeOid").ToString() = pParentOid Then
                bParentFound = True
            End If
        Next

        If Not bParentFound Then
            'Copy the parent row from the full MIB table, after its own parents
            For Each drMibRow As DataRow In dtMIBTable.Rows
                If drMibRow("NodeOid").ToString() = pParentOid Then
                    AddParentRowIfNotExistsRecursively(pMIBTable, drMibRow("NodeParentOid").ToString())
                    ' The ancestors are added before this row. Rows.Add with ItemArray creates a
                    ' new row in pMIBTable.
                    pMIBTable.Rows.Add(drMibRow.ItemArray)
                End If
            Next
        End If
    End Sub


#End Region

#Region "Button Click functions"


    'Does a search for the specified name, first occurence after currently selected item
    Private Sub btnFindNext_Click(sender As Object, e As EventArgs) Handles btnFindNext.Click
        ' Empty text is refused because Contains("") would match every node.
        If txtSearchText.Text.Length = 0 Then
            MessageBox.Show("Please enter your search text.", "Search Text Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            bCurrentNodeFound = False 'We need to find the selected node in the tree
            Dim foundNode As TreeNode
            If tvMIBTree.Nodes.Count > 0 Then
                ' Only the first top-level node and its subtree are searched.
                foundNode = FindNextMatch(tvMIBTree.Nodes(0))
                If Not foundNode Is Nothing Then
                    tvMIBTree.SelectedNode = foundNode
                Else
                    Dim drResult As DialogResult = MessageBox.Show("No more matches found." + vbNewLine + vbNewLine + "Would you like to start over from the top?", "Search From Top?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If drResult = System.Windows.Forms.DialogResult.Yes Then
                        'Look from the top of the tree
                        tvMIBTree.SelectedNode = tvMIBTree.Nodes(0)
                        ' Selecting the first node runs AfterSelect, which makes it the current
                        ' row. The rerun then searches the nodes after it. When nothing matches
                        ' anywhere, the prompt comes back after each Yes.
                        btnFindNext_Click(sender, e)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        OpenHelp(Me.Name)
    End Sub

    ''' <summary>
    ''' OK is refused only when both fields are empty. Setting DialogResult closes the dialog.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        'Make sure the user has selected an OID
        If txtReportingName.Text = String.Empty AndAlso txtReportingOID.Text = String.Empty Then
            MessageBox.Show("Please select an OID before pressing OK.", "No OID Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            'Exit and return ok.
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'Exit and tell user we cancelled
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    'Rebuild tree based upon newly selected MIB file(s)
    Private Sub rbMIBAll_Click(sender As Object, e As EventArgs) Handles rbMIBAll.Click
        'Add the All Mibs to the tree

        Try
            'Reload the all MIBS (since we could be in any other state)

            dtMIBTable = g_GlobalMIBDataTable

            Me.Cursor = Cursors.WaitCursor

            tvMIBTree.Nodes.Clear()
            tvMIBTree.Nodes.Add(New TreeNode("Building OID Tree (This may take a minute...)"))

            ' RunWorkerAsync throws InvalidOperationException while an earlier build is still
            ' running. The Catch logs it, and that earlier build fills the tree.
            Me.TreeBuildBackgroundWorker.RunWorkerAsync(GetTreeBuildArgs(dtMIBTable))


        Catch ex As Exception
            LogEvent(String.Format("An exception was caught in rbMIBAll_Click(): {0}", ex.Message))
        End Try
    End Sub

#End Region

#Region "Handle radio button and combobox changes "

    ''' <summary>
    ''' Reuses the combo handler, which does nothing until a module is chosen.
    ''' </summary>
    Private Sub rbMIBSpecific_Click(sender As Object, e As EventArgs) Handles rbMIBSpecific.Click
        cbSpecificMIB_SelectedIndexChanged(sender, New EventArgs)
    End Sub

    Private Sub rbMIBCustom_Click(sender As Object, e As EventArgs) Handles rbMIBCustom.Click
        'Choose a custom MIB, add to Globalmibs, and load the current OID library
        Dim sLoadFileResult As String
        With New clsMibLibrary
            sLoadFileResult = .LoadMIBsFromCustomLocation()


            ' An empty result means success. Any other text is the error message shown to the
            ' user.
            If sLoadFileResult.Length > 0 Then
                MessageBox.Show(sLoadFileResult, "Failed MIB File Load", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If dtMIBTable IsNot Nothing Then dtMIBTable.Dispose()
                dtMIBTable = .MIBDataTable
                Me.Cursor = Cursors.WaitCursor

                tvMIBTree.BeginUpdate()
                tvMIBTree.Nodes.Clear()

                For Each drCurrentTableRow As DataRow In dtMIBTable.Rows
                    AddNodeToTree(drCurrentTableRow)

                Next
                ' Refreshes the OID lookup for the new table. Its nodes are separate TreeNode
                ' objects from those AddNodeToTree put in the control.
                nodesDictionary = BuildTree(GetTreeBuildArgs(dtMIBTable))

                tvMIBTree.EndUpdate()

                RefreshSpecificOIDComboBox()

                Me.Cursor = Cursors.Arrow

                'Redraw the tree
                tvMIBTree.Refresh()

                'Clear the fields
                ClearFields()


            End If
        End With
    End Sub

#End Region

#Region "Tree Selection Change"

    'Shows the details and indexes of the selected node
    Private Sub tvMIBTree_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvMIBTree.AfterSelect
        Try
            ' Cleared first so that a node with no matching row leaves no stale selection.
            drCurrentlySelectedNodeRow = Nothing
            Dim masterNodeRow As DataRow = Nothing
            ' The scan has no Exit For, so the last row with this OID wins. A node with no Tag
            ' exits before any field changes.
            For Each drCurrentTableRow As DataRow In dtMIBTable.Rows
                'If we encounter a null e.Node.Tag value then exit Sub
                If e.Node.Tag Is Nothing Then Exit Sub

                'Find the 'Master' DataRow in the dtMIBTable based on current node's Oid.
                If e.Node.Tag.ToString() = drCurrentTableRow("NodeOid").ToString() Then masterNodeRow = drCurrentTableRow
            Next

            'Proceed if we found the 'Master' DataRow
            If Not masterNodeRow Is Nothing Then

                'Store the Master Row as this is where we are going to get our OID string base
                drCurrentlySelectedNodeRow = masterNodeRow

                'Show the details
                txtName.Text = masterNodeRow("NodeLabel").ToString()
                txtSyntax.Text = masterNodeRow("NodeSyntaxString").ToString()
                txtAccessType.Text = masterNodeRow("NodeAccessString").ToString()
                txtModule.Text = masterNodeRow("NodeModuleName").ToString()
                rtbDescription.Text = masterNodeRow("NodeDescription").ToString()

                txtReportingName.Text = String.Empty
                txtReportingOID.Text = String.Empty
                txtAugments.Text = String.Empty

                'Check if the node is a parent - a node that has one or more child nodes
                Dim bIsParentNode As Boolean = False

                'Search the MIBttable to find out if there are child nodes that reference this node as a parent
                For Each drCurrentTableRow As DataRow In dtMIBTable.Rows
                    ' A node with any child row is not reportable. Its reporting fields stay
                    ' empty, so OK refuses it.
                    If drCurrentTableRow("NodeParentOid").ToString() = masterNodeRow("NodeOid").ToString() Then
                        bIsParentNode = True 'One or more children found, stop looking, stop processing.
                        Exit For
                    End If
                Next

                'Selected node is not a parent.  Build up the indexes so we can build the OID string
                dgvIndexes.Rows.Clear()
                If bIsParentNode = False Then

                    txtReportingName.Text = masterNodeRow("NodeLabel").ToString()
                    txtReportingOID.Text = masterNodeRow("NodeOid").ToString()

                    'Add all the indexes and loop through the mibtable and search for matching rows for index

                    'By default, all the indexes show, not just the child node's indexes.
                    'Now we have to add the indexes of the parents too to the total list.
                    Dim sIndexArray() As String
                    'First get all child + parent indexes (if any) from the nodes.
                    Dim sIndexes As String = GetAllIndexesForNodeRecursively(masterNodeRow("NodeOid").ToString())
                    ' No indexes means a scalar. The instance OID is the node OID plus ".0", so
                    ' 1.3.6.1.2.1.1.3 becomes 1.3.6.1.2.1.1.3.0.
                    If sIndexes.Length > 0 Then
                        ' Names are not trimmed, so a value like "a, b" gives " b", which matches
                        ' no label.
                        sIndexArray = sIndexes.Split(",")
                        'Now that we have our parent + child indexes, loop through the MibTable until we find those rows
                        For Each drNodeRow As DataRow In dtMIBTable.Rows
                            For Each sIndex As String In sIndexArray
                                If sIndex = drNodeRow("NodeLabel").ToString Then
                                    ' Each index starts at "1". Value is the only editable column,
                                    ' and each index adds ".1" to the reporting fields until the
                                    ' user edits it.
                                    dgvIndexes.Rows.Add(drNodeRow("NodeLabel").ToString(), drNodeRow("NodeSyntaxString").ToString(), "1")
                                End If
                            Next
                        Next
                        'Add the indexes to the reporting fields if the selection is a child node
                        AddIndexDataToReportingFields()
                    Else
                        'There are no indexes for this node, append '.0' to end of NodeOid
                        txtReportingOID.Text &= ".0"
                    End If

                End If

            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOidSelector.vb -> tvMIBTree_AfterSelect'.  Message: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds both reporting fields from the whole grid, replacing any text typed into Reporting
    ''' Name.
    ''' </summary>
    Private Sub dgvIndexes_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvIndexes.CellEndEdit
        AddIndexDataToReportingFields()
    End Sub
#End Region

#Region "Search Controls"

    Private Sub txtSearchText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchText.KeyDown
        'Intercept if the ENTER key is pressed, do a search.
        If e.KeyCode = Keys.Enter Then
            btnFindNext_Click(sender, New EventArgs)
            e.Handled = True
            ' SuppressKeyPress stops the Enter key from reaching the text box.
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub tvMIBTree_KeyDown(sender As Object, e As KeyEventArgs) Handles tvMIBTree.KeyDown
        ' Requires Ctrl alone, so Ctrl+Shift+F is not caught.
        If Control.ModifierKeys = Keys.Control AndAlso e.KeyCode = Keys.F Then
            txtSearchText.Focus()
            e.SuppressKeyPress = True
            e.Handled = True
        ElseIf e.KeyCode = Keys.F3 Then
            btnFindNext_Click(sender, New EventArgs)
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub

#End Region
    Private Sub ShowDetailsMenuItems_CheckedChanged(sender As Object, e As EventArgs) Handles tsmiShowOID.CheckedChanged, tsmiShowName.CheckedChanged, tsmiShowSubID.CheckedChanged, tsmiShowModuleName.CheckedChanged
        'We need to rebuild the tree.

        'Terminate early if the tree isn't defined.
        If tvMIBTree Is Nothing Then Exit Sub

        'Setup for disabling the OID and SubID checkboxes as needed
        Dim clickedMenu As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

        ' Only one of OID and Sub-ID is shown at a time. Checking either one unchecks the other,
        ' and that change raises this handler again for the other item.
        If clickedMenu.Equals(tsmiShowOID) AndAlso clickedMenu.Checked Then
            tsmiShowSubID.Checked = False
        End If

        If clickedMenu.Equals(tsmiShowSubID) AndAlso clickedMenu.Checked Then
            tsmiShowOID.Checked = False
        End If

        ' This is the nested call made when checking Sub-ID unchecked OID. It exits so that only
        ' the outer call rebuilds the tree. Without it the tree would be rebuilt twice.
        If clickedMenu.Equals(tsmiShowOID) AndAlso clickedMenu.Checked = False _
                AndAlso tsmiShowSubID.Checked = True Then
            Exit Sub
        End If

        ' This is the nested call made when checking OID unchecked Sub-ID. The outer call does the
        ' rebuild.
        If clickedMenu.Equals(tsmiShowSubID) AndAlso clickedMenu.Checked = False _
                AndAlso tsmiShowOID.Checked = True Then
            Exit Sub
        End If

        'Store the oidText so we can set the selected node at the end if needed.
        Dim oidText As String = String.Empty
        If Not tvMIBTree.SelectedNode Is Nothing Then
            oidText = tvMIBTree.SelectedNode.Tag.ToString()
        End If

        ' This handler also runs from InitializeComponent, when the designer checks Name and OID
        ' before any table is loaded. This test skips the rebuild in that case.
        If dtMIBTable IsNot Nothing Then
            Me.Cursor = Cursors.WaitCursor
            tvMIBTree.BeginUpdate()

            'Clear out the tree and rebuild it.
            tvMIBTree.Nodes.Clear()
            For Each currentNodeRow As DataRow In dtMIBTable.Rows
                AddNodeToTree(currentNodeRow)
            Next

            tvMIBTree.EndUpdate()
            tvMIBTree.Refresh()
            Me.Cursor = Cursors.Arrow
        End If

        If oidText.Length > 0 AndAlso tvMIBTree.Nodes.Count > 0 Then
            Try
                Dim foundNode As TreeNode = Nothing
                For Each rootNode As TreeNode In tvMIBTree.Nodes
                    foundNode = SelectNodeFromOIDRecursively(rootNode, oidText)
                    If Not foundNode Is Nothing Then Exit For
                Next

                If Not foundNode Is Nothing Then
                    tvMIBTree.SelectedNode = foundNode
                End If
            Catch
                'Ignore the error as the node wasn't found.
            End Try
        End If


    End Sub

    Private Sub rtbDescription_LinkClicked(sender As Object, e As Windows.Forms.LinkClickedEventArgs) Handles rtbDescription.LinkClicked
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim sLink As String = e.LinkText

            'Build the new sCacheFolder Name (only the first value, except for the actual URL)
            If sLink.Length > 0 Then
                Dim sCacheFolder As String = "Navigator\" & sLink & "\" & Regex.Match(sLink, "[^:]+:/?/?([^:/\\]*)", RegexOptions.IgnoreCase).Groups(1).Value

                'Check registry config setting for if should be web browser window, or external browser
                If objConfig.Windows("Links") Then
                    ' Keeps one browser window per key, reusing and navigating it if it is already
                    ' open.
                    If g_OpenWindows.List.ContainsKey(sCacheFolder) Then
                        'Bring window to front
                        Dim f As frmWebBrowser = CType(g_OpenWindows.List(sCacheFolder), frmWebBrowser)
                        BringFormToFront(f)
                        f.BrowseToUrl(sLink, True)
                    Else
                        'Create Window
                        g_OpenWindows.List.Add(sCacheFolder, New frmWebBrowser(sLink, True))
                        Dim f As frmWebBrowser = CType(g_OpenWindows.List(sCacheFolder), frmWebBrowser)
                        SetupWindow(f, sCacheFolder, True, True, False)
                    End If
                Else
                    'Open article in external browser
                    RunProcess(sLink, "")
                End If
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOidSelector.vb -> rtbDescription_LinkClicked'.  Message: " + ex.Message)
        Finally
            ' Restores the cursor even when opening the link fails.
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so these keys reach the form whichever control has focus. PerformClick
    ''' goes through the same checks as a mouse click.
    ''' </summary>
    Private Sub frmOidSelector_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F6
                    'Save/Set button
                    btnOK.PerformClick()
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    btnCancel.PerformClick()
            End Select
        Catch ex As Exception
            LogEvent("Error at 'frmOidSelector.vb -> frmOidSelector_KeyUp'.  Message: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restored by getObjectBounds in OidSelector_Load.
    ''' </summary>
    Private Sub frmOidSelector_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save the bounds for this form
        setObjectBounds(Me)
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. It reads only the snapshot passed as the argument, and the
    ''' TreeNodes it builds belong to no control yet. They are attached in RunWorkerCompleted on the
    ''' UI thread.
    ''' </summary>
    Private Sub TreeBuildBackgroundWorker_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) _
            Handles TreeBuildBackgroundWorker.DoWork

        Dim args = DirectCast(e.Argument, treeBuilderArgs)
        e.Result = BuildTree(args)
    End Sub

    Private Sub TreeBuildBackgroundWorker_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                                    Handles TreeBuildBackgroundWorker.RunWorkerCompleted

        Try
            Me.Cursor = Cursors.Arrow

            ' If DoWork threw, reading e.Result rethrows that error here, inside the Try.
            nodesDictionary = DirectCast(e.Result, Dictionary(Of String, NodeAndParent))

            '**********************  LOADED MIBS PROVIDE NEEDED RESULTS **************************************
            '**********************  ELNOLIN PROVIDE NEEDED RESULTS      **************************************
            '**********************  ALWAYS REBUILD TREE WHEN LOADED     **************************************
            If nodesDictionary.Count > 0 Then

                ' Does the nodes dictionary contain iso (1)?
                'If yes, we have a proper dictionary and no need to load other MIBS. Send the results
                'NOTE:  This code doesn't mean we must have the root node as iso (1) but it seems reasonable
                If nodesDictionary.ContainsKey("1") Then

                    tvMIBTree.BeginUpdate()
                    tvMIBTree.Nodes.Clear()
                    ' Only the subtree under OID "1" is shown. Entries whose parent chain does not
                    ' reach it are built but not displayed.
                    tvMIBTree.Nodes.Add(nodesDictionary("1").Node)
                    tvMIBTree.ExpandAll()
                    tvMIBTree.EndUpdate()

                    'Clear the drop-down fields
                    ClearFields()

                    'Select topmost node in tree if it exists
                    If tvMIBTree.Nodes.Count > 0 Then
                        tvMIBTree.SelectedNode = tvMIBTree.Nodes(0)
                    End If


                    'Refresh the specific oid combo list
                    RefreshSpecificOIDComboBox()

                    ' The Length > 2 guard keeps Substring in range. A trailing ".0" is removed
                    ' from the property itself, so "1.3.6.1.2.1.1.3.0" is looked up, and
                    ' afterwards read back, as "1.3.6.1.2.1.1.3".
                    If SelectedOid.Length > 2 Then 'We're going to do a whack of assumption here...  Length > 2 cause we are going to assume the string ends in '.0'

                        'Remove the '.0' from the end of the Selected oid.
                        If SelectedOid.Substring(SelectedOid.Length - 2, 2) = ".0" Then SelectedOid = SelectedOid.Substring(0, SelectedOid.Length - 2)
                        SelectSpecifiedOIDInTree(SelectedOid)
                    End If

                    'Scroll to the root node to show the tree, always
                    nodesDictionary("1").Node.EnsureVisible()

                Else
                    MsgBox(String.Format("Loaded MIBS do not contain iso (1) node - please ensure you have required MIBs"))
                End If


            Else 'No ElnoLin, not able to load local
                Dim sMIBPath As String = objConfig.Main("ElnoLin").ToString & "\MIBS\RFC"

                MsgBox(String.Format("ElnoLin not Available and Local MIB path ""{0}"" missing", sMIBPath))

            End If


        Catch ex As Exception
            MsgBox(String.Format("General Error loading mibs - please make sure MIBS are available. Error Message: {0}", ex.Message))
        End Try

    End Sub


    ''' <summary>
    ''' Builds a table holding the chosen module's rows plus all their ancestors, and a dictionary
    ''' that reuses the existing TreeNodes.
    ''' </summary>
    Private Sub cbSpecificMIB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSpecificMIB.SelectedIndexChanged
        Try
            If Not cbSpecificMIB.SelectedItem Is Nothing Then
                rbMIBSpecific.Checked = True

                Dim newNodeDictionary As New Dictionary(Of String, NodeAndParent)
                If Not dtMIBTable Is Nothing Then

                    Dim sSpecificMIB As String = cbSpecificMIB.Text
                    ' Clone copies the columns only, with no rows.
                    Dim dtSpecificMIBTable As DataTable = dtMIBTable.Clone

                    'Build new data table that only contains the specific MIB
                    For Each drCurrentTableRow As DataRow In dtMIBTable.Rows
                        If drCurrentTableRow("NodeModuleName").ToString() = sSpecificMIB Then

                            'Make sure the parent node entry exists or add it
                            AddParentRowIfNotExistsRecursively(dtSpecificMIBTable, drCurrentTableRow("NodeParentOid").ToString())

                            'Add the Dictionary Item
                            newNodeDictionary.Add(drCurrentTableRow("NodeOid").ToString(), nodesDictionary(drCurrentTableRow("NodeOid").ToString()))
                            ' The reused node keeps none of its children from the full tree; the
                            ' view's own are linked under it below.
                            newNodeDictionary(drCurrentTableRow("NodeOid").ToString()).Node.Nodes.Clear()

                            'Add the row.
                            dtSpecificMIBTable.Rows.Add(drCurrentTableRow.ItemArray)
                            tvMIBTree.Refresh()
                        End If
                    Next


                    'Add the special root node
                    newNodeDictionary.Add("__SpecialRootNode__", nodesDictionary("__SpecialRootNode__"))
                    newNodeDictionary("__SpecialRootNode__").Node.Nodes.Clear()

                    Dim nodeParentList As String
                    For Each key As String In newNodeDictionary.Keys.ToList()
                        nodeParentList = newNodeDictionary(key).Parent
                        tvMIBTree.Nodes.Clear()
                        While nodeParentList <> ""
                            If Not newNodeDictionary.ContainsKey(nodeParentList) Then
                                If nodesDictionary.ContainsKey(nodeParentList) Then
                                    newNodeDictionary.Add(nodeParentList, nodesDictionary(nodeParentList))
                                    newNodeDictionary(nodeParentList).Node.Nodes.Clear()
                                    nodeParentList = nodesDictionary(nodeParentList).Parent
                                    'We have a current parent in the Dictionary, now we have to handle the parent of that parent
                                    'We have to make sure we don't add root level items
                                    If (newNodeDictionary(key).Parent IsNot Nothing) AndAlso (newNodeDictionary(key).Parent <> "") Then
                                        newNodeDictionary(newNodeDictionary(key).Parent).Node.Nodes.Add(newNodeDictionary(key).Node)
                                        tvMIBTree.Nodes.Add(newNodeDictionary(key).Parent).Nodes.Add(DirectCast(newNodeDictionary(key).Node.Clone(), TreeNode))
                                        ' The walk goes on from the parent, which is linked under
                                        ' its own parent next.
                                        key = newNodeDictionary(key).Parent
                                    End If
                                    tvMIBTree.Refresh()
                                Else
                                    'We were unable to find the parent in the Main Dictionary, exit, we have a problem...
                                    nodeParentList = ""
                                End If
                            Else
                                ' A parent already in the view only needs this node linked under it.
                                newNodeDictionary(nodeParentList).Node.Nodes.Add(newNodeDictionary(key).Node)
                                nodeParentList = ""
                            End If
                        End While

                    Next

                    'Replace the dtMibTable with the specific MIB table
                    dtMIBTable.Dispose()
                    dtMIBTable = dtSpecificMIBTable

                    Me.Cursor = Cursors.WaitCursor

                    tvMIBTree.BeginUpdate()
                    tvMIBTree.Nodes.Clear()

                    ' Lookups by OID now find only the chosen module and its ancestors.
                    nodesDictionary = newNodeDictionary
                    tvMIBTree.Nodes.Add(newNodeDictionary("__SpecialRootNode__").Node)

                    tvMIBTree.EndUpdate()


                    'Redraw the tree
                    tvMIBTree.Refresh()

                    'Refresh the specific oid combo box/list
                    RefreshSpecificOIDComboBox()


                    Me.Cursor = Cursors.Arrow

                    'Clear the fields
                    ClearFields()


                End If

            End If

        Catch ex As Exception
            LogEvent("Error at 'frmOidSelector.vb -> cbSpecificMIB_SelectedIndexChanged'.  Message: " + ex.Message)
        End Try


    End Sub

End Class
