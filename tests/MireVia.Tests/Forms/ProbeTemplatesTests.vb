Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' Probe templates: the saved collection templates are listed when the window opens, a sub
''' template that no rule calls is deleted while another sub template stays called, and the OID
''' selector's view of one MIB module shows that module's nodes under their ancestors only.
''' </summary>
<Collection("Forms")>
Public Class ProbeTemplatesTests
    Implements IDisposable

    Public Sub New()
        SignInForForms()
        CleanUp()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    Private Sub CleanUp()
        Run("DELETE FROM probecollectionrules WHERE GetName LIKE 'ftest %'")
        Run("DELETE FROM probecollectiontemplates WHERE TemplateName LIKE 'ftest %'")
    End Sub

    ''' <summary>Sub templates A and C, and template B whose rule calls C.</summary>
    Private Shared Sub AddTemplates()
        Run("INSERT INTO probecollectiontemplates (TemplateName, GUID, IsSubLevel) VALUES ('ftest sub A', 'ftest-guid-a', 1), ('ftest sub C', 'ftest-guid-c', 1), ('ftest main B', 'ftest-guid-b', 0)")
        Run("INSERT INTO probecollectionrules (TemplateId, RuleNumber, GetName, IsActive, CollectionType, Arg1) SELECT Id, 1, 'ftest call C', 1, 3, 'ftest-guid-c' FROM probecollectiontemplates WHERE TemplateName='ftest main B'")
    End Sub

    ''' <summary>The Probe Templates window once its data has loaded, on its Collection Templates tab.</summary>
    Private Shared Function OpenTemplates() As frmProbeControlCenter
        Dim frm As New frmProbeControlCenter()
        ShowWindow(frm)
        WaitFor(Function() frm.tcMainTabs.Enabled)
        frm.tcMainTabs.SelectedTab = frm.tpCollectionTemplates
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub ProbeTemplates_SavedCollectionTemplatesAreListedOnOpen()
        AddTemplates()
        Using frm = OpenTemplates(), closer As New DialogCloser()
            Dim names = frm.lvCollectionTemplates.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
            Assert.Contains("ftest sub A", names)
            Assert.Contains("ftest main B", names)
        End Using
    End Sub

    <Fact>
    Public Sub ProbeTemplates_SubTemplateNoRuleCallsIsDeletedAndACalledOneStays()
        AddTemplates()
        Using frm = OpenTemplates(), closer As New DialogCloser(DialogResult.Yes)
            For Each name In {"ftest sub A", "ftest sub C"}
                frm.lvCollectionTemplates.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = name).Selected = True
                Application.DoEvents()
                frm.btnCollectionTemplateDelete.PerformClick()
            Next
        End Using
        Assert.Equal(0L, Convert.ToInt64(Run("SELECT COUNT(*) FROM probecollectiontemplates WHERE TemplateName='ftest sub A'")))
        Assert.Equal(1L, Convert.ToInt64(Run("SELECT COUNT(*) FROM probecollectiontemplates WHERE TemplateName='ftest sub C'")))
    End Sub

    ''' <summary>Node OIDs of the tree, a child's in brackets after its parent's.</summary>
    Private Shared Function Shape(nodes As TreeNodeCollection) As String
        Return String.Join(",", nodes.Cast(Of TreeNode)().Select(Function(n) n.Tag.ToString() & If(n.Nodes.Count > 0, "(" & Shape(n.Nodes) & ")", "")))
    End Function

    <Fact>
    Public Sub OidSelector_ModuleViewShowsThatModuleUnderItsAncestorsOnly()
        Dim mibs As DataTable = New clsMibLibrary().MIBDataTable
        For Each node In {({"", "1", "SNMPv2-SMI"}), ({"1", "1.3", "SNMPv2-SMI"}), ({"1.3", "1.3.6", "SNMPv2-SMI"}), ({"1.3.6", "1.3.6.1", "SNMPv2-SMI"}),
                          ({"1.3.6.1", "1.3.6.1.2", "SNMPv2-SMI"}), ({"1.3.6.1.2", "1.3.6.1.2.1", "SNMPv2-SMI"}), ({"1.3.6.1.2.1", "1.3.6.1.2.1.1", "SNMPv2-MIB"}),
                          ({"1.3.6.1.2.1.1", "1.3.6.1.2.1.1.1", "SNMPv2-MIB"}), ({"1.3.6.1.2.1", "1.3.6.1.2.1.2", "IF-MIB"}), ({"1.3.6.1.2.1.2", "1.3.6.1.2.1.2.1", "IF-MIB"})}
            Dim row As DataRow = mibs.NewRow()
            row("NodeParentOid") = node(0) : row("NodeOid") = node(1) : row("NodeModuleName") = node(2)
            row("NodeLabel") = node(1) : row("NodeSubID") = node(1).Substring(node(1).LastIndexOf("."c) + 1) : row("NodeAccess") = 2
            mibs.Rows.Add(row)
        Next
        Dim before As DataTable = modMain.g_GlobalMIBDataTable
        modMain.g_GlobalMIBDataTable = mibs
        Try
            Using frm As New frmOidSelector(), closer As New DialogCloser()
                ShowWindow(frm)
                WaitFor(Function() frm.cbSpecificMIB.Items.Count > 0)
                frm.cbSpecificMIB.SelectedIndex = frm.cbSpecificMIB.Items.Cast(Of ListViewItem)().ToList().FindIndex(Function(i) i.Text = "IF-MIB")
                Assert.Equal("1(1.3(1.3.6(1.3.6.1(1.3.6.1.2(1.3.6.1.2.1(1.3.6.1.2.1.2(1.3.6.1.2.1.2.1)))))))", Shape(frm.tvMIBTree.Nodes))
            End Using
        Finally
            modMain.g_GlobalMIBDataTable = before
        End Try
    End Sub
End Class
