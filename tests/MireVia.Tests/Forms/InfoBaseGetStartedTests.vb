Imports System.Windows.Forms
Imports MireVia
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The search window's Information Base tab finds an entry by a word of it and nothing for a word
''' in none; the getting-started wizard's company and contact steps change client 1, its locations
''' and contacts 1 and 2 (rows the seed holds); its client import, with a column of the file left
''' unmapped in the middle and one at the end, gives an imported client's contact the file's phone and fax,
''' reads the fields with the separator typed, stores a record short of its last field and tells of a
''' file it could not read to the end; its import of an Excel sheet takes every row, past an empty cell, with
''' fields left unmapped.
''' </summary>
<Collection("Forms")>
Public Class InfoBaseGetStartedTests
    Private Const FirstEntry As Integer = 931851

    Public Sub New()
        SignInForForms()
    End Sub

    ''' <summary>Runs statements on one open connection, so its temporary tables stay.</summary>
    Private Shared Function OnConnection(keep As MySqlConnection) As Action(Of String)
        keep.Open()
        Return Sub(text As String)
                   Using cmd As New MySqlCommand(text, keep)
                       cmd.ExecuteNonQuery()
                   End Using
               End Sub
    End Function

    <Fact>
    Public Sub InformationBaseSearch_FindsAnEntryByAWordOfItAndNothingForAWordInNone()
        Run("INSERT INTO informationbase (ID, Title, Author, Keywords, Data, DateUpdated) VALUES (@p0, 'infobase printer jams', 'admin', 'printer tray', 'Open the tray.', NOW()), (@p1, 'infobase vpn drops', 'admin', 'vpn', 'Renew the key.', NOW())", FirstEntry, FirstEntry + 1)
        Try
            Using frm As New frmDataMine("", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser()
                ShowWindow(frm)
                frm.TabControl1.SelectedTab = frm.tabInfo
                frm.txtIKeyword.Text = "tray"
                RaiseClick(frm.btnISearch)
                Assert.Equal(New Object() {FirstEntry}, frm.lvMain.Items.Cast(Of ListViewItem)().Select(Function(i) i.Tag).ToArray())
                frm.txtIKeyword.Text = "infobase nowhere"
                RaiseClick(frm.btnISearch)
                Assert.Empty(frm.lvMain.Items)
            End Using
        Finally
            Run("DELETE FROM informationbase WHERE ID IN (@p0, @p1)", FirstEntry, FirstEntry + 1)
        End Try
    End Sub

    <Fact>
    Public Sub GetStarted_CompanyAndContactStepsChangeClient1ItsLocationsAndContacts()
        ' The seed's rows are kept on one connection and put back afterwards.
        Using keep As New MySqlConnection(ConnectionString)
            Dim sql = OnConnection(keep)
            sql("CREATE TEMPORARY TABLE k1 AS SELECT * FROM clients WHERE ClientID=1; CREATE TEMPORARY TABLE k2 AS SELECT * FROM locations WHERE LocationID IN (1, 2); CREATE TEMPORARY TABLE k3 AS SELECT * FROM contacts WHERE ContactID IN (1, 2)")
            modMain.objPlugin = LoaderWithoutAddOns()
            Try
                Using frm As New frmGetStarted(), closer As New DialogCloser(DialogResult.Yes)
                    ShowWindow(frm)
                    RaiseClick(frm.btnNext)
                    Assert.Equal(CStr(Run("SELECT Country FROM clients WHERE ClientID=1")), frm.txtCCountry.Text)
                    frm.txtCCompany.Text = "infobase company" : frm.txtCCity.Text = "infobase city" : frm.txtCEmail.Text = "office@infobase.example"
                    RaiseClick(frm.btnNext)
                    frm.txtAFirstName.Text = "infobase" : frm.txtALastName.Text = "admin" : frm.txtAEmail.Text = "admin@infobase.example"
                    RaiseClick(frm.btnNext)
                    Assert.Equal(4, frm.TabControl1.SelectedIndex)
                End Using
                Assert.Equal("infobase company|infobase city", Run("SELECT CONCAT_WS('|', Name, City) FROM clients WHERE ClientID=1"))
                Assert.Equal("infobase city|infobase city|Main Office", Run("SELECT GROUP_CONCAT(City, '' ORDER BY LocationID SEPARATOR '|') FROM locations WHERE LocationID IN (1, 2)") & "|" & CStr(Run("SELECT Name FROM locations WHERE LocationID=2")))
                Assert.Equal("admin@infobase.example|office@infobase.example", Run("SELECT GROUP_CONCAT(Email ORDER BY ContactID SEPARATOR '|') FROM contacts WHERE ContactID IN (1, 2)"))
            Finally
                modMain.objPlugin = Nothing
                sql("REPLACE INTO clients SELECT * FROM k1; REPLACE INTO locations SELECT * FROM k2; REPLACE INTO contacts SELECT * FROM k3")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs an import of the wizard on the shown window. The import gives every client without a
    ''' location one, with a contact and permissions: the clients that had none (other tests' rows)
    ''' are put back afterwards, and the clients named "getstart test ..." removed.
    ''' </summary>
    Private Shared Sub Import(run As Action(Of frmGetStarted))
        Using keep As New MySqlConnection(ConnectionString)
            Dim sql = OnConnection(keep)
            sql("CREATE TEMPORARY TABLE k4 AS SELECT ClientID, Permissions FROM clients c WHERE (SELECT COUNT(*) FROM locations l WHERE l.ClientID=c.ClientID)=0")
            modMain.objPlugin = LoaderWithoutAddOns()
            Try
                Using frm As New frmGetStarted()
                    ShowWindow(frm)
                    run(frm)
                End Using
            Finally
                modMain.objPlugin = Nothing
                sql("INSERT INTO k4 SELECT ClientID, 0 FROM clients WHERE Name LIKE 'getstart test%'")
                sql("DELETE p FROM permissions p JOIN clients c ON p.PermID=c.Permissions JOIN k4 ON k4.ClientID=c.ClientID AND k4.Permissions<>c.Permissions")
                sql("DELETE l, ct FROM locations l JOIN k4 ON k4.ClientID=l.ClientID LEFT JOIN contacts ct ON ct.LocationID=l.LocationID")
                sql("UPDATE clients c JOIN k4 ON k4.ClientID=c.ClientID SET c.Permissions=k4.Permissions")
                sql("DELETE FROM clients WHERE Name LIKE 'getstart test%'; DROP TEMPORARY TABLE k4")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Picks the file as the import's source. The file dialog is modal: a timer types the file's
    ''' name into it and presses Open.
    ''' </summary>
    Private Shared Sub PickSource(frm As frmGetStarted, file As String)
        Using picker As New Timer With {.Interval = 200}
            AddHandler picker.Tick, Sub()
                                        Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                        If dlg Is Nothing Then Return
                                        picker.Stop()
                                        dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                        dlg.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                    End Sub
            picker.Start()
            RaiseClick(frm.btnDatasource)
        End Using
    End Sub

    <Fact>
    Public Sub GetStarted_ClientImportWithUnmappedColumnsPutsTheContactsPhoneInPhoneAndFaxInFax()
        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "getstart-import.csv")
        IO.File.WriteAllText(csv, "Company,First,Last,Notes,Email,Phone,Fax,Country,Extra" & vbLf & "getstart test alpha,Ann,Alpha,no note,ann@getstart.example,555-0101,555-0191,Norway,spare" & vbLf)
        Import(Sub(frm)
                   PickSource(frm, csv)
                   Dim boxes = {frm.cbxCompany, frm.cbxFirstName, frm.cbxLastName, frm.cbxEmail, frm.cbxPhone, frm.cbxFax, frm.cbxCountry}
                   ' The file's fourth column (Notes) and its last (Extra) are left unmapped.
                   For i = 0 To boxes.Length - 1 : boxes(i).SelectedIndex = If(i < 3, i + 1, i + 2) : Next
                   RaiseClick(frm.btnImport)
                   Assert.Equal("Ann|555-0101||555-0191|ann@getstart.example", Run("SELECT CONCAT_WS('|', FirstName, Phone, cell, Fax, Email) FROM contacts WHERE ClientID=(SELECT ClientID FROM clients WHERE Name='getstart test alpha')"))
               End Sub)
    End Sub

    <Fact>
    Public Sub GetStarted_ClientImportReadsTheSeparatorTypedAndARecordShortOfAFieldAndTellsOfAFileItCouldNotReadToTheEnd()
        ' The first file is separated by ';' and its second record lacks its phone; the second
        ' file's second record opens a quote it never closes.
        Dim semicolon = IO.Path.Combine(IO.Path.GetTempPath(), "getstart-import-semicolon.csv")
        Dim openQuote = IO.Path.Combine(IO.Path.GetTempPath(), "getstart-import-quote.csv")
        IO.File.WriteAllText(semicolon, "Company;Phone" & vbLf & "getstart test semi1;555-0101" & vbLf & "getstart test semi2" & vbLf)
        IO.File.WriteAllText(openQuote, "Company,Phone" & vbLf & "getstart test quote1,555-0303" & vbLf & """getstart test quote2,555-0404" & vbLf)
        Using closer As New DialogCloser()
            Import(Sub(frm)
                       For Each file In {semicolon, openQuote}
                           frm.txtFSep.Text = If(file = semicolon, ";", ",")
                           PickSource(frm, file)
                           frm.cbxCompany.SelectedIndex = 1 : frm.cbxPhone.SelectedIndex = 2
                           RaiseClick(frm.btnImport)
                       Next
                       Assert.Equal("getstart test quote1 555-0303|getstart test semi1 555-0101|getstart test semi2 ", Run("SELECT IFNULL(GROUP_CONCAT(CONCAT(Name, ' ', Phone) ORDER BY Name SEPARATOR '|'), '') FROM clients WHERE Name LIKE 'getstart test semi%' OR Name LIKE 'getstart test quote%'"))
                   End Sub)
            Assert.Equal(1, closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub GetStarted_ExcelImportTakesEveryRowPastAnEmptyCellWithFieldsLeftUnmapped()
        ' The second row has no phone; the sheet has no address, city, state or zip to map.
        Dim xls = IO.Path.Combine(IO.Path.GetTempPath(), "getstart-import.xls")
        IO.File.WriteAllText(xls, "Company" & vbTab & "First" & vbTab & "Last" & vbTab & "Email" & vbTab & "Phone" & vbLf &
                                  "getstart test xl1" & vbTab & "Ann" & vbTab & "Alpha" & vbTab & "a@getstart.example" & vbTab & "555-0101" & vbLf &
                                  "getstart test xl2" & vbTab & "Bob" & vbTab & "Beta" & vbTab & "b@getstart.example" & vbLf &
                                  "getstart test xl3" & vbTab & "Cy" & vbTab & "Gamma" & vbTab & "c@getstart.example" & vbTab & "555-0303" & vbLf)
        Using closer As New DialogCloser()
            Import(Sub(frm)
                       ' The window lists no columns of an Excel file: they are put in the boxes here.
                       frm.btnImport.Tag = xls
                       For Each combo In {frm.cbxAddress1, frm.cbxAddress2, frm.cbxCity, frm.cbxCompany, frm.cbxCountry, frm.cbxEmail, frm.cbxFax, frm.cbxFirstName, frm.cbxLastName, frm.cbxPhone, frm.cbxState, frm.cbxZip}
                           combo.Items.AddRange({"", "Company", "First", "Last", "Email", "Phone"}) : combo.SelectedIndex = 0
                       Next
                       frm.cbxCompany.SelectedIndex = 1 : frm.cbxFirstName.SelectedIndex = 2 : frm.cbxLastName.SelectedIndex = 3 : frm.cbxEmail.SelectedIndex = 4 : frm.cbxPhone.SelectedIndex = 5
                       RaiseClick(frm.btnImport)
                       Assert.Equal("getstart test xl1 555-0101|getstart test xl2 |getstart test xl3 555-0303", Run("SELECT IFNULL(GROUP_CONCAT(CONCAT(Name, ' ', Phone) ORDER BY Name SEPARATOR '|'), '') FROM clients WHERE Name LIKE 'getstart test xl%'"))
                   End Sub)
            Assert.Equal(0, closer.Closed)
        End Using
    End Sub
End Class
