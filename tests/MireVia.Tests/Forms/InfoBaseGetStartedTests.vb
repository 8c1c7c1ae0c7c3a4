Imports System.Windows.Forms
Imports MireVia
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The search window's Information Base tab finds an entry by a word of it and nothing for a word
''' in none; the getting-started wizard's company and contact steps change client 1, its locations
''' and contacts 1 and 2 (rows the seed holds).
''' </summary>
<Collection("Forms")>
Public Class InfoBaseGetStartedTests
    Private Const FirstEntry As Integer = 931851

    Public Sub New()
        SignInForForms()
    End Sub

    <Fact>
    Public Sub InformationBaseSearch_FindsAnEntryByAWordOfItAndNothingForAWordInNone()
        Run("INSERT INTO informationbase (ID, Title, Author, Keywords, Data, DateUpdated) VALUES (@p0, 'p31b printer jams', 'admin', 'printer tray', 'Open the tray.', NOW()), (@p1, 'p31b vpn drops', 'admin', 'vpn', 'Renew the key.', NOW())", FirstEntry, FirstEntry + 1)
        Try
            Using frm As New frmDataMine("", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser()
                ShowWindow(frm)
                frm.TabControl1.SelectedTab = frm.tabInfo
                frm.txtIKeyword.Text = "tray"
                RaiseClick(frm.btnISearch)
                Assert.Equal(New Object() {FirstEntry}, frm.lvMain.Items.Cast(Of ListViewItem)().Select(Function(i) i.Tag).ToArray())
                frm.txtIKeyword.Text = "p31b nowhere"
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
            keep.Open()
            Dim sql = Sub(text As String)
                          Using cmd As New MySqlCommand(text, keep)
                              cmd.ExecuteNonQuery()
                          End Using
                      End Sub
            sql("CREATE TEMPORARY TABLE k1 AS SELECT * FROM clients WHERE ClientID=1; CREATE TEMPORARY TABLE k2 AS SELECT * FROM locations WHERE LocationID IN (1, 2); CREATE TEMPORARY TABLE k3 AS SELECT * FROM contacts WHERE ContactID IN (1, 2)")
            modMain.objPlugin = LoaderWithoutAddOns()
            Try
                Using frm As New frmGetStarted(), closer As New DialogCloser(DialogResult.Yes)
                    ShowWindow(frm)
                    RaiseClick(frm.btnNext)
                    Assert.Equal(CStr(Run("SELECT Country FROM clients WHERE ClientID=1")), frm.txtCCountry.Text)
                    frm.txtCCompany.Text = "p31b company" : frm.txtCCity.Text = "p31b city" : frm.txtCEmail.Text = "office@p31b.example"
                    RaiseClick(frm.btnNext)
                    frm.txtAFirstName.Text = "p31b" : frm.txtALastName.Text = "admin" : frm.txtAEmail.Text = "admin@p31b.example"
                    RaiseClick(frm.btnNext)
                    Assert.Equal(4, frm.TabControl1.SelectedIndex)
                End Using
                Assert.Equal("p31b company|p31b city", Run("SELECT CONCAT_WS('|', Name, City) FROM clients WHERE ClientID=1"))
                Assert.Equal("p31b city|p31b city|Main Office", Run("SELECT GROUP_CONCAT(City, '' ORDER BY LocationID SEPARATOR '|') FROM locations WHERE LocationID IN (1, 2)") & "|" & CStr(Run("SELECT Name FROM locations WHERE LocationID=2")))
                Assert.Equal("admin@p31b.example|office@p31b.example", Run("SELECT GROUP_CONCAT(Email ORDER BY ContactID SEPARATOR '|') FROM contacts WHERE ContactID IN (1, 2)"))
            Finally
                modMain.objPlugin = Nothing
                sql("REPLACE INTO clients SELECT * FROM k1; REPLACE INTO locations SELECT * FROM k2; REPLACE INTO contacts SELECT * FROM k3")
            End Try
        End Using
    End Sub
End Class
