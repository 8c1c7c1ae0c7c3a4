''' <summary>
''' Lists the report files in the Reports folder next to the executable and opens the chosen one as
''' a child window of the main MDI form. Load fills the list, sets the icon and creates the tooltip.
''' Button1 looks for the selected name in the startup folder first, then in the configured
''' "ElnoLin" folder, and passes the path to modReports.ViewReport. Closing saves the form bounds
''' and disposes the tooltip that Load created, so Load must have run first.
''' </summary>
Public Class frmViewReports
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal parent As System.Windows.Forms.Form)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Tooltip shared between refreshToolTips and the Closing handler, which disposes it.
    ''' </summary>
    Dim tTip As ToolTip
    ''' <summary>
    ''' A new tooltip is created on every call, but it is filled only when the "ShowToolTips" window
    ''' setting is true.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If objConfig.Windows("ShowToolTips") Then
                tTip.RemoveAll()
                modToolTips.SetupToolTip(tTip, Me.Text, modToolTips.ToolTipType.Default)
                tTip.SetToolTip(.Button1, modUtil.Justify("Run the report.", 30))
            End If
        End With
    End Sub

    Private Sub Reports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        getObjectBounds(Me)
        refreshToolTips()
        Try
            Dim thisAssembly = System.Reflection.Assembly.GetEntryAssembly
            Dim name As String = thisAssembly.GetName.Name.ToString
            ' The resource name is the entry assembly name plus ".Omni.ico". If it cannot be
            ' loaded, the empty Catch keeps the default icon.
            Me.Icon = New Drawing.Icon(thisAssembly.GetManifestResourceStream(name & ".Omni.ico"))
        Catch
        End Try
        If IO.Directory.Exists(Application.StartupPath & "\Reports\") Then
            For Each File As String In IO.Directory.GetFiles(Application.StartupPath & "\Reports\", "*.rpt")
                ' Only the text after the last backslash is shown, so "C:\App\Reports\Sales.rpt"
                ' is listed as "Sales.rpt".
                lstScripts.Items.Add(File.Substring(File.LastIndexOf("\") + 1))
            Next
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Spaces become underscores, so "Monthly Sales.rpt" is looked up as
            ' "\Reports\Monthly_Sales.rpt". With nothing selected, this throws and the empty Catch
            ' makes the click do nothing.
            Dim file As String = "\Reports\" & lstScripts.SelectedItems(0).Text.Replace(" ", "_")

            If IO.File.Exists(Application.StartupPath & file) Then
                file = Application.StartupPath & file
            ElseIf IO.File.Exists(objConfig.Main("ElnoLin").ToString & file) Then
                file = objConfig.Main("ElnoLin").ToString & file
            Else
                ' If neither folder has the file, the form closes without a message.
                Me.Close()
                Exit Sub
            End If
            Dim rpt As Form = modReports.ViewReport(file, "", "", "", "")
            rpt.MdiParent = objFrmMain
            rpt.Show()
        Catch : End Try
    End Sub

    Private Sub frmReports_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
        tTip.Dispose()
    End Sub

    Private Sub frmReports_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        lstScripts.Invalidate()
    End Sub

    Private Sub MEKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    openHelp(Me.Name)
                ' F2 through F5 match here and do nothing. F6 and F8 both close the form.
                Case Keys.F2, Keys.F3, Keys.F4, Keys.F5
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    Me.Close()
                Case Keys.F6
                    Me.Close()
                Case Else
            End Select
        Catch
        End Try


    End Sub
End Class
