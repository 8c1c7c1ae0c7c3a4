Imports System.Web

Partial Class frmNTicket
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents lblOwnerLabel As System.Windows.Forms.Label
    Friend WithEvents lblUpdateLabel As System.Windows.Forms.Label
    Friend WithEvents lblLastContactLabel As System.Windows.Forms.Label
    Friend WithEvents lblStartLabel As System.Windows.Forms.Label
    Friend WithEvents lblLevelLabel As System.Windows.Forms.Label
    Friend WithEvents lblStatusLabel As System.Windows.Forms.Label
    Friend WithEvents pnpGuid As System.Windows.Forms.Panel
    Friend WithEvents lblGUID As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents pnlExternal As System.Windows.Forms.Panel
    Friend WithEvents lblExternal As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbTimer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChat As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRespond As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbComment As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbTake As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbStall As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFinish As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents EquipmentTakenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppointmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipmentReturnedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartsOrderRequestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuoteRequestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CombineTicketToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OutlookTaskToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents netDeviceRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents computerRadioButton As System.Windows.Forms.RadioButton

    Public Event TicketSaved As TicketSavedEventHandler

    Private Sub mActivated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip()
            If CBool(modMain.objConfig.Windows("ShowToolTips")) Then
                tTip.RemoveAll()
                modToolTips.SetupToolTip(tTip, Text, modToolTips.ToolTipType.Default)
                tTip.SetToolTip(.cbxClients, modUtil.Justify("Associate this ticket with a client, this will be auto set if the ticket was submitted from the tray icon or the email address it was sent from is listed as a contact for a client, or ClientID:# appears in the body of the message.", 30))
                tTip.SetToolTip(.cbxAsset, modUtil.Justify("Associate this ticket with an asset, this will be auto set if the ticket was submitted from the tray icon.", 30))
                tTip.SetToolTip(.cbxPriority, modUtil.Justify("Higher the number the greater the priority, this can be set from the email with Priority:# in the body of the message.", 30))
                tTip.SetToolTip(.txtCCEmail, modUtil.Justify("Semicolon seperated list of emails that will be Carbon Copied every corispondance on this ticket. Right Click to get a list of contacts and technicians to add to this list.", 30))
                tTip.SetToolTip(.txtDueDate, modUtil.Justify("The date the Ticket is due.", 30))
                tTip.SetToolTip(.txtEmail, modUtil.Justify("Email address of the primary contact on this ticket. Right Click to get a list of contacts and technicians to add to this list.", 30))
                tTip.SetToolTip(.lblLastContact, modUtil.Justify("Last time the client sent us response on this ticket.", 30))
                tTip.SetToolTip(.lblStart, modUtil.Justify("Last time this ticket was updated by anyone.", 30))
                tTip.SetToolTip(.txtMins, modUtil.Justify("Work Mins, If greater than zero this will create a timeslip entry.", 30))
                tTip.SetToolTip(.txtHours, modUtil.Justify("Work Hours, If greater than zero this will create a timeslip entry.", 30))
                tTip.SetToolTip(.txtSubject, modUtil.Justify("This is the subject line from the original message.", 30))
                tTip.SetToolTip(.dtApointment, modUtil.Justify("Set the date and time of your appointment.", 30))
                tTip.SetToolTip(.cbxProjects, modUtil.Justify("Associate this ticket with a current project. This will make this ticket available for all your technicians to work on.", 30))
                tTip.SetToolTip(.txtData, modUtil.Justify("Alt-H to see the headers of this message.", 30))
                tTip.SetToolTip(.lblstatus, modUtil.Justify("Right Click to see or set the level on this ticket.", 30))
                tTip.SetToolTip(.Splitter1, modUtil.Justify("Drag to change the visable display of the ticket screen.", 30))
                tTip.SetToolTip(.Label4, modUtil.Justify("Click to open selected Client.", 30))
                tTip.SetToolTip(.Label5, modUtil.Justify("Click to open selected Computer.", 30))
            End If
        End With
    End Sub

    Public Sub New(ByVal subject As String, ByVal body As String, ByVal email As String, ByVal cc As String)
        InitializeComponent()
        mTicketID = 0
        m_userid = 0
        txtSubject.Text = HttpUtility.UrlDecode(subject)
        txtCCEmail.Text = HttpUtility.UrlDecode(cc)
        txtEmail.Text = HttpUtility.UrlDecode(email)
        txtData.Text = HttpUtility.UrlDecode(body)
        modUtil.ModCombos(Me)
    End Sub

    Public Sub New(ByVal TicketID As Integer, ByVal userid As Integer)
        InitializeComponent()
        mTicketID = TicketID
        m_userid = userid
        modUtil.ModCombos(Me)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            For Each tab As EvvaLin.Interfaces.ITabs In modMain.objPlugin.TabPlugin
                Try
                    tab.TicketClose(mTicketID)
                Catch ex As Exception
                    modUtil.LogEvent(String.Format("Error dispossing frmNTickets Plugin Tabs at Dispose. Ex: {0}", ex.Message))
                End Try
            Next
            If mTempFiles IsNot Nothing Then
                For Each tempFile As String In mTempFiles
                    Try
                        If System.IO.File.Exists(tempFile) Then
                            System.IO.File.Delete(tempFile)
                        End If
                    Catch ex As Exception
                        modUtil.LogEvent(String.Format("Error dispossing frmNTickets temp files at Dispose. Ex: {0}", ex.Message))
                    End Try
                Next
            End If
            If mFilewatchers IsNot Nothing Then
                For Each watcher As System.IO.FileSystemWatcher In mFilewatchers
                    watcher.EnableRaisingEvents = False
                    watcher.Dispose()
                Next
            End If
        Catch ex As Exception
            modUtil.LogEvent(String.Format("Error dispossing frmNTickets at Dispose. Ex: {0}", ex.Message))
        End Try
        Try
            Settings.setObjectBounds(Me)
            modMain.g_OpenWindows.Close(Me, Nothing)
            If tTip IsNot Nothing Then
                tTip.Dispose()
            End If
        Catch ex As Exception
            modUtil.LogEvent(String.Format("Error dispossing frmNTickets at Dispose. Ex: {0}", ex.Message))
        End Try
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
