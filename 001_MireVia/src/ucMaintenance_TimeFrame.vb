''' <summary>
''' Edits one maintenance time frame: start time, duration in minutes, days of the week and a mode
''' held as bit flags. The constructor stores the window and frame IDs and then calls loadFrame,
''' which fills the controls from the stored frame when both IDs are positive. In the mode list,
''' index 0 maps to bit 1, index 1 to bit 2, and "Everything" (index 2) to bit 4. On save with a
''' positive window ID, the frame is persisted directly. Otherwise the dialog closes with OK so that
''' the caller can read Days, StartTime, Duration and Mode.
''' </summary>
Public Class ucMaintenance_TimeFrame

    Private m_Mode As Integer
    Private m_WindowID As Integer
    Private m_FrameID As Integer


    ''' <summary>
    ''' True when "Everything" was selected after the last list click, which lets lstMode_Click
    ''' treat a new pick of index 0 or 1 as replacing that selection.
    ''' </summary>
    Private EverythingFlag As Boolean = False

    Sub New(Optional ByVal WindowID As Integer = 0, Optional ByVal FrameID As Integer = 0)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WindowID = WindowID
        m_FrameID = FrameID

        loadFrame()

    End Sub

    Private Sub ucMaintenance_TimeFrame_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        m_Mode = 0

    End Sub

    Private Sub loadFrame()

        If m_WindowID > 0 Then
            If m_FrameID > 0 Then
                With getMaintenanceTimeFrame(m_FrameID)
                    ' DateTime.Parse on a time-only string gives today's date at that time, and
                    ' StartTime reads back only its TimeOfDay.
                    dtpStartTime.Value = DateTime.Parse(.StartTime.ToString)
                    txtDuration.Text = .Duration
                    UcDaysOfWeek1.Days = .Days

                    ' Bit 4 takes precedence and selects only "Everything"; otherwise bits 1 and 2
                    ' act independently, so mode 3 selects indices 0 and 1.
                    If (.Mode And 4) = 4 Then
                        lstMode.SelectedIndices.Add(2)
                        EverythingFlag = True
                    Else
                        If (.Mode And 1) = 1 Then
                            lstMode.SelectedIndices.Add(0)
                        End If

                        If (.Mode And 2) = 2 Then
                            lstMode.SelectedIndices.Add(1)
                        End If
                    End If
                End With
            End If

            ' A short time pattern that does not end in the AM/PM designator "t" means a 24-hour
            ' culture, so the picker shows HH:mm.
            If Not Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t") Then
                dtpStartTime.CustomFormat = "HH:mm"
            End If
        End If

    End Sub

    Public ReadOnly Property Days() As Integer
        Get
            Return UcDaysOfWeek1.Days
        End Get
    End Property

    Public ReadOnly Property StartTime() As TimeSpan
        Get
            Return dtpStartTime.Value.TimeOfDay
        End Get
    End Property

    Public ReadOnly Property Duration() As Integer
        Get
            ' Empty or non-numeric text gives 0.
            If IsNumeric(txtDuration.Text) Then Return CInt(txtDuration.Text)
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Any selection that includes "Everything" yields 4; otherwise index 0 adds 1 and index 1 adds
    ''' 2, so both together give 3.
    ''' </summary>
    Public ReadOnly Property Mode() As Integer
        Get
            If lstMode.SelectedItems.Contains("Everything") Then
                m_Mode = 4
            Else
                m_Mode = 0
                For Each vItem As Integer In lstMode.SelectedIndices
                    Select Case vItem
                        Case 0
                            m_Mode += 1
                        Case 1
                            m_Mode += 2
                    End Select
                Next
            End If
            Return m_Mode
        End Get
    End Property

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        FindForm.DialogResult = System.Windows.Forms.DialogResult.Cancel
        FindForm.Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If lstMode.SelectedItems.Count > 0 Then
            If m_WindowID > 0 Then
                ' Success is any positive result; the form then closes without setting a
                ' DialogResult.
                If saveMaintenanceTimeFrame(m_WindowID, m_FrameID, Me.Days, Me.StartTime, Me.Duration, Mode) > 0 Then
                    FindForm.Close()
                Else
                    MsgBox("Error Saving the Time Frame.", Title:="Warning")
                End If
            Else
                FindForm.DialogResult = System.Windows.Forms.DialogResult.OK
                FindForm.Close()
            End If
        Else
            MsgBox("A Mode needs to be selected in order to proceed.", MsgBoxStyle.OkOnly, "Select a Mode")
        End If
    End Sub

    Private Sub lstMode_Click(sender As Object, e As EventArgs) Handles lstMode.Click

        ' A click on entry 0 or 1 while "Everything" was selected reduces the selection to that
        ' entry. Any other multi-selection, such as 0 and 1, collapses to "Everything".
        If lstMode.GetSelected(0) And EverythingFlag Then
            lstMode.ClearSelected()
            lstMode.SetSelected(0, True)
        ElseIf lstMode.GetSelected(1) And EverythingFlag Then
            lstMode.ClearSelected()
            lstMode.SetSelected(1, True)
        ElseIf lstMode.SelectedItems.Count > 1 Then
            lstMode.ClearSelected()
            lstMode.SetSelected(2, True)
        End If
        EverythingFlag = lstMode.GetSelected(2)

    End Sub

    Private Sub NumberBoxes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDuration.KeyPress, txtValue.KeyPress
        Try
            ' Digits pass only while the box holds fewer than 5 characters. Control keys such as
            ' Backspace always pass, because And binds tighter than Or.
            If Char.IsDigit(e.KeyChar) And Not DirectCast(sender, Windows.Forms.TextBox).Text.Length >= 5 Or Char.IsControl(e.KeyChar) Then
                ' Do nothing
            Else
                e.Handled = True
            End If
        Catch

        End Try
    End Sub

    Private Sub btnHours_Click(sender As Object, e As EventArgs)
        Try
            If IsNumeric(txtDuration.Text) AndAlso IsNumeric(txtValue.Text) Then
                ' Adds the value as hours in minutes: duration 30 with value 2 becomes 150.
                txtDuration.Text = CInt(txtDuration.Text) + (60 * CInt(txtValue.Text))
            End If
        Catch ex As Exception
            ' Handles Casting Exception
        End Try
    End Sub

    Private Sub btnDays_Click(sender As Object, e As EventArgs)
        Try
            If IsNumeric(txtDuration.Text) AndAlso IsNumeric(txtValue.Text) Then
                ' Adds the value as days in minutes: a value of 1 adds 1440.
                txtDuration.Text = CInt(txtDuration.Text) + (24 * CInt(txtValue.Text) * 60)
            End If
        Catch ex As Exception
            ' Handles Casting Exception
        End Try
    End Sub

End Class
