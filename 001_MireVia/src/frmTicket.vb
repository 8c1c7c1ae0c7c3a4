' Builds part of a ticket window with two ways to open it. One constructor starts from URL-encoded
' subject, body, primary and CC addresses. The other loads an existing ticket by ticket ID and
' user ID. Both run InitializeComponent before touching any control and call ModCombos afterwards.
' refreshToolTips attaches help text to the controls when the ShowToolTips window setting is on.
' Dispose deletes the form's tracked temporary files and stops its file watchers, then saves its
' bounds, unregisters it from the open windows and frees the tooltip before the designer
' components.
Imports MireVia.modMain
Imports System.ComponentModel
Imports MireVia.modUtil
Imports MireVia.Settings
Imports System.Web
Imports MireVia.modToolTips
Imports MireVia.modDialogs
Partial Public Class frmTicket
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A new ToolTip is assigned to tTip on every call, even when the setting is off, so once this
    ''' has run Dispose has an object to free.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip()
            ' The setting gates only the texts; with it off, the new ToolTip stays empty and no
            ' control shows help.
            If objConfig.Windows("ShowToolTips") Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Me.Text, ToolTipType.Default)
                ' Each text goes through Justify with 30 as its second argument before being
                ' attached to its control.
                tTip.SetToolTip(.cbxClients, Justify("Associate this ticket with a client, this will be auto set if the ticket was submitted from the tray icon or the email address it was sent from is listed as a contact for a client, or ClientID:# appears in the body of the message.", 30))
                tTip.SetToolTip(.cbxAsset, Justify("Associate this ticket with a asset, this will be auto set if the ticket was submitted from the tray icon.", 30))
                tTip.SetToolTip(.cbxPriority, Justify("Higher the number the greater the priority, this can be set from the email with Priority:# in the body of the message.", 30))
                tTip.SetToolTip(.txtCCEmail, Justify("Semicolon seperated list of emails that will be Carbon Copied every corispondance on this ticket. Right Click to get a list of contacts and technicians to add to this list.", 30))
                tTip.SetToolTip(.txtDueDate, Justify("The date the Ticket is due.", 30))
                tTip.SetToolTip(.txtEmail, Justify("Email address of the primary contact on this ticket. Right Click to get a list of contacts and technicians to add to this list.", 30))
                tTip.SetToolTip(.lblLastContact, Justify("Last time the client sent us response on this ticket.", 30))
                tTip.SetToolTip(.lblStart, Justify("Last time this ticket was updated by anyone.", 30))
                tTip.SetToolTip(.txtMins, Justify("Work Mins, If greater than zero this will create a timeslip entry.", 30))
                tTip.SetToolTip(.txtHours, Justify("Work Hours, If greater than zero this will create a timeslip entry.", 30))
                tTip.SetToolTip(.txtSubject, Justify("This is the subject line from the original message.", 30))
                tTip.SetToolTip(.dtApointment, Justify("Set the date and time of your appointment.", 30))
                tTip.SetToolTip(.cbxProjects, Justify("Associate this ticket with a current project. This will make this ticket available for all your technicians to work on.", 30))
                tTip.SetToolTip(.txtData, Justify("Alt-H to see the headers of this message.", 30))
                tTip.SetToolTip(.lblStatusLabel, Justify("Right Click to see or set the level on this ticket.", 30))
                tTip.SetToolTip(.Splitter1, Justify("Drag to change the visable display of the ticket screen.", 30))
                tTip.SetToolTip(.Splitter2, Justify("Drag to change the visable display of the ticket screen.", 30))
                tTip.SetToolTip(.Splitter3, Justify("Drag to change the visable display of the ticket screen.", 30))
                tTip.SetToolTip(.Label4, Justify("Click to open selected Client.", 30))
                tTip.SetToolTip(.Label5, Justify("Click to open selected Computer.", 30))
            End If
        End With
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal subject As String, ByVal body As String, ByVal email As String, ByVal cc As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Both IDs are zeroed here, whereas the other constructor takes them from its arguments.
        mTicketID = 0
        m_userid = 0


        txtSubject.Text = HttpUtility.UrlDecode(subject)
        txtCCEmail.Text = HttpUtility.UrlDecode(cc)
        txtEmail.Text = HttpUtility.UrlDecode(email)
        ' VB has no escape sequences, so "\r" is a literal backslash followed by r. After URL
        ' decoding, each such pair becomes CR LF, and "a\rb" becomes "a", a line break, then "b".
        txtData.Text = HttpUtility.UrlDecode(body).Replace("\r", vbCrLf)

        'make certain cb's have id values
        ModCombos(Me)
    End Sub

    Public Sub New(ByVal TicketID As Integer, ByVal userid As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The caller's ticket and user IDs are stored before ModCombos runs, so any later loading
        ' has them available.
        mTicketID = TicketID
        m_userid = userid

        'make certain cb's have id values
        ModCombos(Me)
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        ' A file that cannot be deleted is skipped, so the later files and every watcher are
        ' still handled. The Catch keeps disposal going.
        Try
            ' The Nothing checks cover forms that never built a temp file list or a watcher list.
            If Not mTempFiles Is Nothing Then
                For Each mFile As String In mTempFiles
                    If System.IO.File.Exists(mFile) Then
                        Try
                            System.IO.File.Delete(mFile)
                        Catch
                        End Try
                    End If
                Next
            End If
            If Not mFilewatchers Is Nothing Then
                For Each fw As System.IO.FileSystemWatcher In mFilewatchers
                    ' Event raising is switched off before Dispose, so no further change
                    ' notifications reach the form while it is being torn down.
                    fw.EnableRaisingEvents = False
                    fw.Dispose()
                Next
            End If
        Catch : End Try

        Try
            ' These steps sit in their own Try, so a failure here does not skip the component and
            ' base disposal below. A failure could come from tTip still being Nothing. Unlike
            ' those, these steps also run when disposing is False.
            Settings.setObjectBounds(Me)
            g_OpenWindows.Close(Me, Nothing)
            tTip.Dispose()
        Catch
        End Try

        ' Managed components are released only when disposing is True, as the standard Dispose
        ' pattern expects.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
