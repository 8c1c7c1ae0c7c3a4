Imports System.Reflection
Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The Tech Center's timer menu (its list of the user's timers): its items act
''' on the timer chosen in the list; Finish keeps the timer dialog's time as a time slip.
''' </summary>
<Collection("Forms")>
Public Class TechCenterTimerTests
    Implements IDisposable
    Private Const ClientId As Integer = 931101
    Private ReadOnly m_TimerA, m_TimerB, m_CategoryId As Integer

    Public Sub New()
        SignInForForms()
        ' as the main window's Load makes it
        modMain.g_Timers = New clsTimers(modMain.objFrmMain.TimersMenu)
        Dispose()
        Run("INSERT INTO clients (ClientID, Name) VALUES (@p0, 'techctr client')", ClientId)
        m_CategoryId = CInt(Run("INSERT INTO timecategory (Name) VALUES ('techctr Onsite'); SELECT LAST_INSERT_ID()"))
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        ' A: stopped at 40 minutes, started today 08:30; B: running.
        m_TimerA = NewTimer("techctr ticket A", "CONCAT(CURDATE(),' 08:30:00')", 0, 40)
        m_TimerB = NewTimer("techctr ticket B", "NOW()", 1, 20)
    End Sub

    Private Shared Function NewTimer(subject As String, start As String, running As Integer, minutes As Integer) As Integer
        Dim ticketId As Integer = CInt(Run("INSERT INTO tickets (ClientID, Subject, Status, UserID, StartedDate) VALUES (@p0, @p1, 2, @p2, NOW()); SELECT LAST_INSERT_ID()", ClientId, subject, modMain.g_Permissions.User.UserID))
        Return CInt(Run("INSERT INTO timers (UserID, TicketID, StartTime, Running, TimerStart, Minutes, Notes) VALUES (@p0, @p1, " & start & ", @p2, NOW(), @p3, 'techctr'); SELECT LAST_INSERT_ID()", modMain.g_Permissions.User.UserID, ticketId, running, minutes))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Run("DELETE FROM timers WHERE TicketID IN (SELECT TicketID FROM tickets WHERE ClientID=@p0)", ClientId)
        Run("DELETE FROM timeslips WHERE ClientID=@p0", ClientId)
        Run("DELETE FROM ticketdata WHERE TicketID IN (SELECT TicketID FROM tickets WHERE ClientID=@p0)", ClientId)
        Run("DELETE FROM tickets WHERE ClientID=@p0", ClientId)
        Run("DELETE FROM clients WHERE ClientID=@p0", ClientId)
        Run("DELETE FROM timecategory WHERE Name='techctr Onsite'")
    End Sub

    ''' <summary>
    ''' Opens the Tech Center, then, while act answers each timer dialog (which is
    ''' closed after it), right-clicks the timer in its list and clicks the item of that text.
    ''' </summary>
    Private Shared Sub ClickTimerMenu(clicks As IEnumerable(Of Tuple(Of Integer, String)), Optional act As Action(Of frmTimerDialog) = Nothing)
        Dim dash As New frmUserDash()
        ShowWindow(dash)
        Using closer As New DialogCloser(), driver As New Timer With {.Interval = 200}
            AddHandler driver.Tick, Sub()
                                        Dim dlg = Application.OpenForms.OfType(Of frmTimerDialog)().FirstOrDefault(Function(f) f.Modal AndAlso f.Tag Is Nothing)
                                        If dlg Is Nothing Then Return
                                        dlg.Tag = "seen"
                                        dlg.BeginInvoke(Sub()
                                                            If act IsNot Nothing Then act(dlg)
                                                            If Not dlg.IsDisposed AndAlso dlg.Visible Then dlg.Close()
                                                        End Sub)
                                    End Sub
            driver.Start()
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Do Until dash.lstTimers.ContextMenu IsNot Nothing OrElse sw.ElapsedMilliseconds > 8000
                Application.DoEvents()
            Loop
            For Each click In clicks
                For Each item As ListViewItem In dash.lstTimers.Items
                    item.Selected = CStr(item.Tag) = CStr(click.Item1)
                Next
                ' a right click on the list shows its menu there (the menu's SourceControl)
                ShownOn(dash.lstTimers.ContextMenu, dash.lstTimers)
                dash.lstTimers.ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = click.Item2).PerformClick()
            Next
        End Using
        dash.Close()
    End Sub

    <Fact>
    Public Sub StopAndDelete_ActOnTheChosenTimer()
        ClickTimerMenu({Tuple.Create(m_TimerB, "Stop Timer"), Tuple.Create(m_TimerA, "Delete Timer")})
        Assert.Equal("0", CStr(Run("SELECT Running FROM timers WHERE TimerID=@p0", m_TimerB)))
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM timers WHERE TimerID=@p0", m_TimerA)))
    End Sub

    <Fact>
    Public Sub Finish_KeepsTheTimeAsASlipInTheChosenCategoryOnTheWorkDate()
        ClickTimerMenu({Tuple.Create(m_TimerA, "Finish Timer")},
                       Sub(dlg)
                           dlg.cbxTimeCategory.SelectedIndex = dlg.cbxTimeCategory.Items.IndexOf("techctr Onsite" & vbNullChar & m_CategoryId)
                           dlg.dtpWorkDate.Value = Date.Today.AddDays(-1)
                           dlg.txtNotes.Text = "techctr replaced the fan"
                           dlg.btnSave.PerformClick()
                       End Sub)
        Assert.Equal(m_CategoryId & "|0|40|" & Date.Today.AddDays(-1).ToString("yyyy-MM-dd") & " 08:30:00|techctr replaced the fan",
                     CStr(Run("SELECT CONCAT_WS('|',Category,Hours,Mins,`Date`,Description) FROM timeslips WHERE ClientID=@p0", ClientId)))
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM timers WHERE TimerID IN (@p0,@p1)", m_TimerA, m_TimerB)))
    End Sub

    ''' <summary>A slip of today dated at midnight (as a date picker without time gives it).</summary>
    Private Function NewMidnightSlip() As Integer
        Return CInt(Run("INSERT INTO timeslips (UserID, ClientID, Category, Hours, Mins, `Date`, Description) VALUES (@p0, @p1, @p2, 500, 0, CURDATE(), 'techctr midnight'); SELECT LAST_INSERT_ID()", modMain.g_Permissions.User.UserID, ClientId, m_CategoryId))
    End Function

    <Fact>
    Public Sub TimeSummary_Daily_CountsTheSlipDatedAtMidnight()
        NewMidnightSlip()
        Using summary As New ucSummary With {.m_objDB = modMain.objdbfrm, .ItemMode = 0}
            summary.RefreshData()
            Assert.True(CInt(summary.txtHours.Text) >= 500, summary.txtHours.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TechCenter_ListsTheSlipDatedAtMidnight()
        Dim slipId As Integer = NewMidnightSlip()
        Dim dash As New frmUserDash()
        ShowWindow(dash)
        dash.GetSlips()
        Assert.Contains(dash.lstTimeSheet.Items.Cast(Of ListViewItem)(), Function(item) CStr(item.Tag) = CStr(slipId))
        dash.Close()
    End Sub
End Class
