''' <summary>
''' Shows one dashboard count as a DevExpress gauge and keeps it filled from the database. The
''' constructor stores the title, SQL, thresholds and display choices, notes whether the SQL already
''' has a WHERE clause or uses the Computers table, and builds a circular, digital or linear gauge
''' inside pnlStatus according to GaugeType and GaugeStyle. RefreshData narrows BaseSQL to a client,
''' location, computer, group or search, runs it, and writes the count, scale maximum and threshold
''' bands into that gauge. It relies on the gauge being Gauges(0) and on the order in which the
''' constructor added labels, scales, ranges and indicator states.
''' </summary>
Public Class ucStatusItem
    ''' <summary>
    ''' Query whose single value becomes the gauge reading. RefreshData never changes this field;
    ''' each call appends its WHERE or AND filters to a fresh copy, so filters from an earlier call
    ''' never pile up on the next one.
    ''' </summary>
    Public BaseSQL As String
    ''' <summary>
    ''' Column of BaseSQL that holds a computer ID. When the query does not use the Computers table,
    ''' RefreshData filters on this column, with an IN subquery for clients, locations, groups and
    ''' searches, or with a plain equality for a single computer.
    ''' </summary>
    Public ComputerColumn As String
    ''' <summary>
    ''' Set once in the constructor and read by RefreshData. When True, the client, location and
    ''' computer filters go straight onto Computers columns instead of through ComputerColumn.
    ''' </summary>
    Private ContainsComputersTable As Boolean
    ''' <summary>
    ''' Set once in the constructor from a substring test on the SQL. It decides whether RefreshData
    ''' opens its filter with WHERE or continues it with AND, and also whether a UserSec filter
    ''' starts with WHERE.
    ''' </summary>
    Private ContainsWhereClause As Boolean
    ''' <summary>
    ''' Holds either a numeric data view ID or a GUID. The double-click handler replaces a GUID with
    ''' the ID it looks up in Dataviews, so every later double-click takes the numeric path.
    ''' </summary>
    Public DataViewID As String
    ''' <summary>
    ''' Kind of ID passed to the last RefreshData call: 1 filters on ClientID, 2 on LocationID, 3 on
    ''' one ComputerID, 4 on a GroupID in SubGroupWChildren, 5 on a SearchID in Searches. Together
    ''' with mID it decides whether Totals has to be counted again, and the double-click handler
    ''' passes it on to the data view window.
    ''' </summary>
    Private IDType As Integer
    Private mState As Integer
    ''' <summary>
    ''' ID from the last RefreshData call, 0 until the first one. A call with the same ID type and
    ''' the same ID reuses the cached Totals instead of running the count query again.
    ''' </summary>
    Private mID As Integer
    Public ItemType As Integer
    Public ItemSubType As Integer
    Public TitleText As String
    ''' <summary>
    ''' Count of computers in the scope last refreshed, cached between calls. It sets the floor of
    ''' the gauge maximum, since RefreshData starts Max at the larger of 10 and Totals; for a single
    ''' computer it is fixed at 1.
    ''' </summary>
    Private Totals As Integer
    ''' <summary>
    ''' Raw alert threshold. RefreshData scales it according to ThresholdType into the boundary
    ''' where the top band and the last indicator state begin. The constructor ends up storing
    ''' iError here, not Threshold.
    ''' </summary>
    Public AlertThreshold As Integer
    ''' <summary>
    ''' Raw warning threshold, scaled by RefreshData in the same way as AlertThreshold into the
    ''' boundary between the first and the middle band.
    ''' </summary>
    Public WarnThreshold As Integer
    ''' <summary>
    ''' Chooses how RefreshData turns the raw thresholds into scale values: 0 uses them as given, 1
    ''' multiplies them by Max, 2 treats them as percent of Max, 3 fixes Max at 100, 4 and 5
    ''' multiply them by 10 or 100 with Max at 1000 or 10000. Any other value leaves both thresholds
    ''' at 0.
    ''' </summary>
    Public ThresholdType As Integer
    ''' <summary>
    ''' 0 builds a circular gauge, 1 a digital gauge and 2 a linear gauge. RefreshData casts
    ''' Gauges(0) according to the current value, so the value has to match the gauge the
    ''' constructor built.
    ''' </summary>
    Public GaugeType As Integer
    ''' <summary>
    ''' Picks one of six looks, 0 to 5, for the chosen gauge type: background shape, tick shapes,
    ''' needle, spindle cap, effect layer and colour ranges. It also decides whether RefreshData
    ''' finds ranges to move, because styles 1 and 3 add none.
    ''' </summary>
    Public GaugeStyle As Integer
    ''' <summary>
    ''' When above 0, the double-click handler sends a filter on Agents.ReportCategory to the data
    ''' view window; 0 or below sends an empty filter string.
    ''' </summary>
    Public ReportCategory As Integer
    'Added constructor
    Public Sub New(ByVal Title As String, ByVal Threshold As Integer, ByVal SQL As String, ByVal CColumn As String, ByVal DVID As String, ByVal i As System.Drawing.Bitmap, ByVal iItemType As Integer, ByVal iItemSubType As Integer, ByVal iGaugeType As Integer, ByVal iGaugeStyle As Integer, ByVal iError As Integer, ByVal iwarning As Integer, ByVal iThresholdStyle As Integer, iReportCategory As Integer)
        InitializeComponent()
        'Stores the initial values from the call
        mState = 0
        ' Stores the display and query settings. AlertThreshold is first set from Threshold here
        ' and then overwritten further down with iError, so iError is the value RefreshData reads.
        TitleText = Title
        AlertThreshold = Threshold
        BaseSQL = SQL
        ComputerColumn = CColumn
        DataViewID = DVID
        ItemType = iItemType
        ItemSubType = iItemSubType

        Me.GaugeType = iGaugeType
        Me.GaugeStyle = iGaugeStyle

        ' -1 is not one of the ID types the Select Case in RefreshData handles, so the first call
        ' with types 1, 2, 4 or 5, or any other type except -1, always counts Totals. A first call
        ' with -1 leaves Totals at 0 and Max at 10.
        IDType = -1

        ' This assignment runs after the one from Threshold, so the alert threshold kept for
        ' RefreshData is iError.
        AlertThreshold = iError
        WarnThreshold = iwarning
        ThresholdType = iThresholdStyle
        Me.ReportCategory = iReportCategory

        'Determines if the SQL string has a WHERE clause
        If SQL.ToLower.Contains(" where ") Then
            ' ToLower makes the test case-insensitive, but it needs a space on both sides of the
            ' word, so a WHERE at the very start or end of the string, or next to a line break or
            ' bracket, leaves this False. A where inside a subquery sets it True as well.
            ContainsWhereClause = True
        End If
        'Determines if the SQL string contains the Computers table
        If SQL.ToLower.Contains(" computers ") OrElse CColumn.ToLower = "computers.computerid" Then
            ' The same space-bounded test applies to computers; a ComputerColumn equal to
            ' Computers.ComputerID in any casing also counts, since that column can only come from
            ' the Computers table.
            ContainsComputersTable = True
        End If
        ' gcMain is built here in code. Because the double-click handler names gcMain.DoubleClick
        ' in its Handles clause, the field is declared WithEvents, so this assignment hooks that
        ' handler to the new control.
        gcMain = New DevExpress.XtraGauges.Win.GaugeControl()
        ' UseDefaultLookAndFeel False on the next line makes the control use this named skin
        ' instead of the application-wide default.
        gcMain.LookAndFeel.SkinName = "DevExpress Dark Style"
        gcMain.LookAndFeel.UseDefaultLookAndFeel = False
        ' The gauge control lives inside pnlStatus rather than directly on the user control, so
        ' the Resize handler can centre the panel while the gauge fills it.
        Me.pnlStatus.Controls.Add(Me.gcMain)
        pnlStatus.BackColor = Color.Transparent
        Me.BackColor = Color.Transparent

        With gcMain
            .Location = New Point(1, 1)
            .Name = "GaugeControl1"
            ' The 260 by 260 size is only a starting value; Dock Fill, set a few lines further on,
            ' makes the control take the panel's client area.
            .Size = New Size(260, 260)
            .BackColor = Color.Transparent
            .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            .Dock = DockStyle.Fill
            ' Types 0, 1 and 2 each add exactly one gauge to gcMain, which RefreshData later
            ' reaches as Gauges(0).
            Select Case Me.GaugeType
                Case 0
                    Dim gdMain As New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
                    gdMain.BeginUpdate()
                    ' Leaves a 6-pixel margin on each side of gcMain's current size; a 260-pixel
                    ' control gives a 248 by 248 gauge at (6, 6).
                    gdMain.Bounds = New Rectangle(6, 6, gcMain.Width - 12, gcMain.Height - 12)
                    gdMain.Name = "gAUGE1"
                    ' The gauge is added to gcMain while still empty; the scale, background,
                    ' needle, indicator and labels are attached to it afterwards.
                    gcMain.Gauges.AddRange(New DevExpress.XtraGauges.Base.IGauge() {gdMain})

                    ' Creates a scale for the circular gauge and modifies its appearance.

                    Dim scale As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
                    scale.BeginUpdate()
                    ' Stays Nothing for every circular style, so the Scales collection below
                    ' receives only scale.
                    Dim scale2 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent = Nothing
                    scale.Name = "scaLE1"

                    ' The centre, radii, label positions and indicator centre set in this case all
                    ' share one coordinate space, with the dial centred at (125, 125).
                    scale.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125, 125)
                    ' Range 0 to 100 and value 25 are placeholders; RefreshData replaces MaxValue
                    ' and Value on every call.
                    scale.MinValue = 0
                    scale.MaxValue = 100
                    scale.Value = 25

                    ' Creates a new background layer for the gauge and modifies its properties.
                    Dim background As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
                    background.BeginUpdate()
                    background.Name = "background1"

                    background.ArcScale = scale
                    ' The background gets the highest ZOrder of all parts; the needle (-50),
                    ' indicator and spindle caps (-100) and labels (-1001) use lower values so
                    ' they are drawn over it.
                    background.ZOrder = 1000

                    ' Every style sweeps from -220 to 40 degrees, a 260-degree arc, with 11 major
                    ' and 4 minor ticks per step; what differs is the background shape, tick
                    ' shapes, radius, offsets and text colour and size.
                    Select Case Me.GaugeStyle

                        Case 0
                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularFull2_Style28

                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull2_Style85
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull2_Style86
                            scale.MinorTickCount = 4
                            ' 11 major ticks split the range into 10 steps, giving 0, 10 ... 100
                            ' now and 0, 25 ... 250 once RefreshData sets a maximum of 250.
                            scale.MajorTickCount = 11
                            ' The radius is chosen per style (95, 83, 101 by 100, 106, 97, 85) so
                            ' the ticks sit on the ring of that style's background shape.
                            scale.RadiusX = 95
                            scale.RadiusY = 95

                            scale.EndAngle = 40
                            scale.StartAngle = -220
                            ' F0 prints tick values with no decimals; with a maximum of 31 the
                            ' steps of 3.1 show as 3, 6, 9 and so on.
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = -6
                            scale.MajorTickmark.TextOffset = -20
                            scale.MajorTickmark.AllowTickOverlap = False
                            scale.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.RotateByScale

                            scale.MinorTickmark.ShapeOffset = -2
                            ' label1 and label2 later copy this tick text brush and font, so the
                            ' title and total text take on each style's colour and size.
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 9)

                            scale.AppearanceTickmarkText.Format.Alignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.FormatFlags = StringFormatFlags.NoClip
                            scale.AppearanceTickmarkText.Format.LineAlignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.Trimming = StringTrimming.Character

                            scale.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                        Case 1

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularFull1_Style32

                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull1_Style32
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull1_Style33
                            scale.MinorTickCount = 4
                            scale.MajorTickCount = 11
                            scale.RadiusX = 83
                            scale.RadiusY = 83

                            scale.EndAngle = 40
                            scale.StartAngle = -220
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = 0
                            scale.MajorTickmark.TextOffset = 22
                            scale.MajorTickmark.AllowTickOverlap = False
                            scale.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.RotateByScale
                            scale.MinorTickmark.ShapeOffset = -2

                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 8.25)

                            scale.AppearanceTickmarkText.Format.Alignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.FormatFlags = StringFormatFlags.NoClip
                            scale.AppearanceTickmarkText.Format.LineAlignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.Trimming = StringTrimming.Character

                            scale.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                            scale.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                        Case 2
                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularFull2_Style13
                            ' Only style 2 moves the background's scale centre, given as fractions
                            ' of the background size, so its printed ring lines up with the scale;
                            ' other styles keep the default.
                            background.ScaleCenterPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.5, 0.494)

                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull2_Style83
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull2_Style84
                            scale.MinorTickCount = 4
                            scale.MajorTickCount = 11
                            scale.RadiusX = 101
                            scale.RadiusY = 100

                            scale.EndAngle = 40
                            scale.StartAngle = -220
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = -12
                            scale.MajorTickmark.TextOffset = -22
                            scale.MajorTickmark.AllowTickOverlap = False
                            scale.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.RotateByScale
                            scale.MinorTickmark.ShapeOffset = -11
                            ' Styles 2 to 5 give the tick text a colour from a Color:# string read
                            ' by SolidBrushObject, while styles 0 and 1 use Color.White.
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#3B3B4A")
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 8.5)

                            scale.AppearanceTickmarkText.Format.Alignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.FormatFlags = StringFormatFlags.NoClip
                            scale.AppearanceTickmarkText.Format.LineAlignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.Trimming = StringTrimming.Character

                            scale.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                            scale.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                        Case 3
                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularFull3_Style30

                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull3_Style17
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull3_Style16
                            scale.MinorTickCount = 4
                            scale.MajorTickCount = 11
                            scale.RadiusX = 106
                            scale.RadiusY = 106

                            scale.EndAngle = 40
                            scale.StartAngle = -220
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = 0
                            scale.MajorTickmark.TextOffset = -18
                            scale.MajorTickmark.AllowTickOverlap = False
                            scale.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.RotateByScale
                            scale.MinorTickmark.ShapeOffset = 0
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#FF8000")
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 12)

                            scale.AppearanceTickmarkText.Format.Alignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.FormatFlags = StringFormatFlags.NoClip
                            scale.AppearanceTickmarkText.Format.LineAlignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.Trimming = StringTrimming.Character

                            scale.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                            scale.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                        Case 4
                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularFull3_Style25

                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull3_Style75
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull3_Style76
                            scale.MinorTickCount = 4
                            scale.MajorTickCount = 11
                            scale.RadiusX = 97
                            scale.RadiusY = 97

                            scale.EndAngle = 40
                            scale.StartAngle = -220
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = -10
                            scale.MajorTickmark.TextOffset = -18
                            scale.MajorTickmark.AllowTickOverlap = False
                            scale.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.RotateByScale
                            scale.MinorTickmark.ShapeOffset = -6
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#3A3832")
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 9)

                            scale.AppearanceTickmarkText.Format.Alignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.FormatFlags = StringFormatFlags.NoClip
                            ' Only style 4 adds extra spacing around tick labels and draws the
                            ' scale line itself, with the same colour as its text and a width of
                            ' 1.5.
                            scale.AppearanceTickmarkText.Spacing = New DevExpress.XtraGauges.Core.Base.TextSpacing(2, 2, 2, 2)
                            scale.AppearanceTickmarkText.Format.LineAlignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.Trimming = StringTrimming.Character

                            scale.AppearanceScale.Brush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#3A3832")
                            scale.AppearanceScale.Width = 1.5

                            scale.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                            scale.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                        Case 5
                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularFull3_Style24
                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull3_Style73
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.CircularFull3_Style74
                            scale.MinorTickCount = 4
                            scale.MajorTickCount = 11
                            scale.RadiusX = 85
                            scale.RadiusY = 85

                            scale.EndAngle = 40
                            scale.StartAngle = -220
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = -6
                            scale.MajorTickmark.TextOffset = -15
                            scale.MajorTickmark.AllowTickOverlap = False
                            scale.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.RotateByScale
                            scale.MinorTickmark.ShapeOffset = 0
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#9BE2F7")
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 9)

                            scale.AppearanceTickmarkText.Format.Alignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.FormatFlags = StringFormatFlags.NoClip
                            scale.AppearanceTickmarkText.Format.LineAlignment = StringAlignment.Center
                            scale.AppearanceTickmarkText.Format.Trimming = StringTrimming.Character

                            scale.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                            scale.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                            scale.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)

                    End Select
                    ' background.ArcScale already ties the layer to scale, so it can be added to
                    ' the gauge before scale is.
                    gdMain.BackgroundLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent() {background}) ' Adds the background to the gauge's BackgroundLayers collection.

                    If scale2 Is Nothing Then
                        gdMain.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent() {scale})  ' Adds the scale to the gauge's Scales collection.
                    Else
                        gdMain.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent() {scale, scale2})  ' Adds the scale to the gauge's Scales collection.
                    End If

                    ' Styles 0, 3, 4 and 5 add a spindle cap of their own shape and size, drawn
                    ' over the needle's pivot because its ZOrder of -100 is below the needle's
                    ' -50; styles 1 and 2 add none.
                    Select Case Me.GaugeStyle

                        Case 0
                            Dim spindleCap As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent
                            spindleCap.Name = "SpindleCap1"
                            spindleCap.ArcScale = scale
                            spindleCap.ShapeType = DevExpress.XtraGauges.Core.Model.SpindleCapShapeType.Style11
                            spindleCap.Size = New SizeF(15, 15)
                            spindleCap.ZOrder = -100
                            gdMain.SpindleCaps.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent() {spindleCap})
                            ' Clearing the local does not remove the cap; gdMain.SpindleCaps still
                            ' holds the object.
                            spindleCap = Nothing


                        Case 1

                        Case 2

                        Case 3
                            Dim spindleCap As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent
                            spindleCap.Name = "SpindleCap1"
                            spindleCap.ArcScale = scale
                            spindleCap.ShapeType = DevExpress.XtraGauges.Core.Model.SpindleCapShapeType.Style2
                            spindleCap.Size = New SizeF(40, 40)
                            spindleCap.ZOrder = -100
                            gdMain.SpindleCaps.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent() {spindleCap})
                            spindleCap = Nothing

                        Case 4
                            Dim spindleCap As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent
                            spindleCap.Name = "SpindleCap1"
                            spindleCap.ArcScale = scale
                            spindleCap.ShapeType = DevExpress.XtraGauges.Core.Model.SpindleCapShapeType.Style9
                            spindleCap.Size = New SizeF(10, 10)
                            spindleCap.ZOrder = -100
                            gdMain.SpindleCaps.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent() {spindleCap})
                            spindleCap = Nothing

                        Case 5
                            Dim spindleCap As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent
                            spindleCap.Name = "SpindleCap1"
                            spindleCap.ArcScale = scale
                            spindleCap.ShapeType = DevExpress.XtraGauges.Core.Model.SpindleCapShapeType.Style8
                            spindleCap.Size = New SizeF(30, 30)
                            spindleCap.ZOrder = -100
                            gdMain.SpindleCaps.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent() {spindleCap})
                            spindleCap = Nothing

                    End Select

                    Select Case Me.GaugeStyle

                        Case 0

                        Case 1
                            ' Only style 1 gets an effect layer, 235 by 110 at 75 percent opacity;
                            ' its ZOrder of -1000 places it over every other part except the
                            ' labels at -1001.
                            Dim effectLayer As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent
                            effectLayer.Name = "effect1"
                            effectLayer.ArcScale = scale
                            effectLayer.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0.75]")
                            effectLayer.ShapeType = DevExpress.XtraGauges.Core.Model.EffectLayerShapeType.Style2
                            effectLayer.Size = New SizeF(235, 110)
                            effectLayer.ZOrder = -1000
                            gdMain.EffectLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent() {effectLayer})
                            effectLayer = Nothing

                        Case 2

                        Case 3

                        Case 4

                        Case 5

                    End Select

                    ' Creates a needle for the gauge and modifies its appearance.
                    Dim needle As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
                    needle.BeginUpdate()
                    needle.Name = "needle1"
                    needle.ArcScale = scale
                    ' The needle offsets trim its length at the pivot and tip end so each style's
                    ' needle fits its own background; all styles keep ZOrder -50.
                    Select Case Me.GaugeStyle

                        Case 0

                            needle.EndOffset = -8
                            needle.StartOffset = -21
                            needle.ZOrder = -50
                            needle.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.Style25

                        Case 1

                            needle.EndOffset = -25
                            needle.StartOffset = -21
                            needle.ZOrder = -50
                            needle.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.Style7

                        Case 2

                            needle.EndOffset = -13
                            needle.StartOffset = -25
                            needle.ZOrder = -50
                            needle.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.Style24

                        Case 3

                            needle.EndOffset = -8
                            needle.StartOffset = 0
                            needle.ZOrder = -50
                            needle.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.Style3

                        Case 4

                            needle.EndOffset = -2
                            needle.StartOffset = -39.5
                            needle.ZOrder = -50
                            needle.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.Style20


                        Case 5

                            needle.EndOffset = -2
                            needle.StartOffset = -25
                            needle.ZOrder = -50
                            needle.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.Style19

                    End Select

                    gdMain.Needles.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent() {needle})

                    ' Creates three ranges, sets their start and end values, and modifies the appearance
                    ' of the range's display range.

                    scale.Ranges.Clear()
                    ' Styles 0, 2, 4 and 5 add three ranges in fixed thirds as placeholders, which
                    ' RefreshData moves to 0 to warning, warning to alert and alert to Max.
                    ' RefreshData only does that when more than one range exists, so styles 1 and
                    ' 3 keep a bare scale.
                    Select Case Me.GaugeStyle

                        Case 0
                            Dim range1 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            Dim range2 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            Dim range3 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            ' The nested CType calls turn byte literals into Integers for
                            ' Color.FromArgb(alpha, red, green, blue); an alpha of 255 makes the
                            ' colour fully opaque.
                            range1.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(99, Byte), Integer)))
                            range1.StartThickness = 2
                            range1.EndThickness = 2
                            range1.StartValue = 0
                            range1.EndValue = 33
                            range1.ShapeOffset = 11.5

                            range2.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(131, Byte), Integer)))
                            range2.StartThickness = 2
                            range2.EndThickness = 2
                            range2.StartValue = 33
                            range2.EndValue = 66
                            range2.ShapeOffset = 11.5

                            range3.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(126, Byte), Integer)))
                            range3.StartThickness = 2
                            range3.EndThickness = 2
                            range3.StartValue = 66
                            range3.EndValue = 100
                            range3.ShapeOffset = 11.5

                            ' The order matters: RefreshData addresses the bands as Ranges(0),
                            ' Ranges(1) and Ranges(2).
                            scale.Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {range1, range2, range3})

                            range1 = Nothing
                            range2 = Nothing
                            range3 = Nothing
                        Case 1


                        Case 2
                            Dim range1 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            Dim range2 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            Dim range3 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            range1.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#3D9211")
                            range1.StartThickness = 3
                            range1.EndThickness = 3
                            range1.StartValue = 0
                            range1.EndValue = 33
                            range1.ShapeOffset = 3

                            range2.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#F39C0C")
                            range2.StartThickness = 3
                            range2.EndThickness = 3
                            range2.StartValue = 33
                            range2.EndValue = 66
                            range2.ShapeOffset = 3

                            range3.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#D13632")
                            range3.StartThickness = 3
                            range3.EndThickness = 3
                            range3.StartValue = 66
                            range3.EndValue = 100
                            range3.ShapeOffset = 3

                            scale.Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {range1, range2, range3})

                            range1 = Nothing
                            range2 = Nothing
                            range3 = Nothing
                        Case 3


                        Case 4
                            Dim range1 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            Dim range2 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            Dim range3 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            range1.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#96C562")
                            range1.StartThickness = 5
                            range1.EndThickness = 5
                            range1.StartValue = 0
                            range1.EndValue = 33
                            range1.ShapeOffset = 6

                            range2.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#FCD66B")
                            range2.StartThickness = 5
                            range2.EndThickness = 5
                            range2.StartValue = 33
                            range2.EndValue = 66
                            range2.ShapeOffset = 6

                            range3.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#EA836D")
                            range3.StartThickness = 5
                            range3.EndThickness = 5
                            range3.StartValue = 66
                            range3.EndValue = 100
                            range3.ShapeOffset = 6

                            scale.Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {range1, range2, range3})

                            range1 = Nothing
                            range2 = Nothing
                            range3 = Nothing
                        Case 5
                            Dim range1 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            Dim range2 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            Dim range3 As New DevExpress.XtraGauges.Core.Model.ArcScaleRange
                            range1.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#96C562")
                            range1.StartThickness = 14
                            range1.EndThickness = 14
                            range1.StartValue = 0
                            range1.EndValue = 33
                            range1.ShapeOffset = 14

                            range2.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#FCD66B")
                            range2.StartThickness = 14
                            range2.EndThickness = 14
                            range2.StartValue = 33
                            range2.EndValue = 66
                            range2.ShapeOffset = 14

                            range3.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#EA836D")
                            range3.StartThickness = 14
                            range3.EndThickness = 14
                            range3.StartValue = 66
                            range3.EndValue = 100
                            range3.ShapeOffset = 14

                            scale.Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {range1, range2, range3})

                            range1 = Nothing
                            range2 = Nothing
                            range3 = Nothing
                    End Select

                    ' Creates a new state indicator for the gauge and modifies its properties.

                    Dim indicator As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleStateIndicatorComponent
                    indicator.BeginUpdate()

                    ' Four states are built: state 0, named Default, covers no interval, and
                    ' states 1 to 3 start at 1, 20 and 50 with lengths 20, 30 and 2000 until
                    ' RefreshData rewrites them from the thresholds.
                    Dim indicatorState1 As New DevExpress.XtraGauges.Core.Model.ScaleIndicatorState
                    Dim indicatorState2 As New DevExpress.XtraGauges.Core.Model.ScaleIndicatorState
                    Dim indicatorState3 As New DevExpress.XtraGauges.Core.Model.ScaleIndicatorState
                    Dim indicatorState4 As New DevExpress.XtraGauges.Core.Model.ScaleIndicatorState

                    ' The indicator sits on the dial's centre line, about 45 units below the
                    ' centre; the trailing ! marks a Single literal.
                    indicator.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125, 170.3!)
                    indicator.IndicatorScale = scale
                    indicator.Name = "Indicator1"
                    indicator.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("")
                    indicator.Size = New SizeF(25, 25)

                    indicatorState1.IntervalLength = 0
                    indicatorState1.Name = "Default"
                    indicatorState1.ShapeType = DevExpress.XtraGauges.Core.Model.StateIndicatorShapeType.Style4
                    indicatorState1.StartValue = 0

                    indicatorState2.IntervalLength = 20
                    indicatorState2.Name = "State1"
                    indicatorState2.ShapeType = DevExpress.XtraGauges.Core.Model.StateIndicatorShapeType.Style4
                    indicatorState2.StartValue = 1

                    indicatorState3.IntervalLength = 30
                    indicatorState3.Name = "State2"
                    indicatorState3.ShapeType = DevExpress.XtraGauges.Core.Model.StateIndicatorShapeType.Style3
                    indicatorState3.StartValue = 20

                    indicatorState4.IntervalLength = 2000
                    indicatorState4.Name = "State3"
                    indicatorState4.ShapeType = DevExpress.XtraGauges.Core.Model.StateIndicatorShapeType.Style2
                    indicatorState4.StartValue = 50

                    ' States are added in this order because RefreshData reaches them by index 1,
                    ' 2 and 3 and leaves index 0 alone.
                    indicator.States.AddRange(New DevExpress.XtraGauges.Core.Model.IIndicatorState() {indicatorState1, indicatorState2, indicatorState3, indicatorState4})
                    indicator.ZOrder = -100

                    gdMain.Indicators.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleStateIndicatorComponent() {indicator})
                    indicatorState1 = Nothing
                    indicatorState2 = Nothing
                    indicatorState3 = Nothing
                    indicatorState4 = Nothing

                    ' Creates two labels.

                    ' Creates the first label, modifies its appearance, and sets its text.


                    Dim label1 As New DevExpress.XtraGauges.Win.Base.LabelComponent
                    label1.BeginUpdate()
                    label1.AppearanceText.Font = scale.AppearanceTickmarkText.Font
                    label1.AppearanceText.TextBrush = scale.AppearanceTickmarkText.TextBrush
                    label1.FormatString = "{0:F0}"
                    label1.Name = "Label1"
                    ' label1 sits above the dial centre at y 88 for the title, label2 below it at
                    ' y 197.6 for the total.
                    label1.Position = New DevExpress.XtraGauges.Core.Base.PointF2D(125.5!, 88)
                    label1.Text = Me.TitleText
                    label1.ZOrder = -1001

                    Dim label2 As New DevExpress.XtraGauges.Win.Base.LabelComponent
                    label2.BeginUpdate()


                    label2.AppearanceText.Font = scale.AppearanceTickmarkText.Font
                    label2.AppearanceText.TextBrush = scale.AppearanceTickmarkText.TextBrush
                    label2.FormatString = "{0:F0}"

                    label2.Name = "Label2"
                    label2.Position = New DevExpress.XtraGauges.Core.Base.PointF2D(125.5!, 197.6)
                    ' Placeholder text; RefreshData writes "Total: " followed by the query result
                    ' here, not the cached Totals.
                    label2.Text = "Total: 100"
                    label2.ZOrder = -1001

                    ' label1 has to come first, since RefreshData puts the title into Labels(0)
                    ' and the total into Labels(1).
                    gdMain.Labels.AddRange(New DevExpress.XtraGauges.Win.Base.LabelComponent() {label1, label2})

                    ' Closes each BeginUpdate opened above; gdMain's batch ends first and its
                    ' child components' batches after it.
                    gdMain.EndUpdate()
                    indicator.EndUpdate()
                    label2.EndUpdate()
                    label1.EndUpdate()
                    needle.EndUpdate()
                    background.EndUpdate()
                    scale.EndUpdate()

                    ' The gauge collections keep their own references, so clearing these locals
                    ' leaves every part in place.
                    gdMain = Nothing
                    indicator = Nothing
                    needle = Nothing
                    background = Nothing
                    label1 = Nothing
                    label2 = Nothing
                    scale = Nothing
                    scale2 = Nothing

                Case 1
                    ' Adds a digital gauge into the GaugeControl.Gauges collection.

                    Dim gdMain As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge = gcMain.AddDigitalGauge()

                    gdMain.BeginUpdate()

                    ' Sets the gauge's Text and DigitCount properties.

                    gdMain.Text = "0"
                    ' Five digits in fourteen-segment mode; RefreshData replaces the starting text
                    ' of 0 with the query result as a string on every call.
                    gdMain.DigitCount = 5
                    gdMain.DisplayMode = DevExpress.XtraGauges.Core.Model.DigitalGaugeDisplayMode.FourteenSegment

                    ' Adds a background layer into the gauge's BackgroundLayers collection and sets
                    ' its shape type.

                    Dim background As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalBackgroundLayerComponent = gdMain.AddBackgroundLayer()

                    ' Each style pairs a digital background shape with the brush used for lit
                    ' segments.
                    Select Case Me.GaugeStyle

                        Case 0

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.DigitalBackgroundShapeSetType.Style25

                            gdMain.AppearanceOn.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Black)
                        Case 1

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.DigitalBackgroundShapeSetType.Style7

                            gdMain.AppearanceOn.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                        Case 2

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.DigitalBackgroundShapeSetType.Style24

                            gdMain.AppearanceOn.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Black)
                        Case 3

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.DigitalBackgroundShapeSetType.Style3

                            gdMain.AppearanceOn.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(0, Byte), Integer)))
                        Case 4

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.DigitalBackgroundShapeSetType.Style20

                            gdMain.AppearanceOn.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Black)
                        Case 5

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.DigitalBackgroundShapeSetType.Style19
                            gdMain.AppearanceOn.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.White)
                    End Select

                    ' Creates a label, modifies its appearance, sets its FormatString and text, and
                    ' adds this label into the gauge's Labels collection.

                    Dim lblMain As New DevExpress.XtraGauges.Win.Base.LabelComponent
                    lblMain.BeginUpdate()
                    lblMain.AppearanceText.Font = New Font("Tahoma", 12)
                    lblMain.FormatString = "{0:F0}"
                    lblMain.Name = "Label1"
                    ' The title label is 205 by 25 at (139.9, 117.6); RefreshData rewrites its
                    ' text as Labels(0) on every call.
                    lblMain.Position = New DevExpress.XtraGauges.Core.Base.PointF2D(139.9, 117.6)
                    lblMain.Size = New SizeF(205, 25)
                    lblMain.Text = Me.TitleText
                    lblMain.ZOrder = -1001
                    gdMain.Labels.AddRange(New DevExpress.XtraGauges.Win.Base.LabelComponent() {lblMain})

                    lblMain.EndUpdate()
                    gdMain.EndUpdate()
                    gdMain = Nothing
                    background = Nothing
                    lblMain = Nothing

                Case 2


                    Dim gdMain As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearGauge

                    gdMain.BeginUpdate()
                    ' Same 6-pixel margin as the circular gauge, taken from gcMain's current size.
                    gdMain.Bounds = New Rectangle(6, 6, gcMain.Width - 12, gcMain.Height - 12)
                    gdMain.Name = "gAUGE1"
                    gcMain.Gauges.AddRange(New DevExpress.XtraGauges.Base.IGauge() {gdMain})

                    Dim background As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleBackgroundLayerComponent
                    Dim scale As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent
                    ' The level bar is bound to scale, so it follows whatever Value RefreshData
                    ' sets on the first scale.
                    Dim level As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleLevelComponent
                    ' Only styles 1 and 3 create this second scale; for the others it stays
                    ' Nothing and only scale is added.
                    Dim scale2 As DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent = Nothing

                    background.LinearScale = scale
                    background.Name = "bg1"
                    background.ZOrder = 1000

                    ' Placeholder value, raised to 250 by style 3 and replaced on every
                    ' RefreshData call.
                    scale.Value = 50

                    level.LinearScale = scale
                    level.Name = "level1"
                    level.ZOrder = -50

                    Select Case Me.GaugeStyle

                        Case 0
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 8)
                            ' The scale runs from StartPoint (62.5, 212) up to EndPoint (62.5,
                            ' 38), so low values sit at the bottom; 6 major ticks on 0 to 100 fall
                            ' every 20.
                            scale.EndPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 38)
                            scale.MajorTickCount = 6
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = -25
                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal2_Style25
                            scale.MajorTickmark.TextOffset = -35

                            scale.MaxValue = 100

                            scale.MinorTickCount = 4
                            scale.MinorTickmark.ShapeOffset = -22
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal2_Style26

                            scale.Name = "scale1"
                            scale.StartPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 212)

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.StraightHorizontal2_Style25

                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal2_Style25
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal2_Style26
                            level.ShapeType = DevExpress.XtraGauges.Core.Model.LevelShapeSetType.Style25
                            ' ScaleStartPos is a fraction of the background size, here halfway
                            ' across and 85 percent of the way down, lining the background's scale
                            ' start up with StartPoint.
                            background.ScaleStartPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.5, 0.85)
                            Dim range0 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            Dim range1 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            Dim range2 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            range0.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#96C562")
                            range0.StartThickness = 3
                            range0.EndThickness = 3
                            range0.StartValue = 0
                            range0.EndValue = 33
                            range0.ShapeOffset = -12

                            range1.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#FCD66B")
                            range1.StartThickness = 3
                            range1.EndThickness = 3
                            range1.StartValue = 33
                            range1.EndValue = 66
                            range1.ShapeOffset = -12

                            range2.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#EA836D")
                            range2.StartThickness = 3
                            range2.EndThickness = 3
                            range2.StartValue = 66
                            range2.EndValue = 100
                            range2.ShapeOffset = -12

                            scale.Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {range0, range1, range2})

                            range0 = Nothing
                            range1 = Nothing
                            range2 = Nothing
                        Case 1

                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 10)
                            scale.EndPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 33)
                            scale.MajorTickCount = 6
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = 6
                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal1_Style13
                            scale.MajorTickmark.TextOffset = -35

                            ' Style 1's maxima of 50 for scale and 500 for scale2 are only
                            ' starting values; RefreshData resets the maximum of Scales(0) and
                            ' leaves Scales(1) at 500.
                            scale.MaxValue = 50


                            scale.MinorTickCount = 4
                            scale.MinorTickmark.ShapeOffset = -6
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal1_Style12

                            scale.Name = "scale1"
                            scale.StartPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 217)

                            ' scale2 shares scale's start and end points, so both tick sets run
                            ' along the same line, kept apart by their different tick and text
                            ' offsets.
                            scale2 = New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent
                            scale2.AppearanceTickmarkText.Font = New Font("Tahoma", 9.75)
                            scale2.EndPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 33)
                            scale2.MajorTickCount = 6
                            scale2.MajorTickmark.FormatString = "{0:F0}"
                            scale2.MajorTickmark.ShapeOffset = -22
                            scale2.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal1_Style13
                            scale2.MajorTickmark.TextOffset = -40

                            scale2.MaxValue = 500


                            scale2.MinorTickCount = 4
                            scale2.MinorTickmark.ShapeOffset = -14
                            scale2.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal1_Style12

                            scale2.Name = "scale2"
                            scale2.StartPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 217)

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.StraightHorizontal1_Style7
                            level.ShapeType = DevExpress.XtraGauges.Core.Model.LevelShapeSetType.Style7
                            ' Style 1 sets both ends of the background's scale track, from 86.5
                            ' percent down to 13.5 percent down, just left of centre at 0.497.
                            background.ScaleEndPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.497, 0.135)
                            background.ScaleStartPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.497, 0.865)
                        Case 2
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#353B4A")
                            scale.EndPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(66, 38)
                            scale.MajorTickCount = 6
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = -24
                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal3_Style11
                            scale.MajorTickmark.TextOffset = -34

                            scale.MaxValue = 100

                            scale.MinorTickCount = 4
                            scale.MinorTickmark.ShapeOffset = -21
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal3_Style10

                            scale.Name = "scale1"
                            scale.StartPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(66, 212)

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.StraightHorizontal3_Style24

                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal3_Style11
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal3_Style10
                            level.ShapeType = DevExpress.XtraGauges.Core.Model.LevelShapeSetType.Style24
                            background.ScaleStartPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.5, 0.85)
                            Dim range1 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            Dim range2 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            Dim range3 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            range1.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#449715")
                            range1.StartThickness = 3
                            range1.EndThickness = 3
                            range1.StartValue = 0
                            range1.EndValue = 33
                            range1.ShapeOffset = -13

                            range2.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#EE970B")
                            range2.StartThickness = 3
                            range2.EndThickness = 3
                            range2.StartValue = 33
                            range2.EndValue = 66
                            range2.ShapeOffset = -13

                            range3.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#DD473F")
                            range3.StartThickness = 3
                            range3.EndThickness = 3
                            range3.StartValue = 66
                            range3.EndValue = 100
                            range3.ShapeOffset = -13

                            scale.Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {range1, range2, range3})

                            range1 = Nothing
                            range2 = Nothing
                            range3 = Nothing
                        Case 3
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 10)
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#C04000")
                            scale.EndPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 37)
                            scale.MajorTickCount = 6
                            ' Style 3 alone allows major tick labels to overlap and prints them on
                            ' the positive side with TextOffset 27.
                            scale.MajorTickmark.AllowTickOverlap = True
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = 6
                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal4_Style4
                            scale.MajorTickmark.TextOffset = 27

                            scale.MaxValue = 500

                            scale.MinorTickCount = 4
                            scale.MinorTickmark.ShapeOffset = 6
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal4_Style5

                            scale.Name = "scale1"
                            scale.StartPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 213)

                            ' Style 3 starts the level halfway up its 0 to 500 range instead of at
                            ' 50.
                            scale.Value = 250

                            scale2 = New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent
                            scale2.AppearanceTickmarkText.Font = New Font("Tahoma", 9)
                            scale2.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#C04000")
                            scale2.EndPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 37)
                            scale2.MajorTickCount = 6

                            scale2.MajorTickmark.FormatString = "{0:F0}"
                            scale2.MajorTickmark.ShapeOffset = -13
                            scale2.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal4_Style1
                            scale2.MaxValue = 50


                            scale2.MinorTickCount = 4
                            scale2.MinorTickmark.ShapeOffset = -9
                            scale2.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal4_Style2

                            scale2.Name = "scale2"
                            scale2.StartPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 213)

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.StraightHorizontal4_Style3
                            level.ShapeType = DevExpress.XtraGauges.Core.Model.LevelShapeSetType.Style3
                            background.ScaleEndPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.495, 0.15)
                            background.ScaleStartPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.495, 0.845)

                        Case 4
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 8.5)
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#3A3955")
                            scale.EndPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 38)
                            scale.MajorTickCount = 6
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = -25
                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal6_Style20
                            scale.MajorTickmark.TextOffset = -35

                            scale.MaxValue = 100

                            scale.MinorTickCount = 4
                            scale.MinorTickmark.ShapeOffset = -21
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal6_Style21

                            scale.Name = "scale1"
                            scale.StartPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 212)

                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.StraightHorizontal6_Style20

                            background.ScaleStartPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.5, 0.85)
                            level.ShapeType = DevExpress.XtraGauges.Core.Model.LevelShapeSetType.Style20
                            Dim range1 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            Dim range2 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            Dim range3 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            range1.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#449715")
                            range1.StartThickness = 5
                            range1.EndThickness = 5
                            range1.StartValue = 0
                            range1.EndValue = 33
                            range1.ShapeOffset = -13

                            range2.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#EE970B")
                            range2.StartThickness = 5
                            range2.EndThickness = 5
                            range2.StartValue = 33
                            range2.EndValue = 66
                            range2.ShapeOffset = -13

                            range3.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#DD473F")
                            range3.StartThickness = 5
                            range3.EndThickness = 5
                            range3.StartValue = 66
                            range3.EndValue = 100
                            range3.ShapeOffset = -13

                            scale.Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {range1, range2, range3})

                            range1 = Nothing
                            range2 = Nothing
                            range3 = Nothing
                            ' Shifts the positions set earlier for style 4: ScaleStartPos (0.5,
                            ' 0.85) becomes (0.495, 0.835), and ScaleEndPos moves 0.005 left from
                            ' its current value.
                            background.ScaleStartPos = New DevExpress.XtraGauges.Core.Base.PointF2D(background.ScaleStartPos.X - 0.005, background.ScaleStartPos.Y - 0.015)
                            background.ScaleEndPos = New DevExpress.XtraGauges.Core.Base.PointF2D(background.ScaleEndPos.X - 0.005, background.ScaleEndPos.Y)
                        Case 5
                            scale.AppearanceTickmarkText.Font = New Font("Tahoma", 9)
                            scale.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#A4D6F7")
                            scale.EndPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 38)
                            scale.MajorTickCount = 6
                            scale.MajorTickmark.FormatString = "{0:F0}"
                            scale.MajorTickmark.ShapeOffset = -23
                            scale.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal5_Style17
                            scale.MajorTickmark.TextOffset = -35

                            scale.MaxValue = 100

                            scale.MinorTickCount = 4
                            scale.MinorTickmark.ShapeOffset = -23
                            scale.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.StraightHorizontal5_Style18

                            scale.Name = "scale1"
                            scale.StartPoint = New DevExpress.XtraGauges.Core.Base.PointF2D(62.5, 212)

                            Dim range1 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            Dim range2 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            Dim range3 As New DevExpress.XtraGauges.Core.Model.LinearScaleRange
                            range1.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#449715")
                            range1.StartThickness = 14
                            range1.EndThickness = 14
                            range1.StartValue = 0
                            range1.EndValue = 33
                            range1.ShapeOffset = -23

                            range2.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#EE970B")
                            range2.StartThickness = 14
                            range2.EndThickness = 14
                            range2.StartValue = 33
                            range2.EndValue = 66
                            range2.ShapeOffset = -23

                            range3.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#DD473F")
                            range3.StartThickness = 14
                            range3.EndThickness = 14
                            range3.StartValue = 66
                            range3.EndValue = 100
                            range3.ShapeOffset = -23

                            scale.Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {range1, range2, range3})

                            range1 = Nothing
                            range2 = Nothing
                            range3 = Nothing
                            background.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.StraightHorizontal5_Style19
                            level.ShapeType = DevExpress.XtraGauges.Core.Model.LevelShapeSetType.Style19

                            background.ScaleStartPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.5, 0.85)

                    End Select

                    gdMain.BackgroundLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleBackgroundLayerComponent() {background})
                    ' Scales(0) is always scale, the one RefreshData rescales; scale2, when
                    ' present, becomes Scales(1) and keeps the maximum set here.
                    If scale2 Is Nothing Then
                        gdMain.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent() {scale})
                    Else
                        gdMain.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent() {scale, scale2})
                    End If
                    gdMain.Levels.AddRange(New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleLevelComponent() {level})
                    Dim label1 As New DevExpress.XtraGauges.Win.Base.LabelComponent
                    label1.BeginUpdate()
                    label1.AppearanceText.Font = New Font("Tahoma", 10)
                    label1.FormatString = "{0:F0}"
                    label1.Name = "Label1"
                    ' The title runs bottom to top beside the vertical scale, in a 175 by 25 box
                    ' at (89.7, 119).
                    label1.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.BottomToTop
                    label1.Position = New DevExpress.XtraGauges.Core.Base.PointF2D(89.7, 119)
                    label1.Size = New SizeF(175, 25)
                    label1.Text = Me.TitleText
                    label1.ZOrder = -1001
                    label1.EndUpdate()
                    gdMain.Labels.AddRange(New DevExpress.XtraGauges.Win.Base.LabelComponent() {label1})
                    label1 = Nothing
                    gdMain.EndUpdate()
                    gdMain = Nothing
                    background = Nothing
                    level = Nothing
                    scale = Nothing
                    scale2 = Nothing
                Case 3


            End Select
        End With
    End Sub
    ''' <summary>
    ''' Builds the scoped query, runs it and pushes the result into the gauge. iIDType picks the
    ''' filter and any value outside 1 to 5 runs BaseSQL with no scope filter. Totals is counted
    ''' again only when the scope changes, then the raw thresholds are scaled into band boundaries
    ''' and a maximum, and the gauge built for GaugeType is updated. Any exception ends the call in
    ''' the empty Catch, so the gauge keeps its previous values.
    ''' </summary>
    Public Sub RefreshData(ByVal ObjDB As db, ByVal ID As Integer, ByVal iIDType As Integer)
        Try
            ' Starting from BaseSQL on each call keeps earlier filters out; if no case changes it,
            ' the query runs as stored.
            Dim iSQL As String = Me.BaseSQL
            Select Case iIDType
                Case 1

                    ' Totals is counted again when the ID type or the ID differs from the previous
                    ' call. The count is limited by UserSec to computers the current user may see.
                    If iIDType <> IDType OrElse ID <> mID Then
                        ' Counts the client's computers joined to the current user's UserSec rows;
                        ' with user 12 and client 7 the text ends in Where UserSec.UserID=12 and
                        ' Computers.ClientID=7.
                        Totals = ObjDB.GetValue("Select Count(*) From Computers Join UserSec Using (ComputerID) Where UserSec.UserID=" & g_Permissions.User.UserID & " and Computers.ClientID=" & ID, "1")
                    End If
                    'Adds the WHERE clause if needed
                    If ContainsComputersTable Then
                        ' With the Computers table in the query, the client filter goes straight
                        ' onto Computers.ClientID; for ID 7 and no WHERE yet, the query gains "
                        ' WHERE Computers.ClientID=7".
                        If Not ContainsWhereClause Then
                            iSQL = Me.BaseSQL & " WHERE Computers.ClientID=" & ID
                        Else
                            iSQL = Me.BaseSQL & " AND Computers.ClientID=" & ID
                        End If
                    Else
                        If Not ContainsWhereClause Then
                            ' Without the Computers table, the client is matched through
                            ' ComputerColumn; with ComputerColumn Agents.ComputerID and ID 7 the
                            ' query gains " WHERE Agents.ComputerID IN (Select ComputerID From
                            ' Computers Where Computers.ClientID=7)".
                            iSQL = Me.BaseSQL & " WHERE " & Me.ComputerColumn & " IN (Select ComputerID From Computers Where Computers.ClientID=" & ID & ")"
                        Else
                            iSQL = Me.BaseSQL & " AND " & Me.ComputerColumn & " IN (Select ComputerID From Computers Where Computers.ClientID=" & ID & ")"
                        End If
                    End If

                Case 2

                    ' Same rule as for clients: Totals is re-counted on a change of ID type or ID.
                    If iIDType <> IDType OrElse ID <> mID Then
                        ' Same count as for clients, restricted to Computers.LocationID instead of
                        ' ClientID.
                        Totals = ObjDB.GetValue("Select Count(*) From Computers Join UserSec Using (ComputerID) Where UserSec.UserID=" & g_Permissions.User.UserID & " and Computers.LocationID=" & ID, "1")
                    End If
                    'Adds the WHERE clause if needed
                    If ContainsComputersTable Then
                        If Not ContainsWhereClause Then
                            iSQL = Me.BaseSQL & " WHERE Computers.LocationID=" & ID
                        Else
                            iSQL = Me.BaseSQL & " AND Computers.LocationID=" & ID
                        End If
                    Else
                        If Not ContainsWhereClause Then
                            iSQL = Me.BaseSQL & " WHERE " & Me.ComputerColumn & " IN (Select ComputerID From Computers Where Computers.LocationID=" & ID & ")"
                        Else
                            iSQL = Me.BaseSQL & " AND " & Me.ComputerColumn & " IN (Select ComputerID From Computers Where Computers.LocationID=" & ID & ")"
                        End If
                    End If

                Case 3

                    ' A single computer needs no count query; Totals is 1 on every such call, so
                    ' Max falls to the floor of 10 unless the thresholds raise it.
                    Totals = 1
                    'Adds the WHERE clause if needed
                    If ContainsComputersTable Then
                        If Not ContainsWhereClause Then
                            iSQL = Me.BaseSQL & " WHERE Computers.ComputerID=" & ID
                        Else
                            iSQL = Me.BaseSQL & " AND Computers.ComputerID=" & ID
                        End If
                    Else
                        If Not ContainsWhereClause Then
                            ' A single computer is matched by equality on ComputerColumn, so no
                            ' subquery is needed here.
                            iSQL = Me.BaseSQL & " WHERE " & Me.ComputerColumn & "=" & ID
                        Else
                            iSQL = Me.BaseSQL & " AND " & Me.ComputerColumn & "=" & ID
                        End If
                    End If

                Case 4

                    If iIDType <> IDType OrElse ID <> mID Then
                        ' Group membership lives in SubGroupWChildren, so the count is taken from
                        ' that table rather than from Computers.
                        Totals = ObjDB.GetValue("Select Count(*) From SubGroupWChildren Join UserSec Using (ComputerID) Where UserSec.UserID=" & g_Permissions.User.UserID & " and SubGroupWChildren.GroupID=" & ID, "1")
                    End If
                    'Adds the WHERE clause if needed
                    If ContainsComputersTable Then
                        If Not ContainsWhereClause Then
                            ' Even with the Computers table in the query, group membership is only
                            ' known through SubGroupWChildren, so both branches use an IN
                            ' subquery.
                            iSQL = Me.BaseSQL & " WHERE Computers.ComputerID IN (Select ComputerID From SubGroupWChildren Where GroupID=" & ID & ")"
                        Else
                            iSQL = Me.BaseSQL & " AND Computers.ComputerID IN (Select ComputerID From SubGroupWChildren Where GroupID=" & ID & ")"
                        End If
                    Else
                        If Not ContainsWhereClause Then
                            iSQL = Me.BaseSQL & " WHERE " & Me.ComputerColumn & " IN (Select ComputerID From SubGroupWChildren Where GroupID=" & ID & ")"
                        Else
                            iSQL = Me.BaseSQL & " AND " & Me.ComputerColumn & " IN (Select ComputerID From SubGroupWChildren Where GroupID=" & ID & ")"
                        End If
                    End If
                Case 5

                    If iIDType <> IDType OrElse ID <> mID Then
                        ' Search results live in Searches, so the count and the filter below both
                        ' go through that table by SearchID.
                        Totals = ObjDB.GetValue("Select Count(*) From Searches Join UserSec Using (ComputerID) Where UserSec.UserID=" & g_Permissions.User.UserID & " and Searches.SearchID=" & ID, "1")
                    End If

                    'Adds the WHERE clause if needed
                    If ContainsComputersTable Then
                        If Not ContainsWhereClause Then
                            iSQL = Me.BaseSQL & " WHERE Computers.ComputerID IN (Select ComputerID From Searches Where SearchID=" & ID & ")"
                        Else
                            iSQL = Me.BaseSQL & " AND Computers.ComputerID IN (Select ComputerID From Searches Where SearchID=" & ID & ")"
                        End If
                    Else
                        If Not ContainsWhereClause Then
                            iSQL = Me.BaseSQL & " WHERE " & Me.ComputerColumn & " IN (Select ComputerID From Searches Where SearchID=" & ID & ")"
                        Else
                            iSQL = Me.BaseSQL & " AND " & Me.ComputerColumn & " IN (Select ComputerID From Searches Where SearchID=" & ID & ")"
                        End If
                    End If
                Case Else 'Update Totals
                    ' Only a change of ID type triggers a recount here, since ID plays no part in
                    ' the query; the count covers every computer row joined to the user's UserSec
                    ' rows.
                    If iIDType <> IDType Then
                        Totals = ObjDB.GetValue("Select Count(*) From Computers Join UserSec Using (ComputerID) Where UserSec.UserID=" & g_Permissions.User.UserID, "1")
                    End If
            End Select

            ' A query that joins UserSec is also limited to the current user. WHERE is used only
            ' when the base has none and no scope filter was appended; after a client filter, for
            ' example, the query already has WHERE Computers.ClientID=7, so " AND UserSec.UserID="
            ' follows.
            If iSQL.ToLower.Contains(" usersec ") Then
                If Not ContainsWhereClause AndAlso iSQL = Me.BaseSQL Then
                    iSQL &= " WHERE UserSec.UserID=" & g_Permissions.User.UserID
                Else
                    iSQL &= " AND UserSec.UserID=" & g_Permissions.User.UserID
                End If
            End If

            ' The cache keys are stored before the value query runs, so if that query throws, the
            ' next call with the same scope still skips the recount.
            mID = ID
            IDType = iIDType

            ' The single result becomes the needle value, the digital text or the level, and the
            ' circular total label.
            Dim i As Integer = ObjDB.GetValue(iSQL, "0")

            ' Floor of 10 keeps the scale usable for tiny scopes: Totals 3 gives 10, Totals 250
            ' gives 250.
            Dim Max As Integer = System.Math.Max(10, Me.Totals)
            Dim AlertThreshold As Integer
            Dim WarningThreshold As Integer
            ' Thresholds used as given, with Max raised past the alert boundary: Totals 5, warning
            ' 20 and alert 30 give Max = Max(10, 31) = 31 and bands 0 to 20, 20 to 30, 30 to 31.
            If Me.ThresholdType = 0 Then '"Absolute"
                WarningThreshold = Me.WarnThreshold
                AlertThreshold = Me.AlertThreshold
                Max = System.Math.Max(Max, AlertThreshold + 1)
            ElseIf Me.ThresholdType = 1 Then '"Relative"
                ' Integer products with the current Max: Totals 40, warning 2 and alert 3 give 80
                ' and 120, then Max = Max(40, 121) = 121.
                WarningThreshold = Me.WarnThreshold * Max
                AlertThreshold = Me.AlertThreshold * Max
                Max = System.Math.Max(Max, AlertThreshold + 1)
            ElseIf Me.ThresholdType = 2 Then '"PercentTotal"
                ' The products are Doubles stored in Integers, so they round to the nearest whole
                ' number with halves going to the even one: Totals 250 with 20 and 40 percent
                ' gives 50 and 100; 25 percent of 10 is 2.5, stored as 2.
                WarningThreshold = Me.WarnThreshold * 0.01 * Max
                AlertThreshold = Me.AlertThreshold * 0.01 * Max
                Max = System.Math.Max(Max, AlertThreshold + 1)
            ElseIf Me.ThresholdType = 3 Then '"Percent"
                ' Fixed 0 to 100 scale; Totals is ignored and Max is not raised, so an alert value
                ' above 100 leaves the last band with a negative length.
                Max = 100
                WarningThreshold = Me.WarnThreshold
                AlertThreshold = Me.AlertThreshold
            ElseIf Me.ThresholdType = 4 Then '"Tenths"
                ' Thresholds in tenths on a 0 to 1000 scale: a warning of 5 becomes 50 and an
                ' alert of 8 becomes 80.
                Max = 1000
                WarningThreshold = Me.WarnThreshold * 10
                AlertThreshold = Me.AlertThreshold * 10
            ElseIf Me.ThresholdType = 5 Then '"Hundredths"
                ' Thresholds in hundredths on a 0 to 10000 scale: a warning of 5 becomes 500.
                Max = 10000
                WarningThreshold = Me.WarnThreshold * 100
                AlertThreshold = Me.AlertThreshold * 100
            End If


            ' Each case casts Gauges(0) to the type the constructor built for the same GaugeType;
            ' a mismatch throws and ends the call in the Catch.
            Select Case Me.GaugeType

                Case 0

                    Dim gdMain As DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge = CType(gcMain.Gauges(0), DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge)
                    gdMain.BeginUpdate()


                    Dim scale As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent = CType(gcMain.Gauges(0), DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge).Scales(0)

                    scale.BeginUpdate()
                    ' Styles that added no ranges skip this; when ranges exist, indices 0 to 2 are
                    ' used, matching the three the constructor adds. With warning 50, alert 100
                    ' and Max 250 the bands become 0 to 50, 50 to 100 and 100 to 250.
                    If scale.Ranges.Count > 1 Then
                        scale.Ranges(0).StartValue = 0
                        scale.Ranges(0).EndValue = WarningThreshold
                        scale.Ranges(1).StartValue = WarningThreshold
                        scale.Ranges(1).EndValue = AlertThreshold
                        scale.Ranges(2).StartValue = AlertThreshold
                        scale.Ranges(2).EndValue = Max
                    End If

                    scale.MinValue = 0
                    ' Every path above leaves Max at 10 or more, so this equals Max.
                    scale.MaxValue = Math.Max(10, Max)
                    scale.Value = i

                    scale.EndUpdate()
                    scale = Nothing

                    ' Rewrites states 1 to 3 to cover the same three bands as the ranges; with
                    ' warning 50, alert 100 and Max 250 they start at 0, 50 and 100 with lengths
                    ' 50, 50 and 150. State 0 keeps its zero-length interval.
                    If gdMain.Indicators.Count > 0 Then
                        Dim indicator As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleStateIndicatorComponent = gdMain.Indicators(0)
                        indicator.BeginUpdate()
                        CType(CType(indicator.States(1), DevExpress.XtraGauges.Core.Model.ScaleIndicatorState), DevExpress.XtraGauges.Core.Model.BaseIndicatorState).IntervalLength = WarningThreshold
                        CType(CType(indicator.States(1), DevExpress.XtraGauges.Core.Model.ScaleIndicatorState), DevExpress.XtraGauges.Core.Model.BaseIndicatorState).StartValue = 0
                        CType(CType(indicator.States(2), DevExpress.XtraGauges.Core.Model.ScaleIndicatorState), DevExpress.XtraGauges.Core.Model.BaseIndicatorState).IntervalLength = AlertThreshold - WarningThreshold
                        CType(CType(indicator.States(2), DevExpress.XtraGauges.Core.Model.ScaleIndicatorState), DevExpress.XtraGauges.Core.Model.BaseIndicatorState).StartValue = WarningThreshold
                        CType(CType(indicator.States(3), DevExpress.XtraGauges.Core.Model.ScaleIndicatorState), DevExpress.XtraGauges.Core.Model.BaseIndicatorState).IntervalLength = Max - AlertThreshold
                        CType(CType(indicator.States(3), DevExpress.XtraGauges.Core.Model.ScaleIndicatorState), DevExpress.XtraGauges.Core.Model.BaseIndicatorState).StartValue = AlertThreshold
                        indicator.EndUpdate()
                        indicator = Nothing
                    End If

                    ' A second arc scale, when one exists, gets ten times the first scale's
                    ' maximum.
                    If gdMain.Scales.Count > 1 Then
                        CType(gdMain.Scales(1), DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent).MaxValue = System.Math.Max(10, Max) * 10
                    End If


                    CType(gdMain.Labels(0), DevExpress.XtraGauges.Core.Model.Label).Text = TitleText
                    ' Shows the query result, not Totals; a result of 42 reads "Total: 42".
                    CType(gdMain.Labels(1), DevExpress.XtraGauges.Core.Model.Label).Text = "Total: " & i.ToString

                    gdMain.EndUpdate()
                    gdMain = Nothing

                Case 1

                    ' The digital gauge shows the query result as plain text and gets no
                    ' thresholds or maximum.
                    CType(gcMain.Gauges(0), DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge).Text = i.ToString

                    CType(CType(gcMain.Gauges(0), DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge).Labels(0), DevExpress.XtraGauges.Core.Model.Label).Text = Me.TitleText
                Case 2

                    ' The assignment from the gauge collection to a LinearGauge variable is an
                    ' implicit narrowing cast.
                    Dim gdMain As DevExpress.XtraGauges.Win.Gauges.Linear.LinearGauge = gcMain.Gauges(0)

                    gdMain.BeginUpdate()
                    ' The linear scale and its first band start at 1, where the circular ones
                    ' start at 0; only Scales(0) is rescaled.
                    gdMain.Scales(0).MinValue = 1
                    gdMain.Scales(0).MaxValue = System.Math.Max(10, Max)
                    gdMain.Scales(0).Value = i
                    If gdMain.Scales(0).Ranges.Count > 1 Then
                        gdMain.Scales(0).Ranges(0).StartValue = 1
                        gdMain.Scales(0).Ranges(0).EndValue = WarningThreshold
                        gdMain.Scales(0).Ranges(1).StartValue = WarningThreshold
                        gdMain.Scales(0).Ranges(1).EndValue = AlertThreshold
                        gdMain.Scales(0).Ranges(2).StartValue = AlertThreshold
                        gdMain.Scales(0).Ranges(2).EndValue = Max
                    End If

                    gdMain.EndUpdate()

                Case 3

            End Select

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Bound to the user control, the gauge control and the panel, so a double-click anywhere on
    ''' the item lands here. Nothing happens without DashboardEdit permission, and any exception is
    ''' caught and dropped.
    ''' </summary>
    Private Sub ucStatusItem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, gcMain.DoubleClick, pnlStatus.DoubleClick
        Try
            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DashboardEdit) Then
                Dim sqlWhere As String = ""
                If ReportCategory > 0 Then
                    ' The clause is sent without a leading WHERE or AND; for category 3 it reads "
                    ' Agents.ReportCategory=3 ".
                    sqlWhere = " Agents.ReportCategory=" & ReportCategory.ToString & " "
                End If
                If IsNumeric(DataViewID) Then 'Use the actual dataview ID
                    ' Opens the data view for the scope last passed to RefreshData, with -1 and 0
                    ' before any refresh; ID type 2 and title Offline give the window key
                    ' StatusWindows2\Offline.
                    objFrmMain.OpenWindow_DataView(DataViewID, IDType, mID, "StatusWindows" & IDType & "\" & Me.TitleText, sqlWhere, False)
                Else 'Find the Dataview ID from the GUID passed
                    ' Replaces the GUID in DataViewID with the ID read from Dataviews, passing
                    ' "-9999" as GetValue's second argument, so later double-clicks see a number
                    ' and skip this lookup.
                    DataViewID = objdbfrm.GetValue("Select ID From Dataviews Where GUID=" & CheckString(DataViewID, ";", True), "-9999")
                    objFrmMain.OpenWindow_DataView(DataViewID, IDType, mID, "StatusWindows" & IDType & "\" & Me.TitleText, sqlWhere, False)
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ucStatusItem_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' The difference between the control's and the panel's size, split in half, centres
            ' the panel; it turns negative when the panel is the larger one.
            Dim x As Integer = Me.Width - Me.pnlStatus.Width
            Dim y As Integer = Me.Height - Me.pnlStatus.Height
            ' Integer division drops the remainder: a 300-pixel control around a 261-pixel panel
            ' gives x = 39 \ 2 = 19.
            Me.pnlStatus.Location = New Point(x \ 2, y \ 2)
        Catch ex As Exception

        End Try
    End Sub
End Class
