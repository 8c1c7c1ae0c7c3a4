''' <summary>
''' A Windows scheduled task for a computer: task name, command, first run, repeat, week days and
''' whether it runs on the user's desktop. Callers that show it as a dialog read the fields back
''' (the command arguments are built from txtCommand, dtpNextRun, chkRepeat, WeekDays and
''' chkDesktop); opened as a window for a computer (OpenWindow_Task), OK sends the task to it.
''' </summary>
Public Class frmTask
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTaskName As System.Windows.Forms.Label
    Friend WithEvents txtTaskName As System.Windows.Forms.TextBox
    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents lblNextRun As System.Windows.Forms.Label
    Friend WithEvents dtpNextRun As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesktop As System.Windows.Forms.CheckBox
    Friend WithEvents grpDays As System.Windows.Forms.GroupBox
    Friend WithEvents chkSun As System.Windows.Forms.CheckBox
    Friend WithEvents chkMon As System.Windows.Forms.CheckBox
    Friend WithEvents chkTue As System.Windows.Forms.CheckBox
    Friend WithEvents chkWed As System.Windows.Forms.CheckBox
    Friend WithEvents chkThr As System.Windows.Forms.CheckBox
    Friend WithEvents chkFri As System.Windows.Forms.CheckBox
    Friend WithEvents chkSat As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private ReadOnly m_ComputerID As Integer

    Public Sub New(ByVal computerID As Integer)
        MyBase.New()
        InitializeComponent()
        m_ComputerID = computerID
        dtpNextRun.Value = Now.AddMinutes(10)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTaskName = New System.Windows.Forms.Label()
        Me.txtTaskName = New System.Windows.Forms.TextBox()
        Me.lblCommand = New System.Windows.Forms.Label()
        Me.txtCommand = New System.Windows.Forms.TextBox()
        Me.lblNextRun = New System.Windows.Forms.Label()
        Me.dtpNextRun = New System.Windows.Forms.DateTimePicker()
        Me.chkRepeat = New System.Windows.Forms.CheckBox()
        Me.chkDesktop = New System.Windows.Forms.CheckBox()
        Me.grpDays = New System.Windows.Forms.GroupBox()
        Me.chkSun = New System.Windows.Forms.CheckBox()
        Me.chkMon = New System.Windows.Forms.CheckBox()
        Me.chkTue = New System.Windows.Forms.CheckBox()
        Me.chkWed = New System.Windows.Forms.CheckBox()
        Me.chkThr = New System.Windows.Forms.CheckBox()
        Me.chkFri = New System.Windows.Forms.CheckBox()
        Me.chkSat = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpDays.SuspendLayout()
        Me.SuspendLayout()
        Me.lblTaskName.Location = New System.Drawing.Point(12, 15)
        Me.lblTaskName.Size = New System.Drawing.Size(80, 20)
        Me.lblTaskName.Text = "Task Name"
        Me.txtTaskName.Location = New System.Drawing.Point(100, 12)
        Me.txtTaskName.Name = "txtTaskName"
        Me.txtTaskName.Size = New System.Drawing.Size(300, 20)
        Me.lblCommand.Location = New System.Drawing.Point(12, 41)
        Me.lblCommand.Size = New System.Drawing.Size(80, 20)
        Me.lblCommand.Text = "Command"
        Me.txtCommand.Location = New System.Drawing.Point(100, 38)
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(300, 20)
        Me.lblNextRun.Location = New System.Drawing.Point(12, 67)
        Me.lblNextRun.Size = New System.Drawing.Size(80, 20)
        Me.lblNextRun.Text = "Run At"
        Me.dtpNextRun.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpNextRun.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNextRun.Location = New System.Drawing.Point(100, 64)
        Me.dtpNextRun.Name = "dtpNextRun"
        Me.dtpNextRun.Size = New System.Drawing.Size(180, 20)
        Me.chkRepeat.Location = New System.Drawing.Point(100, 90)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(140, 20)
        Me.chkRepeat.Text = "Repeat every week"
        Me.chkDesktop.Location = New System.Drawing.Point(250, 90)
        Me.chkDesktop.Name = "chkDesktop"
        Me.chkDesktop.Size = New System.Drawing.Size(150, 20)
        Me.chkDesktop.Text = "Run on user's desktop"
        Me.grpDays.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkSun, Me.chkMon, Me.chkTue, Me.chkWed, Me.chkThr, Me.chkFri, Me.chkSat})
        Me.grpDays.Location = New System.Drawing.Point(12, 116)
        Me.grpDays.Name = "grpDays"
        Me.grpDays.Size = New System.Drawing.Size(388, 50)
        Me.grpDays.Text = "Days"
        Dim dayBoxes As System.Windows.Forms.CheckBox() = {Me.chkSun, Me.chkMon, Me.chkTue, Me.chkWed, Me.chkThr, Me.chkFri, Me.chkSat}
        Dim dayNames As String() = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}
        For i As Integer = 0 To 6
            dayBoxes(i).Location = New System.Drawing.Point(8 + i * 54, 20)
            dayBoxes(i).Size = New System.Drawing.Size(52, 20)
            dayBoxes(i).Text = dayNames(i)
        Next
        Me.btnOK.Location = New System.Drawing.Point(244, 176)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(325, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(412, 212)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTaskName, Me.txtTaskName, Me.lblCommand, Me.txtCommand, Me.lblNextRun, Me.dtpNextRun, Me.chkRepeat, Me.chkDesktop, Me.grpDays, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmTask"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Schedule Task"
        Me.grpDays.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The checked week days as the flags of EvvaLinCommon.CommonEnums.DaysOfWeek.
    ''' </summary>
    Public ReadOnly Property WeekDays As String
        Get
            Dim flags As Integer = If(chkSun.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Sun), 0) _
                Or If(chkMon.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Mon), 0) _
                Or If(chkTue.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Tue), 0) _
                Or If(chkWed.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Wed), 0) _
                Or If(chkThr.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Thu), 0) _
                Or If(chkFri.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Fri), 0) _
                Or If(chkSat.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Sat), 0)
            Return flags.ToString()
        End Get
    End Property

    ''' <summary>
    ''' The arguments of the scheduled-task command: command, run time (UTC, "********HHmmss.000000-000"),
    ''' repeat, week days and desktop, each followed by "|".
    ''' </summary>
    Friend Function TaskArguments() As String
        Return txtCommand.Text.Replace("|", "") & "|********" & dtpNextRun.Value.ToUniversalTime.ToString("HHmmss") & ".000000-000|" &
            If(chkRepeat.Checked, "True", "False") & "|" & WeekDays & "|" & If(chkDesktop.Checked, "True", "False") & "|"
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtCommand.Text.Trim().Length = 0 Then
            MsgBox("You must enter a command.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Me.Modal Then
            Me.DialogResult = DialogResult.OK
            Exit Sub
        End If
        ' Opened as a window for a computer: the task goes to that computer.
        If m_ComputerID > 0 Then
            Dim rc As Integer = -9999
            modCommands.sendCommand(m_ComputerID, CInt(CommandTypes.STask), TaskArguments(), -1, False, 0, "", False, False, False, 0, 0, "", "", rc)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Not Me.Modal Then Me.Close()
    End Sub

End Class
