Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The main window's tool bar: a click on Tickets opens the signed-in user's tickets window.
''' </summary>
<Collection("Forms")>
Public Class MainWindowFormsTests
    Public Sub New()
        SignInForForms()
    End Sub

    <Fact>
    Public Sub TicketsButton_OpensTheUsersTicketsWindow()
        Using main As New frmMain(), closer As New DialogCloser()
            modMain.objFrmMain = main
            main.btnTickets.PerformClick()
            Application.DoEvents()
            Dim tickets = modMain.g_OpenWindows.List.Values.OfType(Of frmTickets)().ToList()
            Assert.Equal(0, closer.Closed)
            Assert.Single(tickets)
            Assert.EndsWith(" Tickets", CStr(tickets(0).Tag))
            tickets(0).Close()
            modMain.objFrmMain = Nothing
        End Using
    End Sub
End Class
