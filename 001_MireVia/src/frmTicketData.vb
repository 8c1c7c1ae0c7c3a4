''' <summary>
''' Shows a dialog for writing or viewing one text entry on a ticket, with an optional file
''' attachment and logged time. The constructor stores the ticket, entry type, user and mode, and
''' fills the editor. The Load handler then reads the ticket's addresses and subject from the
''' database and shows or hides controls for view-only and time-slip modes. The toolbar handler acts
''' on each button's caption, and Load and the attach actions rewrite those captions, so a caption
''' also records state. Saving creates the ticket item, audits it for some entry types, refreshes
''' any open ticket window or list, and closes the dialog.
''' </summary>
Public Class frmTicketData
    Private mTimeSlip As Boolean
    Private mViewOnly As Boolean
    Private mTicketID As Integer
    ''' <summary>
    ''' The entry type decides whether the email checkbox is shown, whether the action button reads
    ''' Send or Save, and which audit path runs after saving.
    ''' </summary>
    Private mTDataType As Integer
    Private mUserID As Integer
    ''' <summary>
    ''' Assigned only in the Load handler, so the toolbar and double-click handlers depend on Load
    ''' having run first.
    ''' </summary>
    Private objdb As MireVia.db
    ''' <summary>
    ''' In view-only mode this is shown as the sender, and whether it contains "@" decides how the
    ''' To and CC labels are filled.
    ''' </summary>
    Private mEmail As String
    Private tTip As ToolTip


    ''' <summary>
    ''' After a save, this list's grandparent control is refreshed when it is a LabListView.
    ''' </summary>
    Private mscrList As ListView

    Private Sub refreshToolTips()
        Dim frm As frmTicketData = Me
        ' A new ToolTip is created on every call, so the Closing handler's Dispose always has an
        ' object even when tooltips are switched off in the configuration.
        tTip = New ToolTip
        If objConfig.Windows.Item("ShowToolTips") Then
            tTip.RemoveAll()
            MireVia.SetupToolTip(tTip, CType(Me.Text, String), ToolTipType.Default)
            tTip.SetToolTip(frm.lblAttach, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblCC, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblFrom, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblSubject, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblTo, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblAttachLabel, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblCCLabel, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblFromLabel, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblSubjectLabel, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.lblToLabel, MireVia.Justify("To change this information edit the main ticket.", 30))
            tTip.SetToolTip(frm.Editor, MireVia.Justify("Type your message here.", 30))

            frm = Nothing
        End If
    End Sub


    Public Sub New(ByVal InitialText As String, _
    ByVal TitleText As String, _
    ByVal TicketID As Integer, _
    ByVal TDataType As Integer, _
    ByVal UserID As Integer, _
    ByVal Timeslip As Boolean, _
    Optional ByVal email As String = "", _
    Optional ByVal Filename As String = "", _
    Optional ByVal ViewOnly As Boolean = False, _
    Optional scrlist As ListView = Nothing)
        ' The attachment path arrives in the label text, and saving later reads it back from that
        ' label rather than from a field.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Editor.Text = InitialText
        Me.Text = TitleText
        mTimeSlip = Timeslip
        mViewOnly = ViewOnly
        mTicketID = TicketID
        mTDataType = TDataType
        mscrList = scrlist
        ' Types 2 and 6 are also the ones that give the action button the caption "Send" in the
        ' Load handler.
        If TDataType = 2 Or TDataType = 6 Then
            chkEmail.Visible = True
        End If

        mUserID = UserID
        mEmail = email
        lblAttach.Text = Filename
        MireVia.ModCombos(Me)
    End Sub

    '
    ' Purpose   : load configuration, images, captions
    '             on form load
    ' Arguments : sender as object
    '           : e as system EventArgs
    '
    Private Sub TextEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Row As DataRow
        objdb = objdbfrm
        getObjectBounds(Me)
        refreshToolTips()
        Dim params As New Hashtable
        ' The left join still returns the ticket row when no user matches, and column 0 is then
        ' empty.
        objdb.SQLString = "select Users.Email,Tickets.RequestorEmail,Tickets.CCEmail,Tickets.Subject from Tickets left join users on users.userid=tickets.userid where TicketID= " & CStr(mTicketID)
        Dim rsread As DataSet
        rsread = objdb.ExecuteDataTable(objdb.SQLString)
        If Not rsread Is Nothing Then
            If rsread.Tables(0).Rows.Count > 0 Then
                ' Every returned row overwrites the same labels, so if several rows came back the
                ' last one would win.
                For Each Row In rsread.Tables(0).Rows
                    With Me
                        ' Columns are read by position: 0 is the user's email, 1 the requestor, 2
                        ' the CC list and 3 the subject.
                        If mViewOnly Then
                            .lblFrom.Text = mEmail
                            If Not mEmail.Contains("@") Then
                                .lblTo.Text = objConfig.Main.Item("SupportEmail").ToString
                                .lblCC.Text = ""

                            Else
                                .lblTo.Text = Row(1).ToString
                                .lblCC.Text = Row(2).ToString
                            End If

                            Me.tbbAttach.Visible = False

                            Me.Label1.Visible = False
                            Me.Label2.Visible = False
                            Me.Label3.Visible = False


                            Me.txtMins.Visible = False
                            Me.txtHrs.Visible = False
                            Me.cbxTimeCategory.Visible = False

                            ' The attachment row appears only when the label holds more than one
                            ' character. The constructor's default empty file name keeps it
                            ' hidden.
                            If lblAttach.Text.Length > 1 Then
                                lblAttach.Visible = True
                                lblAttachLabel.Visible = True
                            End If
                        Else
                            .lblFrom.Text = Row(0).ToString
                            .lblTo.Text = Row(1).ToString
                            .lblCC.Text = Row(2).ToString
                        End If
                        .lblSubject.Text = Row(3).ToString
                    End With
                Next
            End If
        End If
        ' When the query returns Nothing, Dispose throws and the empty Catch absorbs it, so
        ' loading carries on.
        Try
            rsread.Dispose()
        Catch

        End Try
        rsread = Nothing
        ' Outside time-slip mode the attach button and the time fields are hidden. The view-only
        ' branch above hides the same set, so view-only hides them in either mode.
        If mTimeSlip = False Then
            Me.tbbAttach.Visible = False
            Me.Label1.Visible = False
            Me.Label2.Visible = False
            Me.Label3.Visible = False


            Me.txtMins.Visible = False
            Me.txtHrs.Visible = False
            Me.cbxTimeCategory.Visible = False
        End If
        ' The caption set here is what the toolbar handler matches: "Close" only closes, while
        ' "Send" and "Save" both create the item.
        If mViewOnly Then
            Me.tbbSend.Text = "Close"
        Else
            Select Case mTDataType
                Case 2, 6
                    Me.tbbSend.Text = "Send"
                Case Else
                    lblWarning.Visible = True

                    Me.tbbSend.Text = "Save"
            End Select
        End If
        If CType(objConfig.Prop("QAMode", "False"), Boolean) Then
            Me.Text = "Time Data"
        End If

        Me.cbxTimeCategory.Items.AddRange(objCache.TimeCategorylist.ToArray)
        ' Index 0 is selected only when at least one category is listed.
        If Me.cbxTimeCategory.Items.Count > 0 Then Me.cbxTimeCategory.SelectedIndex = 0
        ' Puts the caret at the start of any initial text without selecting it.
        Me.Editor.SelectionStart = 0
        Me.Editor.SelectionLength = 0
        Me.Editor.Focus()
    End Sub
    '
    ' Purpose   : get object size
    '             on form closing
    ' Arguments : sender as object
    '           : e as system CancelEventArgs
    '
    Private Sub TextEdit_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Any failure while closing, saving bounds or disposing the tooltip is swallowed, so
        ' closing is not blocked.
        Try
            g_OpenWindows.Close(sender, e)
            setObjectBounds(Me)
            tTip.Dispose()
        Catch
        End Try
    End Sub

    Private Sub KeepNumeric(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMins.KeyPress, txtHrs.KeyPress
        ' Only digits and control keys such as Backspace get through. Val at save time turns an
        ' empty field into 0.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    '
    ' Purpose   : process toobar button click event
    '             on click
    ' Arguments : sender as object
    '           : e as ToolBarButtonClickEventArgs
    '
    Private Sub tbControl_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbControl.ButtonClick

        Try
            ' Dispatch uses the button's current caption, not which button object was clicked.
            Select Case e.Button.Text
                Case "Close"
                    Me.Close()
                Case "Save", "Send"
                    ' If the query finds no row, the default "-9999" is used as the client link.
                    Dim LinkTicket As Integer = objdb.GetSQL("Select ClientID From tickets where ticketid=" & mTicketID, "-9999")
                    Dim ID, ID2 As Integer
                    Dim icscal As String
                    Dim icscal2 As String

                    ' Time is stored as total minutes: 1 hour and 30 minutes gives 30 + 1*60 = 90,
                    ' and empty fields give 0.
                    ID = CreateTicketItem(mTicketID, mTDataType, Editor.Text, lblAttach.Text, g_Permissions.User.UserID, LinkTicket, CInt(Val(txtMins.Text)) + (CInt(Val(txtHrs.Text)) * 60), objdbTik.Conn, Nothing, "", "", GetIDFromCombo(cbxTimeCategory), "NOW()", Me.chkEmail.Checked, 0)

                    ' Auditing and task creation run only when the returned ID is positive, yet
                    ' the dialog still refreshes and closes either way.
                    If ID > 0 Then

                        If mTDataType = 5 OrElse mTDataType = 4 Then 'Notes
                            g_Audit.AuditAction(mTicketID.ToString, 6, ID, objdb, "")
                            ' Outlook setting 3 governs task creation for types 4 and 5, and
                            ' setting 6 governs it for type 6.
                            If CBool(objConfig.Outlook.Item(3)) Then
                                icscal = CreateTicketMSG(mTicketID, Editor.Text, objdb)
                                CreateCustomTaskItem("Ticket: " & lblSubject.Text, New Date(1, 1, 1), icscal)

                            End If
                        ElseIf mTDataType = 6 Then 'call Backs
                            g_Audit.AuditAction(mTicketID.ToString, 5, ID, objdb, "")
                            If CBool(objConfig.Outlook.Item(6)) Then
                                icscal2 = CreateTicketMSG(mTicketID, Editor.Text, objdb)
                                CreateCustomTaskItem("Follow up For: " & lblSubject.Text, New Date(1, 1, 1), icscal2)

                            End If
                        End If
                    End If
                    ' Refresh errors are ignored so the dialog still closes after a successful
                    ' save.
                    Try
                        If g_OpenWindows.List.ContainsKey("Ticket\Ticket#" & mTicketID) Then
                            Dim tkfrm As frmNTicket = g_OpenWindows.List("Ticket\Ticket#" & mTicketID)
                            tkfrm.DisplayData()
                        End If
                        If mscrList IsNot Nothing Then
                            ' The list's grandparent is checked, not its direct parent, before
                            ' RefreshList is called.
                            If TypeOf mscrList.Parent.Parent Is LabListView Then
                                CType(mscrList.Parent.Parent, LabListView).RefreshList()
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Me.Close()
                Case "Attach"
                    Me.OpenFileDialog1.Multiselect = False
                    Me.OpenFileDialog1.CheckFileExists = True
                    Dim Result As DialogResult = OpenFileDialog1.ShowDialog(Me)
                    If Result = System.Windows.Forms.DialogResult.OK Then
                        Me.lblAttach.Text = OpenFileDialog1.FileName
                        Me.lblAttach.Visible = True
                        Me.lblAttachLabel.Visible = True
                        ' Switching the caption to "Remove" sends the next click on this button to
                        ' the Remove case.
                        tbbAttach.Text = "Remove"
                    End If



                    Result.ToString()
                Case "Remove"
                    ' Clearing the label text means a later save passes an empty attachment path.
                    tbbAttach.Text = "Attach"
                    Me.lblAttach.Text = ""
                    Me.lblAttach.Visible = False
                    Me.lblAttachLabel.Visible = False

                Case "Cancel"
                    Me.Close()

            End Select
        Catch ex As Exception
            ' Any exception in a button action is reported, then the dialog closes.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub


    Private Sub frmTicketData_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F7
                ' Spell checking runs only in editable mode and only when a checker has been set
                ' up.
                If Not mViewOnly Then If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
            Case Keys.F6
                If Not mViewOnly Then
                    ' Simulates a click on the send button, so its current caption, "Send" or
                    ' "Save" here, decides the action.
                    tbControl_ButtonClick(Me.tbControl, New System.Windows.Forms.ToolBarButtonClickEventArgs(tbbSend))
                End If
            Case Keys.F12
                Search(Me)
            Case Keys.F1
                OpenHelp(Me.Name)
        End Select
    End Sub



    Private Sub lblAttach_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAttach.DoubleClick
        ' Works only in view-only mode, and passes the user ID rather than the attachment label's
        ' file name.
        If mViewOnly = True Then
            OpenDocument(mUserID, objdb)

        End If

    End Sub
End Class
