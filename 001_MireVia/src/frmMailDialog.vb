''' <summary>
''' Dialog for editing mail text in Editor, closed by Send with DialogResult.Yes or by Cancel with
''' DialogResult.Cancel. On load it takes the shared objdbfrm object and rebuilds tooltips when the
''' ShowToolTips setting is on. On closing it clears its fields and stores the form bounds through
''' Settings. Function keys on the form run spell check (F7), close the dialog (F6, F8), open help
''' (F1) or search (F12).
''' </summary>
Public Class frmMailDialog
    Private mTimeSlip As Boolean
    Private mTicketID As Integer
    Private mTDataType As Integer
    Private mUserID As Integer
    Private objdb As db
    Private mEmail As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub refreshToolTips()
        With Me
            ' A new ToolTip is created on every call, so RemoveAll only clears this fresh instance
            ' before SetupToolTip fills it using the form caption.
            Me.tTip = New System.Windows.Forms.ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                Me.tTip.RemoveAll()

                SetupToolTip(Me.tTip, Me.Text, ToolTipType.Default)

            End If
        End With
    End Sub

    Private Sub frmMailDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
     Handles MyBase.FormClosing
        ' Fields are cleared on every close, whichever button or key closed the form, before the
        ' bounds are saved.
        mTimeSlip = False
        mTicketID = 0
        mTDataType = 0
        mUserID = 0
        objdb = Nothing
        mEmail = Nothing
        Settings.setObjectBounds(Me)
    End Sub
    Private Sub TextEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.objdb = objdbfrm
        Me.refreshToolTips()
    End Sub
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub txtData_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
     Handles Editor.KeyUp
        Try
            ' KeyPreview is on, so F7 typed in Editor reaches MEKeyUp on the form first, which
            ' marks it handled, and the text is not checked here a second time.
            If e.KeyCode = Keys.F7 Then
                If g_SpellCheck IsNot Nothing Then
                    Editor.Text = g_SpellCheck.CheckSpelling(Editor.Text, True)
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub MEKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
     Handles Me.KeyUp
        Try
            ' The empty Catch swallows errors from spell check, help or search so a key press
            ' raises nothing out of this handler; F2 to F5 and F9 to F11 do nothing.
            Select Case e.KeyCode
                Case Keys.F7 ' Spell Check
                    If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
                    e.Handled = True
                Case Keys.F8 ' Cancel
                    Me.Close()
                Case Keys.F6 'Cancel
                    Me.Close()
                Case Keys.F1 'Help
                    OpenHelp(Me.Name)
                Case Keys.F2
                Case Keys.F3
                Case Keys.F4
                Case Keys.F5
                Case Keys.F9
                Case Keys.F10
                Case Keys.F11
                Case Keys.F12 'Search
                    Search(Me)

            End Select
        Catch
        End Try
    End Sub

End Class
