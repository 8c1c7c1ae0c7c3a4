Imports MireVia
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The filter menu of a LabListView: the computer window's software list filtered on one column.
''' </summary>
<Collection("Forms")>
Public Class LabListViewFilterTests
    Implements IDisposable

    Private Const Pc As Integer = 934301

    Public Sub New()
        SignInForForms()
        CleanUp()
        Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID, LastContact, OS) VALUES (@p0, 'labfilter test filter pc', 0, 0, NOW(), 'Microsoft Windows 10')", Pc)
        Run("INSERT INTO software (computerid, name, Version) VALUES (@p0, 'labfilter test zip', '19'), (@p0, 'labfilter test editor', '8')", Pc)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    Private Shared Sub CleanUp()
        Run("DELETE FROM software WHERE computerid=@p0", Pc)
        Run("DELETE FROM computers WHERE ComputerID=@p0", Pc)
    End Sub

    Private Shared Function Rows(list As LabListView, count As Integer) As String()
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until list.MainList.Items.Count = count OrElse sw.ElapsedMilliseconds > 8000
            Application.DoEvents()
        Loop
        Return list.MainList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub SoftwareList_FilterAppNameEquals_ListsOnlyTheMatchingRow()
        Using frm As New frmOutput(Pc) With {.Tag = "Computers\labfilter test filter pc"}
            ShowWindow(frm)
            frm.fillSoftware()
            Assert.Equal(2, Rows(frm.lstSoftware, 2).Length)
            Dim appName As ToolStripMenuItem = frm.lstSoftware.btnFilter.DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(m) m.Text = "App Name")
            Assert.Equal("=", appName.DropDownItems(0).Text)
            appName.DropDownItems(1).Text = "labfilter test zip"
            appName.PerformClick()
            frm.lstSoftware.btnFilter.PerformButtonClick()
            Assert.Equal({"labfilter test zip"}, Rows(frm.lstSoftware, 1))
        End Using
    End Sub

    <Fact>
    Public Sub SaveListInfo_OfAListWithoutSettingsName_KeepsTheOtherListsSettings()
        Const other As String = "Software\Evvalin\Client\Lists\labfilter test other list"
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(other)
            key.SetValue("PageSize", 25)
        End Using
        Try
            Using list As New LabListView()
                list.SaveListInfo()
            End Using
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(other)
                Assert.NotNull(key)
            End Using
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(other, False)
        End Try
    End Sub

    <Fact>
    Public Sub SoftwareList_ExportToExcel_WritesTheVersionsAsNumbers()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "labfilter test export.xlsx")
        Using frm As New frmOutput(Pc) With {.Tag = "Computers\labfilter test filter pc"}
            ShowWindow(frm)
            frm.fillSoftware()
            Assert.Equal(2, Rows(frm.lstSoftware, 2).Length)
            ' What the list's Export To Excel runs, with the file the save dialog would give.
            Call New clsPrintListView().psPrintListView(frm.lstSoftware.MainList, True, Nothing, file)
        End Using
        For Each excel As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text.StartsWith("Excel stand-in")).ToList()
            excel.Close()
        Next
        Using package As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(file))
            Dim sheet As OfficeOpenXml.ExcelWorksheet = package.Workbook.Worksheets(1)
            Dim versionColumn As Integer = Enumerable.Range(1, sheet.Dimension.End.Column).First(Function(c) CStr(sheet.Cells(1, c).Value) = "Version")
            Assert.Equal({19.0, 8.0}, {2, 3}.Select(Function(r) sheet.Cells(r, versionColumn).Value).OrderByDescending(Function(v) v).ToArray())
        End Using
        IO.File.Delete(file)
    End Sub
End Class
