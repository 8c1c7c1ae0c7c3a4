''' <summary>
''' Edits a weekly schedule as a seven-bit mask, with Sunday as 1, each following day doubling, and
''' Saturday as 64. The Days property builds that mask from the day check boxes and also sets the
''' boxes from a mask. An "every day" box stands for all seven bits, 127. The click handlers keep it
''' in step with the day boxes: checking it checks all days, and clicking any single day clears it.
''' </summary>
Public Class ucDaysOfWeek
    Dim m_Flags As Integer

    Private Sub ucDaysOfWeek_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        m_Flags = 0
    End Sub

    Public Property Days() As Integer
        Get
            ' When every day is off, the mask is the sum of the checked days, so Monday plus
            ' Wednesday gives 2 + 8 = 10.
            If chkEveryday.Checked = False Then
                m_Flags = 0
                If chkSunday.Checked = True Then m_Flags += 1
                If chkMonday.Checked = True Then m_Flags += 2
                If chkTuesday.Checked = True Then m_Flags += 4
                If chkWednesday.Checked = True Then m_Flags += 8
                If chkThursday.Checked = True Then m_Flags += 16
                If chkFriday.Checked = True Then m_Flags += 32
                If chkSaturday.Checked = True Then m_Flags += 64
            Else
                ' 127 is all seven day bits together.
                m_Flags = 127
            End If
            Return m_Flags
        End Get
        Set(ByVal value As Integer)
            ' Only the low seven bits count, so 255 also selects every day, while 10 falls through
            ' and checks only Monday and Wednesday.
            If (value And 127) = 127 Then
                chkEveryday.Checked = True
                toggleDays(False)
            Else
                chkEveryday.Checked = False
                ' Unchecking all days first means each box ends up matching its bit.
                toggleDays(True)
                If (value And 1) = 1 Then
                    chkSunday.Checked = True
                Else
                    chkSunday.Checked = False
                End If
                If (value And 2) = 2 Then
                    chkMonday.Checked = True
                Else
                    chkMonday.Checked = False
                End If
                If (value And 4) = 4 Then
                    chkTuesday.Checked = True
                Else
                    chkTuesday.Checked = False
                End If
                If (value And 8) = 8 Then
                    chkWednesday.Checked = True
                Else
                    chkWednesday.Checked = False
                End If
                If (value And 16) = 16 Then
                    chkThursday.Checked = True
                Else
                    chkThursday.Checked = False
                End If
                If (value And 32) = 32 Then
                    chkFriday.Checked = True
                Else
                    chkFriday.Checked = False
                End If
                If (value And 64) = 64 Then
                    chkSaturday.Checked = True
                Else
                    chkSaturday.Checked = False
                End If
            End If
        End Set
    End Property

    Private Sub chkEveryday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEveryday.Click
        ' Each day box ends up matching the every-day box.
        toggleDays(Not chkEveryday.Checked)
    End Sub

    Private Sub chkOtherdays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
            chkSunday.Click, chkMonday.Click, chkTuesday.Click, chkWednesday.Click, chkThursday.Click, chkFriday.Click, _
            chkSaturday.Click
        ' Once a single day is toggled, the getter sums the day boxes again.
        chkEveryday.Checked = False
    End Sub

    Private Sub toggleDays(ByVal value As Boolean)
        ' Each box is set to the opposite of the argument, so False checks all days.
        chkSunday.Checked = Not value
        chkMonday.Checked = Not value
        chkTuesday.Checked = Not value
        chkWednesday.Checked = Not value
        chkThursday.Checked = Not value
        chkFriday.Checked = Not value
        chkSaturday.Checked = Not value
    End Sub

End Class
