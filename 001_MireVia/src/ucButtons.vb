' Builds a navigation panel from two tool strips, tsMain for full buttons and tsOverflow for
' image-only ones, and lets the user drag lblSplitter to move buttons between them one at a time.
' RedrawButtons moves items that tsMain cannot place into tsOverflow and sizes the control to fit.
' Mouse down on the splitter records a screen Y anchor, and mouse move shifts the last button of
' one strip to the other for each 30-pixel step. Each step stores the new Height through RegTech
' under NavButtons_Height.
Imports System.Windows.Forms
Public Class ucButtons

#Region "Declarations"

    Const m_BUTTONHEIGHT As Integer = 30
    Dim m_Resizing As Boolean = False
    ''' <summary>
    ''' Screen Y of the drag anchor, moved by one button height after each transfer so the next step
    ''' needs another 30 pixels.
    ''' </summary>
    Dim m_Resize As Integer

#End Region

    Public Event ToolStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    Private Sub ucButtons_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        m_Resizing = False
        m_Resize = 0
    End Sub

    Private Sub ucButtons_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Public Sub RedrawButtons()
        Height = RegTech.GetValue("NavButtons_Height", 92)
        ' Items are collected first because adding one to tsOverflow removes it from tsMain, which
        ' would break the enumeration.
        Dim olist As New ArrayList()
        For Each item As ToolStripButton In tsMain.Items
            If Width < 50 Then
                item.DisplayStyle = ToolStripItemDisplayStyle.Image
            Else
                item.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End If
            If item.Placement = ToolStripItemPlacement.None Then olist.Add(item)
        Next
        ' After reversal, the earliest overflowed item ends up last in tsOverflow, so an upward
        ' drag returns it first.
        olist.Reverse()
        For Each item As ToolStripButton In olist
            item.DisplayStyle = ToolStripItemDisplayStyle.Image
            item.ImageScaling = ToolStripItemImageScaling.SizeToFit
            tsOverflow.Items.Add(item)
        Next
        ' For example, 4 buttons left in tsMain give 4 * 30 + 32 = 152.
        Height = tsMain.Items.Count * m_BUTTONHEIGHT + 32
        olist.Clear()
        olist = Nothing
    End Sub

    Private Sub tsMain_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsMain.ItemClicked, tsOverflow.ItemClicked
        RaiseEvent ToolStrip_ItemClicked(sender, e)
        ' Unchecks every other button in both strips, so only one stays checked across the whole
        ' panel.
        For Each obtn As ToolStripItem In tsMain.Items
            If obtn IsNot e.ClickedItem AndAlso TypeOf obtn Is ToolStripButton Then
                CType(obtn, ToolStripButton).Checked = False
            End If
        Next
        For Each obtn As ToolStripItem In tsOverflow.Items
            If obtn IsNot e.ClickedItem AndAlso TypeOf obtn Is ToolStripButton Then
                CType(obtn, ToolStripButton).Checked = False
            End If
        Next
    End Sub

    Private Sub lblSplitter_MouseDown(sender As Object, e As MouseEventArgs) Handles lblSplitter.MouseDown
        m_Resize = System.Windows.Forms.Cursor.Position.Y
        m_Resizing = True
    End Sub

    Private Sub lblSplitter_MouseUp(sender As Object, e As MouseEventArgs) Handles lblSplitter.MouseUp
        m_Resizing = False
    End Sub

    Private Sub lblSplitter_MouseEnter(sender As Object, e As EventArgs) Handles lblSplitter.MouseEnter
        lblSplitter.BackColor = System.Drawing.SystemColors.HotTrack
        Cursor = Cursors.SizeNS
    End Sub

    Private Sub lblSplitter_MouseLeave(sender As Object, e As EventArgs) Handles lblSplitter.MouseLeave
        lblSplitter.BackColor = Color.FromArgb(140, 140, 156)
        Cursor = Cursors.Default
    End Sub

    Private Sub lblSplitter_MouseMove(sender As Object, e As MouseEventArgs) Handles lblSplitter.MouseMove
        If m_Resizing = False Then Exit Sub
        ' With the anchor at Y = 500, reaching 470 or less moves one button up and sets the anchor
        ' to 470. Reaching 530 or more moves one down instead.
        If System.Windows.Forms.Cursor.Position.Y <= (m_Resize - m_BUTTONHEIGHT) Then ' UP
            If tsOverflow.Items.Count > 0 Then
                Dim obtn As ToolStripItem = tsOverflow.Items(tsOverflow.Items.Count - 1)
                If obtn.Visible Then
                    obtn.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    obtn.ImageScaling = ToolStripItemImageScaling.SizeToFit
                    tsMain.Items.Add(obtn)
                    Height += m_BUTTONHEIGHT
                    m_Resize -= m_BUTTONHEIGHT
                    RegTech.SetValue("NavButtons_Height", Height)
                End If
                obtn = Nothing
            End If
        ElseIf System.Windows.Forms.Cursor.Position.Y >= (m_Resize + m_BUTTONHEIGHT) Then ' Down
            If tsMain.Items.Count > 0 Then
                Dim obtn As ToolStripItem = tsMain.Items(tsMain.Items.Count - 1)
                If obtn.Visible Then
                    obtn.DisplayStyle = ToolStripItemDisplayStyle.Image
                    obtn.ImageScaling = ToolStripItemImageScaling.SizeToFit
                    tsOverflow.Items.Add(obtn)
                    Height -= m_BUTTONHEIGHT
                    m_Resize += m_BUTTONHEIGHT
                    RegTech.SetValue("NavButtons_Height", Height)
                End If
                obtn = Nothing
            End If
        End If
    End Sub

End Class
