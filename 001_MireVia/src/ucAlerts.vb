''' <summary>
''' A user control that lists alerts for one item ID and item type, capped at a per-form limit kept
''' in RegTech under the host form's name plus "AlertLimit" (default 50). The slider and the
''' digits-only text box keep each other in sync, save the limit and rebuild the list through
''' LoadAlerts. The m_Loading flag blocks these handlers while the control is created and loaded,
''' and stops LoadAlerts from running again while it is already running. Clicking an alert opens a
''' dialog, and the list is rebuilt if the alert was deleted there.
''' </summary>
Public Class ucAlerts
    ''' <summary>
    ''' Starts True so that the handlers do nothing until Load has finished restoring the saved
    ''' limit.
    ''' </summary>
    Private m_Loading As Boolean = True
    Private m_ID As String = "0"
    Private m_Type As LTItemType = LTItemType.Group

    Private Sub ucAlert_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        m_Type = Nothing
        m_ID = Nothing
        m_Loading = Nothing
    End Sub


    Private Sub ucAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtLimit.Text = RegTech.GetValue(Me.FindForm.Name & "AlertLimit", 50).ToString
        ltsLimit.Value = CInt(RegTech.GetValue(Me.FindForm.Name & "AlertLimit", 50)) 'Will Load Alerts!

        m_Loading = False
    End Sub

    ''' <summary>
    ''' An itemType that is not an LTItemType is ignored, so the type stays Group.
    ''' </summary>
    Sub New(Optional ByVal id As String = "0", Optional ByVal itemType As Object = Nothing)
        m_Loading = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.  
        If TypeOf itemType Is LTItemType Then m_Type = itemType
        'If not specified - Assume Group
        m_ID = id
    End Sub

    ''' <summary>
    ''' Saves the new limit first, because LoadAlerts reads the limit back from RegTech and not from
    ''' the slider.
    ''' </summary>
    Private Sub ltsLimit_ValueChanged(sender As Object, e As System.EventArgs) Handles ltsLimit.ValueChanged
        If m_Loading Then Exit Sub
        RegTech.SetValue(Me.FindForm.Name & "AlertLimit", ltsLimit.Value)
        txtLimit.Text = ltsLimit.Value
        LoadAlerts()
    End Sub

    Private Sub txtLimit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLimit.KeyDown
        If m_Loading Then Exit Sub
        If e.KeyCode = Keys.Back Then Exit Sub
        If e.KeyCode = Keys.Delete Then Exit Sub
        ' Blocks keys with Shift and any key that is neither a top-row digit (ChrW of its code is
        ' "0" to "9") nor a numpad digit (key values 96 to 105).
        If e.Modifiers = Keys.Shift OrElse (Not Char.IsDigit(ChrW(e.KeyCode)) AndAlso (e.KeyValue < 96 OrElse e.KeyValue > 105)) Then
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub txtLimit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLimit.KeyUp
        If m_Loading Then Exit Sub
        If Not IsNumeric(txtLimit.Text) Then Exit Sub
        ' Accepts only a number in the slider's range that differs from the current value;
        ' anything else, including an empty box, puts the slider's value back in the text.
        If CInt(txtLimit.Text) <= ltsLimit.Maximum AndAlso _
            CInt(txtLimit.Text) >= ltsLimit.Minimum AndAlso _
            CInt(txtLimit.Text) <> ltsLimit.Value Then
            ltsLimit.Value = CInt(txtLimit.Text) 'Will Refresh Alerts
            LoadAlerts()
        Else
            txtLimit.Text = ltsLimit.Value
        End If
    End Sub

    Friend Sub LoadAlerts()
        If Me.IsDisposed Then Exit Sub
        If m_Loading Then Exit Sub
        ' Acts as a guard against reentry: the ValueChanged and KeyUp handlers return at once
        ' while it is set.
        m_Loading = True
        pnlAlerts.Visible = False
        pnlAlerts.SuspendLayout()
        ' Goes backwards because disposing a child removes it from the collection, which would
        ' shift the forward indexes.
        For i As Integer = pnlAlerts.Controls.Count - 1 To 0 Step -1
            pnlAlerts.Controls(i).Dispose()
        Next
        pnlAlerts.Controls.Clear()

        Dim IsOutputForm As Boolean
        Try
            ' True when the host form is not frmOutput; if this check throws, the method returns
            ' with the flag cleared and the panel left empty and hidden.
            IsOutputForm = Not (TypeOf Me.FindForm Is frmOutput)
        Catch ex As Exception
            m_Loading = False
            Exit Sub
        End Try

        Try
            For Each alertItem As ltAlertItem In modAlerts.getAlerts(m_ID, m_Type, CInt(RegTech.GetValue(Me.FindForm.Name & "AlertLimit", 50)))
                pnlAlerts.Controls.Add(alertItem)

                If IsOutputForm Then
                    If alertItem.ComputerName.Length > 0 AndAlso alertItem.Caption.Length > 0 Then
                        Dim nullPos As Integer = alertItem.Source.IndexOf(ChrW(0))
                        ' Cuts Source at its first null character and adds the computer name, e.g.
                        ' "Disk" & ChrW(0) & "x" on computer "PC1" gives "Disk [ PC1]".
                        alertItem.Caption = If(nullPos >= 0, alertItem.Source.Substring(0, nullPos), alertItem.Source) & " [ " & alertItem.ComputerName & "]"
                    End If
                End If
                alertItem.Dock = DockStyle.Top
                ' With each item docked to the top and brought to the front, items appear top to
                ' bottom in the order getAlerts returns them.
                alertItem.BringToFront()
                AddHandler alertItem.LeftClick, AddressOf Alert_LeftClick
            Next
        Catch ex As Exception
        End Try
        IsOutputForm = False
        pnlAlerts.ResumeLayout()
        pnlAlerts.Visible = True
        m_Loading = False
    End Sub

    Private Sub Alert_LeftClick(sender As Object, e As EventArgs)
        Try
            Dim clickedAlert As ltAlertItem = CType(sender, ltAlertItem)
            Dim frm As New frmViewAlert(clickedAlert.AlertInfo)
            ' The icon made from this handle does not own it, so the handle is released with
            ' DestroyIcon only after the dialog and its form are disposed.
            Dim hIcon As IntPtr = CType(clickedAlert.pbxIcon.Image, System.Drawing.Bitmap).GetHicon
            frm.Icon = System.Drawing.Icon.FromHandle(hIcon)

            frm.ShowDialog()
            If frm.AlertDeleted Then
                LoadAlerts()
            End If
            frm.Dispose()
            LibWrap.DestroyIcon(hIcon)
            clickedAlert = Nothing
            frm = Nothing
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Public Property ID() As String
        Set(ByVal Value As String)
            m_ID = Value
        End Set
        Get
            Return m_ID
        End Get
    End Property

    ''' <summary>
    ''' Exposes the item type as an Integer; the setter casts the value back to LTItemType.
    ''' </summary>
    Public Property Type() As Integer
        Set(ByVal Value As Integer)
            m_Type = CType(Value, LTItemType)
        End Set
        Get
            Return m_Type
        End Get
    End Property
End Class
