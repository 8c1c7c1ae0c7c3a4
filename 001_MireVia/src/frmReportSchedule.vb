' Schedules a report for a contact by inserting a row into the Reportscheduler table. The
' constructor stores the report, client, contact and selection values. On load, the form fills the
' client combo, and each change of client selection refills the contact combo from the cache using
' the shared database object. The OK handler builds the insert from the stored values, the send
' time, an interval code and the body and subject text, runs it through that object and closes
' with an OK result.
Imports EvvaLin.Data

Public Class frmReportSchedule

    ''' <summary>
    ''' The fields are assigned before InitializeComponent, so they already hold the caller's values
    ''' when the load handler runs.
    ''' </summary>
    Public Sub New(ByVal clientID As Integer, ByVal ContactID As Integer, ByVal Selection As String, ByVal ReportID As Integer)
        MyBase.New()    ' This call is required by the Windows Form Designer.
        m_intContactID = ContactID
        m_intClientID = clientID
        m_ReportID = ReportID
        m_Selection = Selection
        InitializeComponent()    ' Add any initialization after the InitializeComponent() call
        modUtil.ModCombos(Me)
    End Sub

    Private m_ReportID As Integer
    Private m_intContactID As Integer
    Private m_intClientID As Integer
    Public m_Selection As String

    Dim tTip As ToolTip
    Private objDB As db

    ''' <summary>
    ''' A new ToolTip is created on every call, but tips are attached only when the ShowToolTips
    ''' configuration item converts to True.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            'Declare and Create the Object
            tTip = New ToolTip()

            'Check to see if they want Tooltips shown
            If CType(modMain.objConfig.Windows.Item("ShowToolTips"), Boolean) = True Then
                'Remove All Tooltips
                tTip.RemoveAll()

                'Add Tooltips
                SetupToolTip(tTip, .Text, ToolTipType.Default)
                tTip.SetToolTip(.dtpNextRun, modUtil.Justify("Date and Time to run the command.", 30))
                tTip.SetToolTip(.btnOk, modUtil.Justify("Schedule this command.", 30))
            End If
        End With

    End Sub

    Private Sub frmScheduler_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        m_intClientID = 0
        m_intContactID = 0
        m_ReportID = 0
        objDB = Nothing
    End Sub

    Private Sub CloseMe()
        Me.Close()
    End Sub

    Private Sub frmScheduler_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call refreshToolTips()
        ' objDB must be set before the client index is assigned, because that assignment raises
        ' SelectedIndexChanged, which passes objDB to GetContactListing.
        objDB = modMain.objdbfrm

        ' The placeholder carries ID 0 after a null character, so "no client" can be chosen and is
        ' stored as 0.
        cbxClients.Items.Add("Not Specified" & vbNullChar & "0")
        cbxClients.Items.AddRange(modMain.objCache.ClientList.ToArray)
        cbxClients.SelectedIndex = FindInCombo(cbxClients, m_intClientID, 0)


        ' The default send time is ten minutes ahead: a form opened at 14:05 shows 14:15.
        dtpNextRun.Value = Now.AddMinutes(10)
        ' A short time pattern ending in "t" uses an AM/PM designator, as en-US "h:mm tt" does.
        ' Otherwise the picker switches to the 24-hour HH:mm format.
        If Not System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t") Then
            dtpNextRun.CustomFormat = "dddd, MMM dd yyyy HH:mm"
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' The contact placeholder carries ID 0, so the insert runs only after a real contact
            ' is picked.
            If GetIDFromCombo(cbxContacts) > 0 Then
                Dim rSQL As String
                rSQL = "Insert Into Reportscheduler  (ReportID,ContactID,ClientID,TimeToSend,`Interval`,Body,Subject,Selection) " & _
                            "Values(" & m_ReportID & ","
                rSQL += GetIDFromCombo(cbxContacts) & ","
                rSQL += GetIDFromCombo(cbxClients) & ","

                ' The fixed yyyy-MM-dd HH:mm:ss format keeps the stored time independent of the
                ' user's culture and display format.
                rSQL += CheckString(dtpNextRun.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)

                ' The stored interval codes are 0 once, 1 daily, 2 weekly, 3 monthly and 4 custom,
                ' and the first checked box in this order wins.
                If chkSOnce.Checked Then
                    rSQL = rSQL & "0,"
                ElseIf chkSDaily.Checked Then
                    rSQL = rSQL & "1,"
                ElseIf chkSWeekly.Checked Then
                    rSQL = rSQL & "2,"
                ElseIf chkSMonth.Checked Then
                    rSQL = rSQL & "3,"
                ElseIf chkSCustom.Checked Then
                    rSQL = rSQL & "4,"
                End If

                rSQL += CheckString(txtBody.Text, ",", True)
                rSQL += CheckString(txtSubject.Text, ",", True)
                ' The last value passes ");" instead of "," so the Values list closes here.
                rSQL += CheckString(m_Selection, ");", True)

                objDB.Execute(rSQL)


                ' OK is set only after the insert runs. If anything throws, the dialog stays open
                ' and the error message is shown.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                MsgBox("Select a Contact to Schedule This Report For.", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub MEKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        'Keypreview is set true, so check the key that was pressed and do something accordingly
        Try
            ' Only F7, F8, F1 and F12 act. The other function keys hit empty cases, and the empty
            ' Catch swallows errors from any handler.
            Select Case e.KeyCode
                Case Keys.F7
                    'Spell Check
                    If Not g_SpellCheck Is Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    'Unload Me
                    Me.Close()
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F12
                    Call Search(Me)
                Case Keys.F2
                Case Keys.F3
                Case Keys.F4
                Case Keys.F5
                Case Keys.F6
                Case Keys.F9
                Case Keys.F10
                Case Keys.F11
            End Select
        Catch
        End Try
    End Sub

    Private Sub cbxClients_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxClients.SelectedIndexChanged
        ' The contact list is rebuilt on every client change with the placeholder selected, so a
        ' contact chosen for one client never carries over to another.
        cbxContacts.Items.Clear()
        cbxContacts.Items.Add("Not Selected " & vbNullChar & "0")
        cbxContacts.Items.AddRange(modMain.objCache.GetContactListing(GetIDFromCombo(cbxClients), objDB))
        cbxContacts.SelectedIndex = 0
    End Sub
End Class
