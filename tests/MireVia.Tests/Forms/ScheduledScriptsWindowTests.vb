Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The scheduled scripts window listing the schedules of a computer and a location's schedule with
''' the flags and GroupID the columns' defaults give, and a custom command made with ExtraField
''' left to its default exported as an expansion and imported back (rows 932xxx).
''' </summary>
<Collection("Forms")>
Public Class ScheduledScriptsWindowTests
    Implements IDisposable

    Public Sub New()
        SignInForForms()
        CleanUp()
        Run("INSERT INTO clients (ClientID, Name) VALUES (932011, 'sscripts test client')")
        Run("INSERT INTO locations (LocationID, Name, ClientID) VALUES (932021, 'sscripts test location', 932011)")
        Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID) VALUES (932031, 'sscripts test pc', 932011, 932021)")
        Run("INSERT INTO lt_scripts (ScriptID, ScriptName, ComputerScript) VALUES (932041, 'sscripts test script', 1)")
        modMain.objCache.ReloadScripts = True
        modMain.objCache.ReloadCache(modMain.objdbfrm)
    End Sub

    Private Shared Sub CleanUp()
        Run("DELETE FROM scheduledscripts WHERE ScriptID=932041")
        Run("DELETE FROM usersec WHERE ClientID=932011")
        Run("DELETE FROM lt_scripts WHERE ScriptID=932041")
        Run("DELETE FROM computers WHERE ComputerID=932031")
        Run("DELETE FROM locations WHERE LocationID=932021")
        Run("DELETE FROM clients WHERE ClientID=932011")
        Run("DELETE FROM customcommands WHERE Name='sscripts test cmd'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    ''' <summary>The rows of the window opened as the tree's Scheduled Scripts node opens it.</summary>
    Private Shared Function Listed(computerID As Integer) As List(Of ListViewItem)
        Using frm As New frmScheduledCommands(computerID) With {.Tag = "Scheduled\sscripts Scheduled Scripts"}
            ShowWindow(frm)
            Return frm.lstScheduledCommands.Items.Cast(Of ListViewItem)().ToList()
        End Using
    End Function

    <Fact>
    Public Sub ComputersSchedules_DisabledIsGreyedAndSkipOfflineShown()
        Run("INSERT INTO scheduledscripts (ScheduledID, ScriptID, ComputerID, NextRun, ScheduleType, EffectiveStartDate, Disabled, SkipOffline) VALUES (932051, 932041, 932031, NOW(), 1, NOW(), 1, 0), (932052, 932041, 932031, NOW(), 1, NOW(), 0, 1)")
        Dim rows As List(Of ListViewItem) = Listed(932031)
        Dim disabled As ListViewItem = rows.Single(Function(r) CInt(r.Tag) = 932051)
        Dim enabled As ListViewItem = rows.Single(Function(r) CInt(r.Tag) = 932052)
        Assert.Equal(Drawing.Color.LightGray, disabled.BackColor)
        Assert.NotEqual(Drawing.Color.LightGray, enabled.BackColor)
        ' the offline action column
        Assert.Equal("", disabled.SubItems(7).Text)
        Assert.Equal("Skip Offline", enabled.SubItems(7).Text)
    End Sub

    <Fact>
    Public Sub LocationsSchedule_QueuedWithoutGroupID_IsListed()
        ' as the add-on host's QueueScript writes a location's schedule: GroupID is left out
        Run("INSERT INTO scheduledscripts (ScheduledID, LocationID, ScriptID, NextRun, `Interval`, `Repeat`, `Priority`, Parameters) VALUES (932053, 932021, 932041, NOW(), 0, false, 8, '')")
        Run("INSERT INTO usersec (UserID, ClientID, Permission) VALUES (@p0, 932011, -1)", modMain.g_Permissions.User.UserID)
        Dim row As ListViewItem = Listed(0).Single(Function(r) CInt(r.Tag) = 932053)
        Assert.Equal("Location: sscripts test client\sscripts test location", row.SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub CustomCommand_WithExtraFieldLeftToDefault_ExportsAndImports()
        Dim id As Integer = CInt(Run("INSERT INTO customcommands (Name, Command, Parameters, Local) VALUES ('sscripts test cmd', 'cmd.exe', '/c ver', 12); SELECT LAST_INSERT_ID();"))
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "sscripts-test-expansion.xml")
        Assert.True(modMain.objdbfrm.MakeExpansion("customcommands", "ID", id.ToString(), True, file, ""))
        Using closer As New DialogCloser()
            modExpansion.importExpansion(modExpansion.getExpansion(file), True)
        End Using
        Assert.Equal("cmd.exe:/c ver:12", Convert.ToString(Run("SELECT GROUP_CONCAT(Command, ':', Parameters, ':', Local) FROM customcommands WHERE Name='sscripts test cmd' AND ID<>@p0", id)))
    End Sub

    <Fact>
    Public Sub ScriptManagerSchedules_StalePageShowsTheLastPageAndARowCanBeChosen()
        Run("INSERT INTO scheduledscripts (ScheduledID, ScriptID, ComputerID, NextRun, ScheduleType, EffectiveStartDate) VALUES (932054, 932041, 932031, NOW(), 1, NOW()), (932055, 932041, 932031, NOW(), 1, NOW()), (932056, 932041, 932031, NOW(), 1, NOW())")
        Using host As New Form(), uc As New ucScheduledScripts() With {.Height = 65}
            host.Controls.Add(uc)
            ShowWindow(host)
            ' two rows a page, and a page number left from an earlier, longer list
            uc.txtPage.Text = "5"
            uc.loadScheduledScripts(932031, "Agent")
            Assert.Equal("of " & uc.txtPage.Text, uc.lblPageCount.Text)
            uc.lstScheduledCommands.Items(0).Selected = True
            Assert.True(uc.lstScheduledCommands.ContextMenu.MenuItems(0).Enabled)
        End Using
    End Sub
End Class
