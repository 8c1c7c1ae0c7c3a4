' Shows one alert as a small clickable row made of an icon picture box and a label, whose image is
' a rounded, gradient-filled rectangle built by modUtil. All alert data lives in one AlertType
' structure, filled whole or field by field through addData or the properties. Setting Icon,
' Severity, Source or Message raises a matching event that the control handles itself. Severity
' picks the image and fill colour and redraws the label, Message rebuilds a balloon tooltip, and
' Icon replaces the picture. The label is drawn only once Source is set, and a left mouse-up on
' icon or label raises LeftClick.
Partial Public Class ltAlertItem

    Public Event IconChanged(ByVal value As Object)
    Public Event SeverityChanged(ByVal value As Object)
    Public Event SourceChanged(ByVal value As Object)
    Public Event MessageChaged(ByVal value As Object)
    Public Event LeftClick(ByVal value As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Because this is a Structure, m_AlertInfo is held by value, and AlertInfo hands out copies
    ''' whose edits do not reach the control.
    ''' </summary>
    Public Structure AlertType
        Dim ID As Integer
        Dim Severity As Integer
        Dim [Date] As String
        Dim Source As String
        Dim Message As String
        Dim AgentID As Integer
        Dim FieldName As String
        Dim ClientName As String
        Dim ClientID As Integer
        Dim LocationName As String
        Dim LocationID As Integer
        Dim ComputerName As String
        Dim ComputerID As Integer
    End Structure
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        m_AlertInfo = New AlertType()
        ' An empty caption makes DrawLabel fall back to the Source text.
        m_Caption = ""
    End Sub
    Private Sub ltAlertItem_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        m_Icon = Nothing
        m_Color = Nothing
        m_AlertInfo = Nothing
        m_Caption = Nothing
        If m_ToolTip IsNot Nothing Then m_ToolTip.Dispose()
        m_ToolTip = Nothing
    End Sub
    Private m_Icon As Drawing.Icon
    ''' <summary>
    ''' Stays at the default Color value until Severity is set, so any label drawn earlier through
    ''' Caption or a resize uses that default fill.
    ''' </summary>
    Private m_Color As Drawing.Color
    Private m_AlertInfo As AlertType
    Private m_Caption As String
    Private m_ToolTip As ToolTip

    Private Sub ltAlertItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Replaces the whole record without raising any change event, so the icon, colour, label and
    ''' tooltip are not refreshed.
    ''' </summary>
    Public Sub addData(ByVal alert As AlertType)
        m_AlertInfo = alert
    End Sub
    ''' <summary>
    ''' Sets every field except FieldName and, like the overload above, raises no events.
    ''' </summary>
    Public Sub addData(ByVal computerID As Integer, ByVal computerName As String, ByVal clientID As Integer, ByVal clientName As String, ByVal locationID As Integer, ByVal locationName As String, ByVal agentID As Integer, ByVal alertID As Integer, ByVal alertDate As String, ByVal severity As Integer, ByVal source As String, ByVal message As String)
        m_AlertInfo.ComputerID = computerID
        m_AlertInfo.ComputerName = computerName
        m_AlertInfo.ClientID = clientID
        m_AlertInfo.ClientName = clientName
        m_AlertInfo.LocationID = locationID
        m_AlertInfo.LocationName = locationName
        m_AlertInfo.AgentID = agentID
        m_AlertInfo.ID = alertID
        m_AlertInfo.Date = alertDate
        m_AlertInfo.Severity = severity
        m_AlertInfo.Source = source
        m_AlertInfo.Message = message
    End Sub

    Private Sub Icon_Changed(ByVal value As Object) Handles MyClass.IconChanged
        ' A Nothing or non-Icon value throws and is swallowed, leaving the previous picture in
        ' place.
        Try
            pbxIcon.Image = DirectCast(value, Drawing.Icon).ToBitmap()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Severity_Changed(ByVal value As Object) Handles MyClass.SeverityChanged
        ' Severity is used directly as the imgsMain index, so it must fall inside that image
        ' list's range.
        pbxIcon.Image = Me.imgsMain.Images.Item(CInt(value))
        m_Color = getAlertColor(CInt(value))
        ' If Source is still Nothing this draws nothing, so setting Source before Severity gets
        ' the coloured label painted at once.
        DrawLabel(m_Color)
    End Sub
    Private Sub ltAlertItem_MessageChanged(ByVal value As Object) Handles Me.MessageChaged
        If m_AlertInfo.Message IsNot Nothing Then
            ' Each time Message is set, the previous ToolTip is disposed and a new one made. A
            ' Nothing message leaves any existing tooltip in place.
            If m_ToolTip IsNot Nothing Then m_ToolTip.Dispose()
            m_ToolTip = New ToolTip()
            Dim oTT As ToolTip = m_ToolTip
            With oTT
                .IsBalloon = True
                .ToolTipIcon = ToolTipIcon.None
                ' The title takes AlertDate as it is at this moment, so AlertDate must be set
                ' before Message to appear.
                .ToolTipTitle = m_AlertInfo.Date
                .AutoPopDelay = 0
                .InitialDelay = 0
                .SetToolTip(Me.lblName, Justify(m_AlertInfo.Message, 100))
            End With
            oTT = Nothing
        End If
    End Sub
    Private Sub Source_Changed(ByVal value As Object) Handles Me.SourceChanged
    End Sub

#Region " Mouse Events "
    Private Sub lblName_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pbxIcon.MouseEnter, lblName.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub lblName_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pbxIcon.MouseLeave, lblName.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub lblName_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxIcon.MouseUp, lblName.MouseUp
        Select Case e.Button
            Case MouseButtons.Left
                ' Only the left button raises LeftClick, with the control itself as sender rather
                ' than the clicked child.
                RaiseEvent LeftClick(Me, e)
        End Select
    End Sub
    Private Sub lblName_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles lblName.Resize
        ' The label image is sized to the label's height and width, so it must be rebuilt whenever
        ' the label changes size.
        DrawLabel(m_Color)
    End Sub
#End Region

    Private Sub DrawLabel(ByVal clr As Drawing.Color)
        If m_AlertInfo.Source Is Nothing Then Return

        Dim oSize As Size
        Dim oSettings As modUtil._GfxSettings

        oSettings = New modUtil._GfxSettings()
        oSize = New Size(5, 5)
        Dim oFormat As StringFormat = New StringFormat()
        With oFormat
            .Alignment = StringAlignment.Near
            .LineAlignment = StringAlignment.Center
            .Trimming = StringTrimming.EllipsisCharacter
            .FormatFlags = StringFormatFlags.NoWrap
        End With
        With oSettings
            .ApplyBorder = False
            .ApplyFill = True
            .ApplyEffect = True
            .Height = lblName.Height
            .Width = lblName.Width
            .MarginTop = lblName.Padding.Top
            .MarginLeft = lblName.Padding.Left
            .Font = lblName.Font
            .Format = oFormat
            ' A non-empty Caption overrides Source. Otherwise Source is cut at its first null
            ' character, so "Disk" followed by nulls shows as "Disk".
            If m_Caption.Length > 0 Then
                .Text = m_Caption
            Else
                If m_AlertInfo.Source.Contains(ControlChars.NullChar) Then
                    .Text = m_AlertInfo.Source.Substring(0, m_AlertInfo.Source.IndexOf(ControlChars.NullChar))
                Else
                    .Text = m_AlertInfo.Source
                End If
            End If
            .CornerSize = oSize
            .BorderColor = System.Drawing.SystemColors.ActiveCaption
            .ImageBackColor = lblName.BackColor
            .ImageBackColorGradient = lblName.BackColor
            .ForeColor = lblName.ForeColor
            .GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
            .FillColor = clr
            .FillColorGradient = New Drawing.Color(2) {}
            ' Color.Transparent is ARGB(0,255,255,255), so OR-ing keeps clr's alpha and turns
            ' every colour channel to 255: opaque red becomes white.
            .FillColorGradient(0) = Color.FromArgb(clr.ToArgb() Or Color.Transparent.ToArgb())
            .FillColorGradient(1) = clr
            ' OR-ing with ARGB(255,25,25,25) forces full alpha and raises each channel to at least
            ' 25: red (255,0,0) becomes (255,25,25). The gradient therefore runs from white to clr
            ' to a slightly lightened clr.
            .FillColorGradient(2) = Color.FromArgb(clr.ToArgb() Or Color.FromArgb(25, 25, 25).ToArgb())
        End With
        Dim oOldImage As Image = lblName.Image
        lblName.Image = modUtil.getRoundedRectangle(oSettings)
        ' The old bitmap is released only after the label holds the new one, so each redraw frees
        ' the previous image.
        If oOldImage IsNot Nothing Then oOldImage.Dispose()
        oFormat.Dispose()
        oFormat = Nothing
        oSize = Nothing
        oSettings = Nothing
    End Sub

    ''' <summary>
    ''' Returns a copy of the structure.
    ''' </summary>
    Public ReadOnly Property AlertInfo() As AlertType
        Get
            Return m_AlertInfo
        End Get
    End Property
    Public Property Caption() As String
        Get
            Return m_Caption
        End Get
        Set(ByVal value As String)
            ' A Nothing caption is stored as "", so DrawLabel's Length test always has a string.
            m_Caption = If(value, "")
            DrawLabel(m_Color)
        End Set
    End Property
    Public Property Icon() As Drawing.Icon
        Get
            Return m_Icon
        End Get
        Set(ByVal value As Drawing.Icon)
            m_Icon = value
            ' IconChanged is raised on every assignment, even with the same icon.
            RaiseEvent IconChanged(value)
        End Set
    End Property
    Public Property ComputerID() As Integer
        Get
            Return m_AlertInfo.ComputerID
        End Get
        Set(ByVal value As Integer)
            m_AlertInfo.ComputerID = value
        End Set
    End Property
    Public Property ComputerName() As String
        Get
            Return m_AlertInfo.ComputerName
        End Get
        Set(ByVal value As String)
            m_AlertInfo.ComputerName = value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return m_AlertInfo.ClientID
        End Get
        Set(ByVal value As Integer)
            m_AlertInfo.ClientID = value
        End Set
    End Property
    Public Property ClientName() As String
        Get
            Return m_AlertInfo.ClientName
        End Get
        Set(ByVal value As String)
            m_AlertInfo.ClientName = value
        End Set
    End Property
    Public Property LocationID() As Integer
        Get
            Return m_AlertInfo.LocationID
        End Get
        Set(ByVal value As Integer)
            m_AlertInfo.LocationID = value
        End Set
    End Property
    Public Property LocationName() As String
        Get
            Return m_AlertInfo.LocationName
        End Get
        Set(ByVal value As String)
            m_AlertInfo.LocationName = value
        End Set
    End Property
    Public Property AgentID() As Integer
        Get
            Return m_AlertInfo.AgentID
        End Get
        Set(ByVal value As Integer)
            m_AlertInfo.AgentID = value
        End Set
    End Property
    Public Property AlertID() As Integer
        Get
            Return m_AlertInfo.ID
        End Get
        Set(ByVal value As Integer)
            m_AlertInfo.ID = value
        End Set
    End Property
    Public Property AlertDate() As String
        Get
            Return m_AlertInfo.Date
        End Get
        Set(ByVal value As String)
            m_AlertInfo.Date = value
        End Set
    End Property
    Public Property Severity() As Integer
        Get
            Return m_AlertInfo.Severity
        End Get
        Set(ByVal value As Integer)
            m_AlertInfo.Severity = value
            ' Raised on every assignment, so re-setting the same severity still re-picks the image
            ' and redraws.
            RaiseEvent SeverityChanged(value)
        End Set
    End Property
    Public Property Source() As String
        Get
            Return m_AlertInfo.Source
        End Get
        Set(ByVal value As String)
            m_AlertInfo.Source = value
            ' The only handler for this event is empty, so a new Source shows on the label only
            ' after the next Severity, Caption or resize redraw.
            RaiseEvent SourceChanged(value)
        End Set
    End Property
    Public Property Message() As String
        Get
            Return m_AlertInfo.Message
        End Get
        Set(ByVal value As String)
            m_AlertInfo.Message = value
            ' A Nothing message still raises the event, but the handler then leaves any existing
            ' tooltip untouched.
            RaiseEvent MessageChaged(value)
        End Set
    End Property
    ''' <summary>
    ''' Stored only in the structure. No addData overload sets it, and nothing shown draws it.
    ''' </summary>
    Public Property FieldName() As String
        Get
            Return m_AlertInfo.FieldName
        End Get
        Set(ByVal value As String)
            m_AlertInfo.FieldName = value
        End Set
    End Property
End Class
