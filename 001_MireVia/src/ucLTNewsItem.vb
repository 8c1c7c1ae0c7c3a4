' Draws one news entry as a rounded panel with a title, a summary, a post date and a thumbnail,
' and animates its colors with a 20 ms timer. Each animated color is a TimeAffectedColor. The
' fade, highlight and selection methods set its start color, end color and per-tick step, queue it
' in _processingTimedColors, and start the timer. fadeTimer_Tick moves every queued color toward
' its end value one channel at a time, drops it on arrival, and repaints. OnPaintBackground and
' OnPaint draw from the current colors and from the paths the Resize handler rebuilds. FadeOut and
' the highlight methods depend on the timed colors that the Load handler creates.
Imports System.Drawing.Drawing2D
Public Class ucLTNewsItem
    ''' <summary>
    ''' Written into lt_newsusers by SetNewsReadStatus, together with the current user's ID and the
    ''' formatted post date.
    ''' </summary>
    Private _newsItemID As Integer = 0
    Private _newsLink As String = String.Empty
    Private _newsTitle As String = String.Empty
    Private _newsSummary As String = String.Empty
    Private _newsHtmlData As String = String.Empty
    Private _newsImageLink As String = String.Empty
    Private _newsImageThumbLink As String = String.Empty
    ''' <summary>
    ''' Stays at DateTime.MinValue until NewsPostDate is set, and that value is what
    ''' SetNewsReadStatus would then format into its SQL.
    ''' </summary>
    Private _newsPostDate As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Chooses how fadeTimer_Tick repaints. True refreshes the whole control; False invalidates
    ''' only the region of _expandButtonInflatedPath. Fades and selection changes set it True, and
    ''' the button highlight methods set it False.
    ''' </summary>
    Private _fadeRefreshFull As Boolean = False
    ''' <summary>
    ''' Set False by FadeIn, FadeOut and the two button highlight methods. fadeTimer_Tick sets it
    ''' back to True when the queue empties. The selection highlight methods leave it unchanged.
    ''' </summary>
    Private _fadeFinished As Boolean = True
    ''' <summary>
    ''' Set by FadeOut and cleared by FadeIn. While it is True, the tick does not re-show the child
    ''' controls, and SetNewsReadStatus and the MouseLeave handler skip their color changes.
    ''' </summary>
    Private _isFaded As Boolean = False
    Private _isSelected As Boolean = False
    ''' <summary>
    ''' Keeps StartButtonHighlightOn from restarting a highlight already under way. It is cleared
    ''' when the tick empties the queue and when the mouse leaves the control.
    ''' </summary>
    Private _buttonHighlighting As Boolean = False

    ''' <summary>
    ''' Rebuilt by the Resize handler, which disposes the old path first. OnPaint fills the plain
    ''' path, and the inflated one is the invalidation region for partial repaints.
    ''' </summary>
    Private _expandButtonPath As Drawing2D.GraphicsPath = Nothing
    Private _expandButtonInflatedPath As Drawing2D.GraphicsPath = Nothing
    ''' <summary>
    ''' A left-pointing triangle while the item is not selected, and a circle while it is.
    ''' </summary>
    Private _arrowPath As GraphicsPath = Nothing

    Private _fadeTimer As Timer = Nothing
    ''' <summary>
    ''' The unread color is applied by the Boolean constructor, and SetNewsReadStatus switches
    ''' BackColor between the two.
    ''' </summary>
    Private _newsReadColor As Color = Color.FromArgb(200, 200, 200)
    Private _newsUnReadColor As Color = Color.FromArgb(200, 220, 200)

    ''' <summary>
    ''' Holds a default until the Load handler copies the parent's BackColor into it. Every fade-out
    ''' ends at this color, so faded parts blend into the parent.
    ''' </summary>
    Private _parentBackColor As Color = SystemColors.AppWorkspace
    Private _innerBorderColor As Color = Color.Gray
    Private _outerBorderColor As Color = Color.Silver
    Private _arrowColor As Color = Color.Silver
    Private _arrowBorderColor As Color = Color.GhostWhite
    Private _arrowHighlightColor As Color = Color.DimGray
    Private _arrowBorderHighlightColor As Color = Color.Black
    Private _expandButtonHighlightColor As Color = Color.White
    ''' <summary>
    ''' End color of the back color while the item is selected.
    ''' </summary>
    Private _selectionHighlightColor As Color = Color.FromArgb(240, 240, 240)

    ''' <summary>
    ''' Each pairs a current color with a start color, an end color and a per-tick step. They stay
    ''' Nothing until the Load handler runs, and the paint methods read their CurrentColor.
    ''' </summary>
    Private _backColorTimedColor As TimeAffectedColor
    Private _innerBorderTimedColor As TimeAffectedColor
    Private _outerBorderTimedColor As TimeAffectedColor
    Private _expandButtonTimedColor As TimeAffectedColor
    Private _arrowTimedColor As TimeAffectedColor
    Private _arrowBorderTimedColor As TimeAffectedColor

    Private _currentExpandCollapseState As ExpandCollapseState
    ''' <summary>
    ''' Colors still moving toward their end color. Every method checks Contains before adding, so
    ''' no color is stepped twice in one tick, and the tick removes each color once it arrives.
    ''' </summary>
    Private _processingTimedColors As List(Of TimeAffectedColor) = New List(Of TimeAffectedColor)
    ''' <summary>
    ''' Raised on every mouse-up, after the selection state has been toggled.
    ''' </summary>
    Public Event ExpandButtonPressed()

    Public Property NewsItemID() As Integer
        Get
            Return _newsItemID
        End Get
        Set(ByVal value As Integer)
            _newsItemID = value
        End Set
    End Property

    Public Property NewsLink() As String
        Get
            Return _newsLink
        End Get
        Set(ByVal value As String)
            _newsLink = value
        End Set
    End Property

    Public Property NewsTitle() As String
        Get
            Return _newsTitle
        End Get
        Set(ByVal value As String)
            _newsTitle = value
            ' The full text stays in _newsTitle, so the Resize handler can reassign it and fit the
            ' title again to the new width.
            Dim displayDotsFlag As Boolean = False

            ' Set the text
            txtNewsTitle.Text = value

            ' Make the text fit in the control.
            While txtNewsTitle.Text.Length > 0 AndAlso txtNewsTitle.PreferredSize.Width > txtNewsTitle.Width
                ' Drops one character at a time until the text box's preferred width is no more
                ' than its width. If 30 characters fit, the last four of those are then replaced
                ' by " ...", which leaves 26 characters plus the dots. A title that already fits
                ' is shown unchanged.
                txtNewsTitle.Text = txtNewsTitle.Text.Substring(0, txtNewsTitle.Text.Length - 1)
                displayDotsFlag = True
            End While

            ' Add ellipse to text if some is missing
            If (displayDotsFlag = True) Then
                txtNewsTitle.Text = txtNewsTitle.Text.Substring(0, Math.Max(0, txtNewsTitle.Text.Length - 4)) & " ..."
            End If
        End Set
    End Property

    Public Property NewsSummary() As String
        Get
            Return _newsSummary
        End Get
        Set(ByVal value As String)
            _newsSummary = value
            ' Trims one character at a time until the position of the last character plus one line
            ' height lies within the box height. Unlike the title, this setter is not re-run on
            ' resize.
            Dim displayDotsFlag As Boolean = False

            ' Set the text
            txtNewsSummary.Text = value

            ' Make the text fit in the control.
            While txtNewsSummary.GetPositionFromCharIndex(txtNewsSummary.TextLength - 1).Y + _
                txtNewsSummary.PreferredHeight > txtNewsSummary.Height
                txtNewsSummary.Text = _
                    txtNewsSummary.Text.Substring(0, txtNewsSummary.Text.Length - 1)
                displayDotsFlag = True
            End While

            ' Add ellipse to text if some is missing
            If (displayDotsFlag = True) Then
                ' Replaces the last ten remaining characters with " ...". If the loop left 200
                ' characters, the box shows the first 190 followed by the dots.
                txtNewsSummary.Text = _
                    txtNewsSummary.Text.Substring(0, txtNewsSummary.Text.Length - 10) & " ..."
            End If
        End Set
    End Property

    Public Property NewsHtmlData() As String
        Get
            Return _newsHtmlData
        End Get
        Set(ByVal value As String)
            _newsHtmlData = value
        End Set
    End Property

    Public Property NewsImageLink() As String
        Get
            Return _newsImageLink
        End Get
        Set(ByVal value As String)
            _newsImageLink = value
        End Set
    End Property

    Public Property NewsImageThumbLink() As String
        Get
            Return _newsImageThumbLink
        End Get
        Set(ByVal value As String)
            ' Starts an asynchronous download, and netClient_PostDownloadImage puts the result
            ' into the picture box. A value that is not a valid absolute URI makes New Uri throw;
            ' that error goes to LogEvent and the image stays unchanged.
            _newsImageThumbLink = value

            Try
                Using client As New System.Net.WebClient()
                    AddHandler client.DownloadDataCompleted, AddressOf netClient_PostDownloadImage
                    client.DownloadDataAsync(New Uri(value))
                End Using
            Catch ex As Exception
                LogEvent(ex.Message)
            End Try
        End Set
    End Property

    Public Property NewsPostDate() As DateTime
        Get
            Return _newsPostDate
        End Get
        Set(value As DateTime)
            _newsPostDate = value
            ' Shown with the default DateTime formatting of the current culture.
            txtNewsPostDate.Text = _newsPostDate.ToString
        End Set
    End Property

    Public Property FadeFinished() As Boolean
        Get
            Return _fadeFinished
        End Get
        Set(ByVal value As Boolean)
            _fadeFinished = value
        End Set
    End Property

    Public Property IsSelected() As Boolean
        Get
            Return _isSelected
        End Get
        Set(ByVal value As Boolean)
            ' Fades the back color toward the highlight color or back to BackColor. It then calls
            ' the Resize handler directly, which rebuilds the arrow path as a circle or a triangle
            ' and invalidates the control.
            _isSelected = value
            If value = True Then
                SelectionHighlightOn()
            Else
                SelectionHighlightOff()
            End If
            ucLTNewsItem_Resize(Me, New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' UserPaint and AllPaintingInWmPaint make the control paint itself, background included,
    ''' during the paint message. With a 20 ms interval and a step of 5, a channel crosses its full
    ''' 0 to 255 range in 51 ticks, about one second.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        _fadeTimer = New Timer
        _fadeTimer.Interval = 20
        AddHandler _fadeTimer.Tick, AddressOf fadeTimer_Tick
    End Sub

    Public Sub New(ByVal argNewItem As Boolean)
        Me.New()
        ' Must happen before the Load handler, which copies BackColor into the timed back color as
        ' its starting value.
        If argNewItem Then Me.BackColor = _newsUnReadColor
    End Sub

    ''' <summary>
    ''' Reads BackColor by reflection, so any parent type exposing that property works. Without a
    ''' parent, or without the property, the default stays in place. The expand button's timed color
    ''' uses the parent color for all three arguments, so it starts blended with the parent until it
    ''' is hovered.
    ''' </summary>
    Private Sub ucLTNewsItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Get the parents background color
        If Me.Parent IsNot Nothing Then
            Dim pi As System.Reflection.PropertyInfo = Me.Parent.GetType().GetProperty("BackColor")
            If pi IsNot Nothing Then _parentBackColor = DirectCast(pi.GetValue(Me.Parent, Nothing), Color)
        End If

        ' Set the text boxes background color to my background color
        txtNewsTitle.BackColor = Me.BackColor
        txtNewsSummary.BackColor = Me.BackColor

        ' Define timed colors for later fading
        _backColorTimedColor = New TimeAffectedColor(Me.BackColor, Me.BackColor, Me.BackColor)
        AddHandler _backColorTimedColor.CurrentColorChanged, AddressOf backColorTimedColorChanged
        _innerBorderTimedColor = New TimeAffectedColor(_innerBorderColor, _innerBorderColor, _parentBackColor)
        _outerBorderTimedColor = New TimeAffectedColor(_outerBorderColor, _outerBorderColor, _parentBackColor)
        _arrowTimedColor = New TimeAffectedColor(_arrowColor, _arrowColor, _parentBackColor)
        _arrowBorderTimedColor = New TimeAffectedColor(_arrowBorderColor, _arrowBorderColor, _parentBackColor)
        _expandButtonTimedColor = New TimeAffectedColor(_parentBackColor, _parentBackColor, _parentBackColor)
    End Sub

    ''' <summary>
    ''' Changes BackColor first. If the timed colors exist and the item is neither selected nor
    ''' faded, SelectionHighlightOff fades the drawn back color to the new value. It then adds or
    ''' removes the read row for the current user. Both statements format the post date the same
    ''' way, so the DELETE matches the value the INSERT wrote. INSERT IGNORE makes the database skip
    ''' rows it would reject instead of raising an error.
    ''' </summary>
    Public Sub SetNewsReadStatus(ByVal argNewsRead As Boolean)
        Try
            Me.BackColor = If(argNewsRead, _newsReadColor, _newsUnReadColor)
            If _backColorTimedColor IsNot Nothing AndAlso Not _isSelected AndAlso Not _isFaded Then SelectionHighlightOff()
            If argNewsRead Then
                objdbMain.Execute("INSERT IGNORE INTO lt_newsusers (NewsID,UserID,NewsPostDate) VALUES (" & _
                                 Me.NewsItemID.ToString & _
                                 "," & g_Permissions.User.UserID.ToString & _
                                 ",'" & NewsPostDate.ToString("yyyy-MM-dd HH:mm:ss") & "')")
            Else
                objdbMain.Execute("DELETE FROM lt_newsusers WHERE NewsID = " & Me.NewsItemID.ToString & _
                                  " AND UserID = " & _
                                  g_Permissions.User.UserID.ToString & _
                                  " AND NewsPostDate = '" & NewsPostDate.ToString("yyyy-MM-dd HH:mm:ss") & "'")
            End If
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> SetNewsReadStatus'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses FadeOut by starting each timed color from where it currently is and heading back to
    ''' its normal color at 5 per tick. The Nothing checks let it run before Load. The expand button
    ''' color is not queued here. The child controls become visible in fadeTimer_Tick once every
    ''' queued color has finished, because _isFaded is now False.
    ''' </summary>
    Public Sub FadeIn()
        Try
            _isFaded = False
            _fadeRefreshFull = True

            If _processingTimedColors IsNot Nothing Then
                ' Show the children and begin the color restore
                If _backColorTimedColor IsNot Nothing Then
                    _backColorTimedColor.StartColor = _backColorTimedColor.CurrentColor
                    _backColorTimedColor.EndColor = Me.BackColor
                    _backColorTimedColor.FadePerTimerTick = 5
                    If Not _processingTimedColors.Contains(_backColorTimedColor) Then _
                        _processingTimedColors.Add(_backColorTimedColor)
                End If

                If _innerBorderTimedColor IsNot Nothing Then
                    _innerBorderTimedColor.StartColor = _innerBorderTimedColor.CurrentColor
                    _innerBorderTimedColor.EndColor = _innerBorderColor
                    _innerBorderTimedColor.FadePerTimerTick = 5
                    If Not _processingTimedColors.Contains(_innerBorderTimedColor) Then _
                        _processingTimedColors.Add(_innerBorderTimedColor)
                End If

                If _outerBorderTimedColor IsNot Nothing Then
                    _outerBorderTimedColor.StartColor = _outerBorderTimedColor.CurrentColor
                    _outerBorderTimedColor.EndColor = _outerBorderColor
                    _outerBorderTimedColor.FadePerTimerTick = 5
                    If Not _processingTimedColors.Contains(_outerBorderTimedColor) Then _
                        _processingTimedColors.Add(_outerBorderTimedColor)
                End If

                If _arrowTimedColor IsNot Nothing Then
                    _arrowTimedColor.StartColor = _arrowTimedColor.CurrentColor
                    _arrowTimedColor.EndColor = _arrowColor
                    _arrowTimedColor.FadePerTimerTick = 5
                    If Not _processingTimedColors.Contains(_arrowTimedColor) Then _
                        _processingTimedColors.Add(_arrowTimedColor)
                End If

                If _arrowBorderTimedColor IsNot Nothing Then
                    _arrowBorderTimedColor.StartColor = _arrowBorderTimedColor.CurrentColor
                    _arrowBorderTimedColor.EndColor = _arrowBorderColor
                    _arrowBorderTimedColor.FadePerTimerTick = 5
                    If Not _processingTimedColors.Contains(_arrowBorderTimedColor) Then _
                        _processingTimedColors.Add(_arrowBorderTimedColor)
                End If
            End If
            _fadeFinished = False
            If _fadeTimer IsNot Nothing Then _fadeTimer.Start()
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> FadeIn'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub FadeOut()
        Try
            _isFaded = True
            ' Children are hidden at once rather than faded, so only the painted shapes animate
            ' out.
            pbNewsImage.Visible = False
            txtNewsTitle.Visible = False
            txtNewsSummary.Visible = False
            txtNewsPostDate.Visible = False
            _fadeRefreshFull = True

            ' Start the restore of the background color to the parent color
            _backColorTimedColor.StartColor = _backColorTimedColor.CurrentColor
            _backColorTimedColor.EndColor = _parentBackColor
            _backColorTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_backColorTimedColor) Then _
                _processingTimedColors.Add(_backColorTimedColor)

            ' Start the restore of the inner border to the parent color
            _innerBorderTimedColor.StartColor = _innerBorderTimedColor.CurrentColor
            _innerBorderTimedColor.EndColor = _parentBackColor
            _innerBorderTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_innerBorderTimedColor) Then _
                _processingTimedColors.Add(_innerBorderTimedColor)

            ' Start the restore of the outer border to the parent color
            _outerBorderTimedColor.StartColor = _outerBorderTimedColor.CurrentColor
            _outerBorderTimedColor.EndColor = _parentBackColor
            _outerBorderTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_outerBorderTimedColor) Then _
                _processingTimedColors.Add(_outerBorderTimedColor)

            ' Start the restore of the expand button to the parent color
            _expandButtonTimedColor.StartColor = _expandButtonTimedColor.CurrentColor
            _expandButtonTimedColor.EndColor = _parentBackColor
            _expandButtonTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_expandButtonTimedColor) Then _
                _processingTimedColors.Add(_expandButtonTimedColor)

            ' Start the restore of the arrow to the parent color
            _arrowTimedColor.StartColor = _arrowTimedColor.CurrentColor
            _arrowTimedColor.EndColor = _parentBackColor
            _arrowTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_arrowTimedColor) Then _
                _processingTimedColors.Add(_arrowTimedColor)

            ' Start the restore of the arrow border to the parent color
            _arrowBorderTimedColor.StartColor = _arrowBorderTimedColor.CurrentColor
            _arrowBorderTimedColor.EndColor = _parentBackColor
            _arrowBorderTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_arrowBorderTimedColor) Then _
                _processingTimedColors.Add(_arrowBorderTimedColor)

            _fadeFinished = False
            ' Unlike FadeIn, this method does not check for Nothing. Called before Load, it
            ' throws, and the catch below logs the error.
            _fadeTimer.Start()
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> FadeOut'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub StartButtonHighlightOn()
        Try
            ' If already highlighting, then exit
            If _buttonHighlighting Then Exit Sub

            _buttonHighlighting = True
            _fadeRefreshFull = False

            _expandButtonTimedColor.StartColor = _expandButtonTimedColor.CurrentColor
            _expandButtonTimedColor.EndColor = _expandButtonHighlightColor
            ' The button fades in at 10 per tick, while the arrow and its border change at 30 so
            ' they reach their highlight almost at once.
            _expandButtonTimedColor.FadePerTimerTick = 10
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_expandButtonTimedColor) Then _
                _processingTimedColors.Add(_expandButtonTimedColor)

            _arrowTimedColor.StartColor = _arrowTimedColor.CurrentColor
            _arrowTimedColor.EndColor = _arrowHighlightColor
            _arrowTimedColor.FadePerTimerTick = 30
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_arrowTimedColor) Then _
                _processingTimedColors.Add(_arrowTimedColor)

            _arrowBorderTimedColor.StartColor = _arrowBorderTimedColor.CurrentColor
            _arrowBorderTimedColor.EndColor = _arrowBorderHighlightColor
            _arrowBorderTimedColor.FadePerTimerTick = 30
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_arrowBorderTimedColor) Then _
                _processingTimedColors.Add(_arrowBorderTimedColor)

            _fadeFinished = False
            _fadeTimer.Start()
            Me.Cursor = Cursors.Hand
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> StartButtonHighlightOn'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub StartButtonHighlightOff()
        Try
            ' There is no guard flag here. Resetting _buttonHighlighting is left to fadeTimer_Tick
            ' and the MouseLeave handler.
            _fadeRefreshFull = False

            _expandButtonTimedColor.StartColor = _expandButtonTimedColor.CurrentColor
            _expandButtonTimedColor.EndColor = _parentBackColor
            ' The button fades out at 20 per tick, but the arrow fades back at only 3, so the
            ' arrow lingers after the button has gone.
            _expandButtonTimedColor.FadePerTimerTick = 20
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_expandButtonTimedColor) Then _
                _processingTimedColors.Add(_expandButtonTimedColor)

            _arrowTimedColor.StartColor = _arrowTimedColor.CurrentColor
            _arrowTimedColor.EndColor = _arrowColor
            _arrowTimedColor.FadePerTimerTick = 3
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_arrowTimedColor) Then _
                _processingTimedColors.Add(_arrowTimedColor)

            _arrowBorderTimedColor.StartColor = _arrowBorderTimedColor.CurrentColor
            _arrowBorderTimedColor.EndColor = _arrowBorderColor
            _arrowBorderTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_arrowBorderTimedColor) Then _
                _processingTimedColors.Add(_arrowBorderTimedColor)

            _fadeFinished = False
            _fadeTimer.Start()

            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> StartButtonHighlightOff'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub SelectionHighlightOn()
        Try
            ' Only the back color moves. A full refresh is needed because the body fill covers the
            ' whole control.
            _fadeRefreshFull = True

            _backColorTimedColor.StartColor = _backColorTimedColor.CurrentColor
            _backColorTimedColor.EndColor = _selectionHighlightColor
            _backColorTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_backColorTimedColor) Then _
                _processingTimedColors.Add(_backColorTimedColor)

            _fadeTimer.Start()
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> SelectionHighlightOn'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub SelectionHighlightOff()
        Try
            _fadeRefreshFull = True

            _backColorTimedColor.StartColor = _backColorTimedColor.CurrentColor
            ' Ends at the current BackColor, which SetNewsReadStatus may have switched between the
            ' read and unread colors.
            _backColorTimedColor.EndColor = Me.BackColor
            _backColorTimedColor.FadePerTimerTick = 5
            ' add to the queue, if it is not already there
            If Not _processingTimedColors.Contains(_backColorTimedColor) Then _
                _processingTimedColors.Add(_backColorTimedColor)

            _fadeTimer.Start()
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> SelectionHighlightOff'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub ucLTNewsItem_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Set the controls curved corners
            Using borderPath As New Drawing2D.GraphicsPath
                ' Four 20x20 corner arcs clip the control's Region to a rounded rectangle, so the
                ' parent shows through at the corners.
                borderPath.AddArc(New Rectangle(0, 0, 20, 20), 180, 90)
                borderPath.AddArc(New Rectangle(Me.Width - 20, 0, 20, 20), 270, 90)
                borderPath.AddArc(New Rectangle(Me.Width - 20, Me.Height - 20, 20, 20), 0, 90)
                borderPath.AddArc(New Rectangle(0, Me.Height - 20, 20, 20), 90, 90)
                borderPath.CloseFigure()
                Me.Region = New Region(borderPath)
            End Using
            ' Rescale the news title to fit the item
            NewsTitle = _newsTitle

            ' Draw the expand button for resizing
            If _expandButtonPath IsNot Nothing Then _expandButtonPath.Dispose()
            _expandButtonPath = New Drawing2D.GraphicsPath
            ' The expand button is a strip from x 2 to 23, rounded on its left corners and running
            ' from the top to five pixels above the bottom.
            _expandButtonPath.AddArc(New Rectangle(2, 2, 20, 20), 180, 90)
            _expandButtonPath.AddLine(New Point(23, 2), _
                               New Point(23, Me.Height - 5))
            _expandButtonPath.AddArc(New Rectangle(2, Me.Height - 25, 20, 20), 90, 90)
            _expandButtonPath.CloseFigure()

            ' Draw the expand buttons highlight outer border size
            If _expandButtonInflatedPath IsNot Nothing Then _expandButtonInflatedPath.Dispose()
            _expandButtonInflatedPath = New Drawing2D.GraphicsPath
            ' Reaches from x -10 to 35, wider than the button, so a partial invalidation also
            ' repaints the pixels around the button's edge.
            _expandButtonInflatedPath.AddArc(New Rectangle(-10, 0, 20, 20), 180, 90)
            _expandButtonInflatedPath.AddLine(New Point(35, 2), _
                                      New Point(35, Me.Height - 5))
            _expandButtonInflatedPath.AddArc(New Rectangle(-10, Me.Height - 23, 20, 20), 90, 90)
            _expandButtonInflatedPath.CloseFigure()

            ' Make the selection arrow
            If _arrowPath IsNot Nothing Then _arrowPath.Dispose()
            _arrowPath = New GraphicsPath()
            If _isSelected Then
                ' CInt rounds halves to even, so a height of 101 gives a centre of 50. With a
                ' height of 100, the circle's box runs from (5,41) to (21,57).
                _arrowPath.AddEllipse(New Rectangle(5, CInt(Me.Height / 2) - 9, 16, 16))
            Else
                ' With a height of 100, the triangle's tip is at (5,48) and its base runs along x
                ' 20 from y 28 to 68.
                _arrowPath.AddLine(New Point(5, CInt(Me.Height / 2) - 2), New Point(20, CInt(Me.Height / 2) - 22))
                _arrowPath.AddLine(New Point(20, CInt(Me.Height / 2) + 18), New Point(5, CInt(Me.Height / 2) - 2))
            End If
            _arrowPath.CloseFigure()

            Me.Invalidate()
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> ucLTNewsItem_Resize'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Called every 20 ms while the timer runs, and makes all queued colors advance together.
    ''' </summary>
    Private Sub fadeTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Itterate backwards through the list
            For i As Integer = (_processingTimedColors.Count - 1) To 0 Step -1
                Dim processingTimedColor As TimeAffectedColor = _processingTimedColors(i)
                Dim current As Integer = processingTimedColor.CurrentColor.A
                Dim currentRed As Integer = processingTimedColor.CurrentColor.R
                Dim currentGreen As Integer = processingTimedColor.CurrentColor.G
                Dim currentBlue As Integer = processingTimedColor.CurrentColor.B
                ' Set alpha
                If current > processingTimedColor.EndColor.A Then
                    current = If(current - processingTimedColor.FadePerTimerTick <= processingTimedColor.EndColor.A, _
                                 processingTimedColor.EndColor.A, _
                                 current - processingTimedColor.FadePerTimerTick)
                ElseIf current < processingTimedColor.EndColor.A Then
                    current = If(current + processingTimedColor.FadePerTimerTick >= processingTimedColor.EndColor.A, _
                                 processingTimedColor.EndColor.A, _
                                 current + processingTimedColor.FadePerTimerTick)
                End If

                ' Set red
                If currentRed > processingTimedColor.EndColor.R Then
                    currentRed = If(currentRed - processingTimedColor.FadePerTimerTick <= processingTimedColor.EndColor.R, _
                                 processingTimedColor.EndColor.R, _
                                 currentRed - processingTimedColor.FadePerTimerTick)
                ElseIf currentRed < processingTimedColor.EndColor.R Then
                    currentRed = If(currentRed + processingTimedColor.FadePerTimerTick >= processingTimedColor.EndColor.R, _
                                 processingTimedColor.EndColor.R, _
                                 currentRed + processingTimedColor.FadePerTimerTick)
                End If

                ' Set green
                If currentGreen > processingTimedColor.EndColor.G Then
                    currentGreen = If(currentGreen - processingTimedColor.FadePerTimerTick <= processingTimedColor.EndColor.G, _
                                 processingTimedColor.EndColor.G, _
                                 currentGreen - processingTimedColor.FadePerTimerTick)
                ElseIf currentGreen < processingTimedColor.EndColor.G Then
                    currentGreen = If(currentGreen + processingTimedColor.FadePerTimerTick >= processingTimedColor.EndColor.G, _
                                 processingTimedColor.EndColor.G, _
                                 currentGreen + processingTimedColor.FadePerTimerTick)
                End If

                ' Set blue
                If currentBlue > processingTimedColor.EndColor.B Then
                    currentBlue = If(currentBlue - processingTimedColor.FadePerTimerTick <= processingTimedColor.EndColor.B, _
                                 processingTimedColor.EndColor.B, _
                                 currentBlue - processingTimedColor.FadePerTimerTick)
                ElseIf currentBlue < processingTimedColor.EndColor.B Then
                    currentBlue = If(currentBlue + processingTimedColor.FadePerTimerTick >= processingTimedColor.EndColor.B, _
                                 processingTimedColor.EndColor.B, _
                                 currentBlue + processingTimedColor.FadePerTimerTick)
                End If

                ' Writes through the list item, which refers to the same object as
                ' processingTimedColor, so the comparison below sees the new value.
                _processingTimedColors(i).CurrentColor = _
                    Color.FromArgb(current, currentRed, currentGreen, currentBlue)

                ' Remove takes the first equal item. The Contains checks keep the list free of
                ' duplicates, so that item is the one at index i.
                If processingTimedColor.CurrentColor.ToArgb = processingTimedColor.EndColor.ToArgb Then _
                    _processingTimedColors.Remove(_processingTimedColors(i))
            Next

            ' Are all colors finished processing
            If _processingTimedColors.Count = 0 Then
                ' If the queue emptied while the pointer is outside the control and the button is
                ' still visible, StartButtonHighlightOff queues the fade-out and the timer keeps
                ' running. Otherwise the timer stops.
                Dim mousePosition As Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)
                If Me.ClientRectangle.Contains(mousePosition) = False AndAlso _
                    _expandButtonTimedColor.CurrentColor.ToArgb <> _parentBackColor.ToArgb Then
                    StartButtonHighlightOff()
                Else
                    ' Stop the timer
                    _fadeTimer.Stop()
                    Me.Invalidate()
                End If
                _buttonHighlighting = False

                ' If all background color has processed, then it fades in because it is 
                ' set to the color the parent, which is lighter. The other processing 
                ' colors fades out because it goes from non parent color to parent color.
                _fadeFinished = True
                ' A faded-out item keeps its children hidden. After FadeIn they reappear only at
                ' this point, once every color has settled.
                If _isFaded = False Then
                    pbNewsImage.Visible = True
                    txtNewsTitle.Visible = True
                    txtNewsSummary.Visible = True
                    txtNewsPostDate.Visible = True
                End If
            End If

            ' Is there a sigificant change to the border colors
            If _fadeRefreshFull = True Then
                ' Redraw everything
                Me.Refresh()
            Else
                ' Redraw only parts
                Using refreshRegion As New Region(_expandButtonInflatedPath)
                    Me.Invalidate(refreshRegion)
                End Using
            End If
        Catch ex As Exception
            ' Stops the timer so a failure that would repeat on every tick is not logged every 20
            ' ms.
            LogEvent("Error at 'ucLTNewsItem.vb -> fadeTimer_Tick'.  Message: " & ex.Message)
            _fadeTimer.Stop()
        End Try
    End Sub
    ''' <summary>
    ''' Wired to the back timed color's CurrentColorChanged event. It keeps the child controls'
    ''' backgrounds matched to the body so they blend in during fades.
    ''' </summary>
    Private Sub backColorTimedColorChanged()
        ' Set all the backgrounds of the child controls to the new background colors
        pbNewsImage.BackColor = _backColorTimedColor.CurrentColor
        txtNewsTitle.BackColor = _backColorTimedColor.CurrentColor
        txtNewsSummary.BackColor = _backColorTimedColor.CurrentColor
        txtNewsPostDate.BackColor = _backColorTimedColor.CurrentColor
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Also handled for each child control, because the pointer moving into a child raises
    ''' MouseLeave on the control. The cursor test acts only when the pointer has left the whole
    ''' client area.
    ''' </summary>
    Private Sub ucLTNewsItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave, pbNewsImage.MouseLeave, txtNewsSummary.MouseLeave, txtNewsTitle.MouseLeave, txtNewsPostDate.MouseLeave
        Try
            Dim mousePosition As Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)
            If Me.ClientRectangle.Contains(mousePosition) = False Then
                ' Is the button not already faded out or faded in
                If _expandButtonTimedColor.CurrentColor.ToArgb <> _parentBackColor.ToArgb AndAlso _
                    _isFaded = False Then

                    ' Start the fade out of this control
                    StartButtonHighlightOff()
                    ' Clears the flag right away so a re-entry can start a new highlight before
                    ' the fade-out finishes.
                    _buttonHighlighting = False
                End If
            End If
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> ucLTNewsItem_MouseLeave'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handled for the control and the image only. The two checks skip the call when the button is
    ''' already fully highlighted or a highlight is already running.
    ''' </summary>
    Private Sub ucLTNewsItem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, pbNewsImage.MouseMove
        Try
            ' Is the button not already faded out or faded in
            If _expandButtonTimedColor.CurrentColor.ToArgb <> _expandButtonHighlightColor.ToArgb AndAlso _
                _buttonHighlighting = False Then
                ' Start the fade in of this control
                StartButtonHighlightOn()
            End If
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> ucLTNewsItem_MouseMove'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A release over the control or any child flips the selection and then raises
    ''' ExpandButtonPressed. Handlers of that event therefore see the new IsSelected value.
    ''' </summary>
    Private Sub ucLTNewsItem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp, pbNewsImage.MouseUp, txtNewsSummary.MouseUp, txtNewsTitle.MouseUp, txtNewsPostDate.MouseUp
        Try
            ' Toggle the selection state
            IsSelected = Not _isSelected
            RaiseEvent ExpandButtonPressed()
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> ucLTNewsItem_MouseUp'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the methord called when the control background needs to be painted.
    ''' </summary>
    ''' <param name="e">Contains information about the paint event.</param>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Paints the parent color over the whole area, plus one pixel beyond each edge. It then
        ' fills the rounded body with the animated back color and paints the border band over it.
        MyBase.OnPaintBackground(e)
        Try
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            ' Paint the parent background with the color of the parent control
            Using parentBack As System.Drawing.Brush = New SolidBrush(_parentBackColor)
                e.Graphics.FillRectangle(parentBack, New Rectangle(-1, -1, Me.Width + 2, Me.Height + 2))
            End Using

            Using borderPath As New Drawing2D.GraphicsPath
                ' These arcs are 23 pixels, larger than the 20-pixel arcs of the Region. The
                ' parent color painted underneath shows in the gap between the two outlines.
                borderPath.AddArc(New Rectangle(0, 0, 23, 23), 180, 90)
                borderPath.AddArc(New Rectangle(Me.Width - 24, 0, 23, 23), 270, 90)
                borderPath.AddArc(New Rectangle(Me.Width - 24, Me.Height - 26, 23, 23), 0, 90)
                borderPath.AddArc(New Rectangle(0, Me.Height - 26, 23, 23), 90, 90)
                borderPath.CloseFigure()

                ' Paint the background of the control with the current background color
                Using backColorBrush As New System.Drawing.SolidBrush(_backColorTimedColor.CurrentColor)
                    e.Graphics.FillPath(backColorBrush, borderPath)
                End Using

                ' Make the inner border 
                borderPath.AddLine(New Point(25, Me.Height - 5), New Point(25, 2))
                borderPath.AddArc(New Rectangle(Me.Width - 23, 2, 20, 20), 270, 90)
                borderPath.AddArc(New Rectangle(Me.Width - 23, Me.Height - 25, 20, 20), 0, 90)
                borderPath.CloseFigure()

                ' Paint the inner border with the current inner border color
                Using innerBorderBrush As New System.Drawing.SolidBrush(_innerBorderTimedColor.CurrentColor)
                    ' Under the path's default alternate fill mode, the area inside both figures
                    ' stays unfilled. Only the band between the two outlines takes the inner
                    ' border color, and that band includes the left strip behind the expand
                    ' button.
                    e.Graphics.FillPath(innerBorderBrush, borderPath)
                End Using

                ' Paint the outer border as the current outer border color
                Using outerBorderPen As New Pen(_outerBorderTimedColor.CurrentColor, 1)
                    ' Outlines both figures with a one-pixel pen.
                    e.Graphics.DrawPath(outerBorderPen, borderPath)
                End Using
            End Using
        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> OnPaintBackground'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws on top of the background: first the expand button, then the arrow's fill and outline.
    ''' It relies on the paths built by the Resize handler.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            'Paint the button background with the current background color
            Using buttonBackColorBrush As New System.Drawing.SolidBrush(_expandButtonTimedColor.CurrentColor)
                e.Graphics.FillPath(buttonBackColorBrush, _expandButtonPath)
            End Using

            Using arrowbgBrush As New System.Drawing.SolidBrush(_arrowTimedColor.CurrentColor)
                e.Graphics.FillPath(arrowbgBrush, _arrowPath)
            End Using

            Using arrowBorderPen As New Pen(_arrowBorderTimedColor.CurrentColor, 1)
                e.Graphics.DrawPath(arrowBorderPen, _arrowPath)
            End Using

        Catch ex As Exception
            LogEvent("Error at 'ucLTNewsItem.vb -> OnPaint'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub netClient_PostDownloadImage(ByVal sender As Object, ByVal e As System.Net.DownloadDataCompletedEventArgs)
        Try
            ' Reading e.Result throws when the download failed. The empty catch below then
            ' swallows it, and the picture box keeps whatever image it had.
            Dim arrayIcon As Byte() = e.Result
            ' Put the stream into the PictureBox control.
            Using ms = New IO.MemoryStream(arrayIcon)
                Using img As New Bitmap(ms)
                    ' Copying into a new Bitmap lets the stream and the first bitmap be disposed.
                    ' A Bitmap loaded from a stream otherwise needs that stream kept open.
                    pbNewsImage.Image = New Bitmap(img)
                End Using
            End Using
        Catch ex As Exception

        End Try
    End Sub
End Class
