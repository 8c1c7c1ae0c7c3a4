Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' Device and computer windows, search, quick connect and the script manager: the SNMPv3
''' "show passwords" boxes unmask the passwords, a quick-connect request is taken, the type of
''' an advanced search is chosen, a selected script enables its tools, a new registry value
''' may not take an existing value's name in other case, and a bookmark added on a bar of a
''' device's interface graph holds that bar's interface index.
''' </summary>
<Collection("Forms")>
Public Class DeviceFormsTests
    Public Sub New()
        SignInForForms()
        Run("DELETE FROM quickconnect WHERE FromID=990777")
        Run("DELETE FROM probeinternal_sampledinterface WHERE DeviceId=990778")
        Run("DELETE FROM locationbookmarks WHERE LocationID=990778")
    End Sub

    <Fact>
    Public Sub NetDeviceAndComputer_ShowPasswordsUnmasksTheSnmpV3Passwords()
        Using frm As New frmNetDevice(0), closer As New DialogCloser()
            frm.chkSnmpV3ShowPasswords.Checked = True
            Assert.False(frm.txtSnmpV3AuthPassword.UseSystemPasswordChar)
            frm.chkSnmpV3ShowPasswords.Checked = False
            Assert.True(frm.txtSnmpV3EncPassword.UseSystemPasswordChar)
        End Using
        Using frm As New frmOutput(0), closer As New DialogCloser()
            frm.chkSNMPV3ShowPasswords.Checked = True
            Assert.False(frm.txtSNMPV3AuthPassword.UseSystemPasswordChar)
            frm.chkSNMPV3ShowPasswords.Checked = False
            Assert.True(frm.txtSNMPV3EncPassword.UseSystemPasswordChar)
        End Using
    End Sub

    <Fact>
    Public Sub QuickConnect_ConnectMarksTheRequestTaken()
        Run("INSERT INTO quickconnect (FromID, Status) VALUES (990777, 1)")
        Using frm As New frmQuickConnect(), closer As New DialogCloser()
            ShowWindow(frm)
            Dim item As ListViewItem = frm.lstQuickConnect.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(1).Tag IsNot Nothing AndAlso i.SubItems(1).Tag.ToString() = "990777")
            item.Selected = True
            frm.ConnectToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(2, CInt(Run("SELECT Status FROM quickconnect WHERE FromID=990777")))
        Run("DELETE FROM quickconnect WHERE FromID=990777")
    End Sub

    <Fact>
    Public Sub DataMine_TypeOfSearchSetsTheAdvancedSearch()
        Using frm As New frmDataMine("", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser()
            frm.TypeOfSearchComboBox.Text = "Contacts"
            frm.TypeOfSearchComboBox.SelectedIndex = frm.TypeOfSearchComboBox.FindStringExact("Contacts")
            Dim field = GetType(frmDataMine).GetField("advancedSearchType", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Assert.Equal(modEnums.SearchTypes.AdvancedContacts, CType(field.GetValue(frm), modEnums.SearchTypes))
        End Using
    End Sub

    <Fact>
    Public Sub ScriptManager_SelectedScriptEnablesDeleteAndCopy()
        Using host As New Form(), uc As New ucScriptManager()
            host.Controls.Add(uc)
            ShowWindow(host)
            Dim node As New TreeNode("ftest script") With {.ImageIndex = 63, .Tag = 0}
            uc.treeMain.Nodes.Add(node)
            uc.treeMain.SelectedNode = node
            Assert.True(uc.btnDelete.Enabled)
            Assert.True(uc.CopyToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RegEdit_NewValueNamedAsAnotherInOtherCaseIsRefused()
        Using frm As New frmRegEditDialog("", "x", "String Value", 3, New List(Of String) From {"Path"}, True), closer As New DialogCloser()
            ShowWindow(frm)
            frm.txtName.Text = "PATH"
            Assert.False(frm.btnOK.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub InterfaceGraph_BookmarkOnABar_HoldsItsInterfaceIndex()
        Run("INSERT INTO probeinternal_sampledinterface (DeviceId, InterfaceIndex, ifInOctects, ifOutOctects) VALUES (990778, 5, 1000, 500), (990778, 9, 2000, 800)")
        Using host As New Form With {.Size = New System.Drawing.Size(900, 600)}, graph As New ucInterfaceSampledDataGraph(990778, "switch", 990778) With {.Dock = DockStyle.Fill}, okInput As New Timer With {.Interval = 100}
            host.Controls.Add(graph)
            ShowWindow(host)
            RaiseClick(graph.btnRefreshGraph)
            ' A right click on the second bar (interface 9), then Add to Bookmarks with the name offered.
            Dim zg = graph.zgMainGraph
            Dim pt = Drawing.Point.Round(zg.GraphPane.GeneralTransform(2, 1000, ZedGraph.CoordType.AxisXYScale))
            Cursor.Position = zg.PointToScreen(pt)
            zg.ContextMenuStrip.Show(zg, pt)
            Dim item = zg.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text = "Add to Bookmarks")
            zg.ContextMenuStrip.Close()
            AddHandler okInput.Tick, Sub()
                                         For Each f In Application.OpenForms.OfType(Of frmInputBox)().ToList()
                                             f.DialogResult = DialogResult.OK
                                         Next
                                     End Sub
            okInput.Start()
            item.PerformClick()
        End Using
        Assert.Equal("990778|9", Run("SELECT BookmarkData FROM locationbookmarks WHERE LocationID=990778").ToString())
        Run("DELETE FROM locationbookmarks WHERE LocationID=990778")
        Run("DELETE FROM probeinternal_sampledinterface WHERE DeviceId=990778")
    End Sub

    ''' <summary>A device's interface graph on four interfaces, refreshed; the graph is left open.</summary>
    Private Function ShownGraph(host As Form) As ucInterfaceSampledDataGraph
        Run("INSERT INTO probeinternal_sampledinterface (DeviceId, InterfaceIndex, ifInOctects, ifOutOctects) VALUES (990778, 1, 1000, 500), (990778, 2, 2000, 800), (990778, 3, 1500, 300), (990778, 4, 900, 400)")
        Dim graph As New ucInterfaceSampledDataGraph(990778, "switch", 990778) With {.Dock = DockStyle.Fill}
        host.Controls.Add(graph)
        ShowWindow(host)
        RaiseClick(graph.btnRefreshGraph)
        Return graph
    End Function

    <Fact>
    Public Sub InterfaceGraph_ZoomedInOnFourInterfaces_ScrollsToTheirBars()
        Using host As New Form With {.Size = New System.Drawing.Size(900, 600)}
            Dim graph = ShownGraph(host)
            For i = 1 To 9 : RaiseClick(graph.lblGraphZoomUp) : Next
            graph.hbarGraphHorizontalScroll.Value = 1
            ' The page holds the first bar (at 1).
            Dim scale = graph.zgMainGraph.GraphPane.XAxis.Scale
            Assert.InRange(1.0, scale.Min, scale.Max)
        End Using
        Run("DELETE FROM probeinternal_sampledinterface WHERE DeviceId=990778")
    End Sub

    <Fact>
    Public Sub InterfaceGraph_CounterPastTwoGigabytes_IsDrawn()
        Using host As New Form With {.Size = New System.Drawing.Size(900, 600)}
            Dim graph = ShownGraph(host)
            Run("UPDATE probeinternal_sampledinterface SET ifInOctects=3000000000 WHERE DeviceId=990778 AND InterfaceIndex=2")
            RaiseClick(graph.btnRefreshGraph)
            Assert.Equal(2, graph.zgMainGraph.GraphPane.CurveList.Count)
        End Using
        Run("DELETE FROM probeinternal_sampledinterface WHERE DeviceId=990778")
    End Sub
End Class
