Imports System.Reflection
Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' A search saved in the search window reaches the main window's Searches tree in the same
''' session, as a client made in the console reaches the Clients tree (the database moves the cache
''' date, the window refreshes the tree); deleted there, it leaves the tree.
''' </summary>
<Collection("Forms")>
Public Class SavedSearchTreeTests
    Implements IDisposable

    Public Sub New()
        SignInForForms()
        ' the main window's connection, texts and fixed nodes, as its Load sets them (the tests do
        ' not show it); no add-ons (their loader needs WPF)
        GetType(frmMain).GetField("objDB", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(modMain.objFrmMain, modMain.objdbMain)
        GetType(frmMain).GetField("localizer", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(modMain.objFrmMain, MireVia.Localization.LocalizationService.Instance)
        modMain.objPlugin = LoaderWithoutAddOns()
        If modMain.objFrmMain.treeMain.Nodes.Count = 0 Then GetType(frmMain).GetMethod("FillStaticNodes", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(modMain.objFrmMain, Nothing)
        Run("DELETE FROM sensorchecks WHERE Name = 'sstest saved search'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modMain.objPlugin = Nothing
        Run("DELETE FROM sensorchecks WHERE Name = 'sstest saved search'")
    End Sub

    Private Shared Function SearchNodes() As List(Of String)
        Return modMain.objFrmMain.treeMain.Nodes(9).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList()
    End Function

    <Fact>
    Public Sub SavedSearch_ShowsInTheSearchesTreeAndLeavesItWhenDeleted()
        modMain.objFrmMain.refreshNodes(True, True)
        Using frm As New frmDataMine("", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser(DialogResult.Yes)
            ShowWindow(frm)
            frm.TabControl1.SelectedTab = frm.TabAdvancedSearch
            frm.AddRowToSearchTableMenuItem.PerformClick()
            Dim row = frm.table.TableModel.Rows(0)
            row.Cells(0).Text = "Computer Name" : row.Cells(2).Text = "Contains" : row.Cells(3).Text = "SSTEST"
            frm.SavedSearchesComboBox.Text = "sstest saved search"
            RaiseClick(frm.btnSave)
            Assert.Contains("sstest saved search", SearchNodes())

            RaiseClick(frm.btnDel)
            Assert.DoesNotContain("sstest saved search", SearchNodes())
        End Using
    End Sub
End Class
