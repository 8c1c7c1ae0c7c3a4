Imports microsoft.visualbasic
Imports System.Threading
Imports EvvaLin
Imports System.Text
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Drawing.Drawing2D
Imports EvvaLinClientPanel
Imports MySql.Data.MySqlClient
Imports System.Drawing.Imaging

<Serializable> _
Partial Public Class LTGauge
    Implements ISerializable

    ''' <summary>
    ''' Builds a fully configured gauge from explicit settings, such as those read from a saved
    ''' layout. The arrays are sized from Type and Mode after all fields are set, so Mode must be
    ''' assigned before the ReDim block runs. The original colors are copied so that an alarm can
    ''' later tint the sensor color and still restore the configured one. SetSize runs last, because
    ''' the control width depends on the final Mode.
    ''' </summary>
    Sub New(ByVal MX As Integer, ByVal MY As Integer, ByVal T As Types, ByVal M As Modes, ByVal ti As String, ByVal ft As String, ByVal xfp As Integer, ByVal xmfp As Integer, ByVal yfp As Integer, ByVal ymfp As Integer, ByVal a As Integer, ByVal sa As Boolean, ByVal ae As Boolean, ByVal aa As AlertActions, ByVal als As String, ByVal sd As Integer, ByVal si As String, ByVal ui As Integer, ByVal d As Boolean, ByVal dxs As String, ByVal dys As String, ByVal aCol As Color, ByVal xCol As Color, ByVal yCol As Color, ByVal dataviewID As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.m_BorderStyle = BorderStyle.Fixed3D

        m_ValuesX(0) = 1
        m_ValuesY(0) = 1

        m_MaxX = MX
        m_MaxY = MY
        m_Type = T
        m_Mode = M
        m_Title = ti
        m_Footer = ft
        m_XFieldPos = xfp
        m_XMaxFieldPos = xmfp
        m_YFieldPos = yfp
        m_YMaxFieldPos = ymfp
        m_Alarm = a
        m_ShowAlarm = sa
        m_FixedMax = False
        m_AlarmEnabled = ae
        m_AlarmAction = aa
        m_AlarmString = als
        m_ScaleDivisor = sd
        m_ScaleIndicator = si
        m_UpdateInterval = ui
        m_Differental = d
        m_DataYSQL = dys
        m_DataXSQL = dxs
        m_SensorAlarmColor = aCol
        m_SensorXColor = xCol
        m_SensorYColor = yCol
        m_DataViewID = dataviewID

        m_OrigSensorXColor = m_SensorXColor
        m_OrigSensorYColor = m_SensorYColor

        ' The history length depends on the type and on Mode used as a multiplier. A Histogram
        ' keeps 86 slots in Normal mode or 171 in Wide. A Graph keeps 75*Mode\6+2 slots, which
        ' gives 14 in Normal (75\6=12, +1 = upper bound 13) or 27 in Wide. Every other type keeps
        ' 4 slots.
        If m_Type = Types.Histogram Then
            ReDim m_ValuesX(85 * m_Mode)
            ReDim m_ValuesY(85 * m_Mode)
        Else
            If m_Type = Types.Graph Then
                ReDim m_ValuesX(75 * m_Mode \ 6 + 1)
                ReDim m_ValuesY(75 * m_Mode \ 6 + 1)
            Else
                ReDim m_ValuesX(3)
                ReDim m_ValuesY(3)
            End If
        End If
        Savedbmp = Nothing
        SetSize()
    End Sub

    ''' <summary>
    ''' Rebuilds a gauge from the keys written by GetObjectData, and the key names must match
    ''' exactly. MaxX and MaxY are not stored, so they restart at 1 and grow again from incoming
    ''' readings. Mode is read before the arrays are sized, because the ReDim below multiplies by
    ''' it.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.m_BorderStyle = BorderStyle.Fixed3D

        m_ValuesX(0) = CType(info.GetInt32("ValuesX"), Long)
        m_ValuesY(0) = CType(info.GetInt32("ValuesY"), Long)


        m_MaxX = 1
        m_MaxY = 1
        m_Type = CType(info.GetInt32("Type"), Types)
        m_Mode = CType(info.GetInt32("Mode"), Modes)
        m_Title = info.GetString("Title")
        m_Footer = info.GetString("Footer")
        m_XFieldPos = info.GetInt32("XFieldPos")
        m_XMaxFieldPos = info.GetInt32("XMaxFieldPos")
        m_YFieldPos = info.GetInt32("YFieldPos")
        m_YMaxFieldPos = info.GetInt32("YMaxFieldPos")
        m_Alarm = info.GetInt32("Alarm")
        m_ShowAlarm = info.GetboolEAN("ShowAlarm")
        m_AlarmEnabled = info.GetboolEAN("AlarmEnabled")
        m_AlarmAction = CType(info.GetInt32("AlarmAction"), AlertActions)
        m_AlarmString = info.GetString("AlarmString")
        m_ScaleDivisor = info.GetInt32("ScaleDivisor")
        m_ScaleIndicator = info.GetString("ScaleIndicator")
        m_UpdateInterval = info.GetInt32("UpdateInterval")
        m_Differental = info.GetboolEAN("Differental")
        m_DataYSQL = info.GetString("DataYSQL")
        m_DataXSQL = info.GetString("DataXSQL")
        m_FixedMax = False
        ' Colors are stored as ARGB integers. The restored value becomes both the current color
        ' and the original color, so no alarm tint is active after loading.
        m_SensorAlarmColor = Color.FromArgb(info.GetInt32("SensorAlarmColor"))
        m_SensorXColor = Color.FromArgb(info.GetInt32("SensorXColor"))
        m_SensorYColor = Color.FromArgb(info.GetInt32("SensorYColor"))
        m_OrigSensorXColor = m_SensorXColor
        m_OrigSensorYColor = m_SensorYColor
        m_DataViewID = info.GetInt32("DataViewID")
        If m_Type = Types.Histogram Then
            ReDim m_ValuesX(85 * m_Mode)
            ReDim m_ValuesY(85 * m_Mode)
        Else
            If m_Type = Types.Graph Then
                ReDim m_ValuesX(75 * m_Mode \ 6 + 1)
                ReDim m_ValuesY(75 * m_Mode \ 6 + 1)
            Else
                ReDim m_ValuesX(3)
                ReDim m_ValuesY(3)
            End If
        End If
        SetSize()
        Savedbmp = Nothing
    End Sub

    ''' <summary>
    ''' Writes only configuration and the latest X and Y values. Timer, database and bitmap state
    ''' are rebuilt at runtime. Enums are written as Int32, and the deserialization constructor
    ''' casts them back.
    ''' </summary>
    Public Overloads Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("ValuesX", m_ValuesX(0))
        info.AddValue("ValuesY", m_ValuesY(0))
        info.AddValue("Type", CType(m_Type, Int32))
        info.AddValue("Mode", CType(m_Mode, Int32))
        info.AddValue("Title", m_Title)
        info.AddValue("Footer", m_Footer)
        info.AddValue("XFieldPos", m_XFieldPos)
        info.AddValue("XMaxFieldPos", m_XMaxFieldPos)
        info.AddValue("YFieldPos", m_YFieldPos)
        info.AddValue("YMaxFieldPos", m_YMaxFieldPos)
        info.AddValue("Alarm", m_Alarm)
        info.AddValue("ShowAlarm", m_ShowAlarm)
        info.AddValue("AlarmEnabled", m_AlarmEnabled)
        info.AddValue("AlarmAction", CType(m_AlarmAction, Int32))
        info.AddValue("AlarmString", m_AlarmString)
        info.AddValue("ScaleDivisor", m_ScaleDivisor)
        info.AddValue("ScaleIndicator", m_ScaleIndicator)
        info.AddValue("UpdateInterval", m_UpdateInterval)
        info.AddValue("Differental", m_Differental)
        info.AddValue("DataYSQL", m_DataYSQL)
        info.AddValue("DataXSQL", m_DataXSQL)
        info.AddValue("SensorAlarmColor", m_SensorAlarmColor.ToArgb)
        ' The original colors are saved instead of m_SensorXColor and m_SensorYColor. An alarm
        ' color that happens to be showing is therefore never persisted as the sensor color.
        info.AddValue("SensorXColor", m_OrigSensorXColor.ToArgb)
        info.AddValue("SensorYColor", m_OrigSensorYColor.ToArgb)
        info.AddValue("DataViewID", m_DataViewID)
    End Sub

    ''' <summary>
    ''' Parameterless constructor for the forms designer. It leaves all fields at their declared
    ''' defaults and does not size the arrays or call SetSize.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This is on Purpose for Designer impersonation

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.m_BorderStyle = BorderStyle.Fixed3D


    End Sub

    ''' <summary>
    ''' Numbered from 1. Values are stored as Int32 during serialization, so renumbering a member
    ''' changes how saved gauges load.
    ''' </summary>
    Public Enum Types
        Bar = 1
        Analog = 2
        Histogram = 3
        DigitalCounter = 4
        Graph = 5
        Speedometer = 6
        WideBar = 7
        TallBar = 8
    End Enum
    ''' <summary>
    ''' The numeric value doubles as a width multiplier. Normal gives a 75-pixel-wide control and
    ''' Wide gives 150, and the same factor scales the history arrays.
    ''' </summary>
    Public Enum Modes
        Normal = 1
        Wide = 2
    End Enum

    ''' <summary>
    ''' The field default of Nothing converts to 0, which matches no member. A gauge whose action
    ''' was never set therefore runs none of the alarm branches in CheckForData.
    ''' </summary>
    Public Enum AlertActions
        DoNothing = 1
        PlaySound = 2
        FlashScreen = 3
        SendEmail = 4
    End Enum

#Region " Members "

    ''' <summary>
    ''' Supplied by StartThread and used only from the timer callback. CheckForData assumes it is
    ''' set, so StartThread must run before the timer fires.
    ''' </summary>
    <NonSerialized()> Private objdb As db
    ''' <summary>
    ''' Shared between the timer callback and StopThread. Executing and Shutdown let StopThread
    ''' defer clearing m_TimerStarted until a running query has finished.
    ''' </summary>
    <NonSerialized()> Private m_TimeState As TimerState
    Private m_TimerStarted As Boolean
    Private m_FixedMax As Boolean
    <NonSerialized()> Private m_Timer As System.Threading.Timer

    ''' <summary>
    ''' Slot 0 always holds the latest scaled reading. For Graph and Histogram, older readings shift
    ''' toward higher indices. For the other types, CheckForData keeps the running peak in slot 1.
    ''' </summary>
    Private m_ValuesX() As Long = {1, 1, 1}
    Private m_ValuesY() As Long = {1, 1, 1}
    Private m_MaxX As Long = 1
    Private m_MaxY As Long = 1
    ''' <summary>
    ''' The last raw reading after scaling, used by Differental mode to turn counter values into
    ''' per-interval increases. Zero means no baseline has been taken yet.
    ''' </summary>
    Private m_LastX As Long = 0
    Private m_LastY As Long = 0
    Private m_Type As Types = Types.Bar
    Private m_Mode As Modes = Modes.Normal
    <NonSerialized()> Private Savedbmp As Bitmap
    Private m_Title As String = ""
    Private m_Footer As String = ""
    <NonSerialized()> Private m_XData As MySqlCommand
    <NonSerialized()> Private m_YData As MySqlCommand
    Private m_XFieldPos As Integer = 0
    Private m_XMaxFieldPos As Integer = 1
    Private m_YFieldPos As Integer = 0
    Private m_YMaxFieldPos As Integer = 1
    ''' <summary>
    ''' Percentage threshold. The alarm fires when the latest value falls below this share of the
    ''' maximum.
    ''' </summary>
    Private m_Alarm As Integer = 20
    Private m_ShowAlarm As Boolean = True
    Private m_AlarmEnabled As Boolean = True
    Private m_AlarmAction As AlertActions = Nothing
    Private m_AlarmString As String
    Private m_ScaleDivisor As Integer = 1
    Private m_ScaleIndicator As String = ""
    ''' <summary>
    ''' Timer period in milliseconds. The default of 300000 is five minutes between queries.
    ''' </summary>
    Private m_UpdateInterval As Integer = 300000
    Private m_BorderStyle As BorderStyle = BorderStyle.Fixed3D
    Private m_Differental As Boolean = False
    Private m_DataYSQL As String
    Private m_DataXSQL As String
    Private m_SensorXColor As Color
    Private m_SensorYColor As Color
    Private m_SensorAlarmColor As Color
    Private m_DataViewID As Integer
#End Region

#Region " Properties "

    ''' <summary>
    ''' While this flag is set, StopThread skips the call to m_Timer.Change.
    ''' </summary>
    <NonSerialized()> Private m_Disposing As Boolean = False
    Public Property DataViewID() As Integer
        Get
            Return m_DataViewID
        End Get
        Set(value As Integer)
            m_DataViewID = value
        End Set
    End Property

    <NonSerialized()> Private m_BorderColor As Color = Color.Gray
    ''' <summary>
    ''' Unlike the other setters, this one redraws immediately, so the hover highlight appears at
    ''' once.
    ''' </summary>
    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(value As Color)
            m_BorderColor = value
            DrawGauge()
        End Set
    End Property

    ''' <summary>
    ''' The configured sensor colors. CheckForData copies these back into m_SensorXColor and
    ''' m_SensorYColor before each alarm check, which clears an earlier alarm tint.
    ''' </summary>
    <NonSerialized()> Private m_OrigSensorXColor As Color
    <NonSerialized()> Private m_OrigSensorYColor As Color
    Public Property SensorXColor() As Color
        Get
            Return m_SensorXColor
        End Get
        Set(ByVal value As Color)
            Try
                If m_SensorXColor <> value Then
                    m_SensorXColor = value
                    m_OrigSensorXColor = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property SensorYColor() As Color
        Get
            Return m_SensorYColor
        End Get
        Set(ByVal value As Color)
            Try
                If m_SensorYColor <> value Then
                    m_SensorYColor = value
                    m_OrigSensorYColor = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property SensorAlarmColor() As Color
        Get
            Return m_SensorAlarmColor
        End Get
        Set(ByVal value As Color)
            Try
                If m_SensorAlarmColor <> value Then
                    m_SensorAlarmColor = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property Type() As Types
        Get
            Return m_Type
        End Get
        Set(ByVal value As Types)
            Try
                If value = Types.TallBar Or value = Types.Analog Or value = Types.Speedometer Then
                    m_Mode = Modes.Normal
                End If
                If value = Types.Histogram Then
                    If value <> m_Type Then ReDim Preserve m_ValuesX(85 * m_Mode) : ReDim Preserve m_ValuesY(85 * m_Mode)
                Else
                    If value = Types.Graph Then
                        If value <> m_Type Then ReDim Preserve m_ValuesX(75 * m_Mode \ 6 + 1) : ReDim Preserve m_ValuesY(75 * m_Mode \ 6 + 1)
                    Else
                        ReDim Preserve m_ValuesX(3)
                        ReDim Preserve m_ValuesY(3)
                    End If
                End If

                m_Type = value
                SetSize()
            Catch
            End Try
        End Set
    End Property

    Public Property Mode() As Modes
        Get
            Return m_Mode
        End Get
        Set(ByVal value As Modes)
            Try
                If m_Mode <> value Then
                    m_Mode = value
                    If m_Type <> Types.TallBar And m_Type <> Types.Analog And m_Type <> Types.Speedometer Then
                        If m_Type = Types.Histogram Then
                            ReDim Preserve m_ValuesX(85 * m_Mode) : ReDim Preserve m_ValuesY(85 * m_Mode)
                        Else
                            If m_Type = Types.Graph Then
                                ReDim Preserve m_ValuesX(75 * m_Mode \ 6 + 1) : ReDim Preserve m_ValuesY(75 * m_Mode \ 6 + 1)
                            Else
                                ReDim Preserve m_ValuesX(3)
                                ReDim Preserve m_ValuesY(3)
                            End If
                        End If
                        SetSize()
                    End If
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            Try
                If m_Title <> value Then
                    m_Title = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property Footer() As String
        Get
            Return m_Footer
        End Get
        Set(ByVal value As String)
            Try
                If m_Footer <> value Then
                    m_Footer = value
                End If
            Catch
            End Try
        End Set
    End Property
    Public Property DataXSQL() As String
        Get
            Return m_DataXSQL
        End Get
        Set(ByVal value As String)
            Try
                If m_DataXSQL <> value Then
                    If value IsNot Nothing Then
                        If (InStr(value.ToLower, "insert ") = 0 And InStr(value.ToLower, "delete ") = 0 And InStr(value.ToLower, "update ") = 0) Then
                            m_DataXSQL = value
                        End If
                    End If
                End If
            Catch
            End Try
        End Set
    End Property
    Public Property DataYSQL() As String
        Get
            Return m_DataYSQL
        End Get
        Set(ByVal value As String)
            Try
                If m_DataYSQL <> value Then
                    If value IsNot Nothing Then
                        If (InStr(value.ToLower, "insert ") = 0 And InStr(value.ToLower, "delete ") = 0 And InStr(value.ToLower, "update ") = 0) Then
                            m_DataYSQL = value
                        End If
                    End If
                End If
            Catch
            End Try
        End Set
    End Property
    Public Property XFieldPos() As Integer
        Get
            Return m_XFieldPos
        End Get
        Set(ByVal value As Integer)
            Try
                If m_XFieldPos <> value Then
                    m_XFieldPos = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property YFieldPos() As Integer
        Get
            Return m_YFieldPos
        End Get
        Set(ByVal value As Integer)
            Try
                If m_YFieldPos <> value Then
                    m_YFieldPos = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property XMaxFieldPos() As Integer
        Get
            Return m_XMaxFieldPos
        End Get
        Set(ByVal value As Integer)
            Try
                If m_XMaxFieldPos <> value Then
                    m_XMaxFieldPos = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property YMaxFieldPos() As Integer
        Get
            Return m_YMaxFieldPos
        End Get
        Set(ByVal value As Integer)
            Try
                If m_YMaxFieldPos <> value Then
                    m_YMaxFieldPos = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property MaxX() As Long
        Get
            Return m_MaxX
        End Get
        Set(ByVal value As Long)
            Try
                If m_MaxX <> value Then
                    m_MaxX = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property MaxY() As Long
        Get
            Return m_MaxY
        End Get
        Set(ByVal value As Long)
            Try
                If m_MaxY <> value Then
                    m_MaxY = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property XValue() As Long
        Get
            Return m_ValuesX(0)
        End Get
        Set(ByVal value As Long)
            Try
                If m_Type = Types.Graph Or m_Type = Types.Histogram Then
                    For i As Integer = UBound(m_ValuesX) To 1 Step -1
                        m_ValuesX(i) = m_ValuesX(i - 1)
                    Next
                End If

                ' The divisor is clamped to at least 1, and \ truncates. For example, 1500 with
                ' divisor 1000 gives 1. In Differental mode the stored value is the increase since
                ' the last reading. With last 100 and a new scaled value of 130, slot 0 becomes
                ' 30. The first reading, and any reading that is not higher than the last, stores
                ' 0.
                If m_Differental Then
                    If (m_LastX > 0) And (value \ Math.Max(m_ScaleDivisor, 1)) > m_LastX Then
                        m_ValuesX(0) = (value \ Math.Max(m_ScaleDivisor, 1) - m_LastX)
                    Else
                        m_ValuesX(0) = 0
                    End If
                    m_LastX = value \ Math.Max(m_ScaleDivisor, 1)
                Else
                    m_ValuesX(0) = value \ Math.Max(m_ScaleDivisor, 1)
                End If
                ' Unless FixedMax is set, the maximum grows to one above the new value. A value of
                ' 50 against a maximum of 40 gives a maximum of 51.
                If Not m_FixedMax Then
                    m_MaxX = Math.Max((m_ValuesX(0)) + 1, m_MaxX)
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property YValue() As Long
        Get
            Return m_ValuesY(0)
        End Get
        Set(ByVal value As Long)
            Try
                If m_Type = Types.Graph Or m_Type = Types.Histogram Then
                    For i As Integer = UBound(m_ValuesY) To 1 Step -1
                        m_ValuesY(i) = m_ValuesY(i - 1)
                    Next
                End If

                ' Unlike XValue, the Y side has no else branch. On the first reading slot 0 keeps
                ' whatever value it held, and a drop below the last reading stores a negative
                ' increase.
                If m_Differental Then
                    If m_LastY > 0 Then
                        m_ValuesY(0) = (value \ Math.Max(m_ScaleDivisor, 1) - m_LastY)
                    End If
                    m_LastY = value \ Math.Max(m_ScaleDivisor, 1)
                Else
                    m_ValuesY(0) = value \ Math.Max(m_ScaleDivisor, 1)
                End If
                If Not m_FixedMax Then
                    m_MaxY = Math.Max((m_ValuesY(0)) + 1, m_MaxY)
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property AlarmString() As String
        Get
            Return m_AlarmString
        End Get
        Set(ByVal value As String)
            Try
                m_AlarmString = value
            Catch
            End Try
        End Set
    End Property

    Public Property ScaleIndicator() As String
        Get
            Return m_ScaleIndicator
        End Get
        Set(ByVal value As String)
            Try
                If m_ScaleIndicator <> value Then
                    m_ScaleIndicator = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property Alarm() As Integer
        Get
            Return m_Alarm
        End Get
        Set(ByVal value As Integer)
            Try
                If m_Alarm <> value Then
                    m_Alarm = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property AlarmAction() As AlertActions
        Get
            Return m_AlarmAction
        End Get
        Set(ByVal value As AlertActions)
            Try
                If m_AlarmAction <> value Then
                    m_AlarmAction = value
                End If
            Catch
            End Try
        End Set
    End Property

    'This will freeze the Current Max value and never change it.
    Public Property FixedMax() As Boolean
        Get
            Return m_FixedMax
        End Get
        Set(ByVal value As Boolean)
            Try
                If m_FixedMax <> value Then m_FixedMax = value
            Catch
            End Try
        End Set
    End Property

    Public Property ShowAlarm() As Boolean
        Get
            Return m_ShowAlarm
        End Get
        Set(ByVal value As Boolean)
            Try
                If m_ShowAlarm <> value Then
                    m_ShowAlarm = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property AlarmEnabled() As Boolean
        Get
            Return m_AlarmEnabled
        End Get
        Set(ByVal value As Boolean)
            If m_AlarmEnabled <> value Then
                m_AlarmEnabled = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' True between StartThread or ShowGraph and a completed stop. While a callback is executing,
    ''' StopThread leaves it set, and the callback clears it when it finishes.
    ''' </summary>
    Public ReadOnly Property ISRunning() As Boolean
        Get
            Return m_TimerStarted
        End Get
    End Property

    Public Property Differental() As Boolean
        Get
            Return m_Differental
        End Get
        Set(ByVal value As Boolean)
            Try
                If m_Differental <> value Then
                    m_Differental = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property ScaleDivisor() As Integer
        Get
            Return m_ScaleDivisor
        End Get
        Set(ByVal value As Integer)
            Try
                If m_ScaleDivisor <> value Then
                    m_ScaleDivisor = value
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property UpdateInterval() As Integer
        Get
            Return m_UpdateInterval
        End Get
        Set(ByVal value As Integer)
            Try
                If m_UpdateInterval <> value Then
                    m_UpdateInterval = value
                End If
            Catch
            End Try
        End Set
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Marks the gauge as running and draws it without starting the timer, for gauges that receive
    ''' values through XValue and YValue instead of polling.
    ''' </summary>
    Friend Sub ShowGraph()
        m_TimerStarted = True
        DrawGauge()
    End Sub
    ''' <summary>
    ''' Reallocates the arrays at their type-dependent length, which zeroes all history. Clearing
    ''' m_LastX and m_LastY makes the next differential reading a fresh baseline. MaxX and MaxY are
    ''' left unchanged.
    ''' </summary>
    Friend Sub Clear()
        If m_Type = Types.Histogram Then
            ReDim m_ValuesX(85 * m_Mode)
            ReDim m_ValuesY(85 * m_Mode)
        Else
            If m_Type = Types.Graph Then
                ReDim m_ValuesX(75 * m_Mode \ 6 + 1)
                ReDim m_ValuesY(75 * m_Mode \ 6 + 1)
            Else
                ReDim m_ValuesX(3)
                ReDim m_ValuesY(3)
            End If
        End If
        m_LastY = 0
        m_LastX = 0
    End Sub
    ''' <summary>
    ''' Starts polling. Rnd() lies in [0,1), so the first callback comes after roughly 50 to 1050
    ''' milliseconds, which spreads out the first queries of several gauges started together.
    ''' Callbacks then follow every m_UpdateInterval milliseconds. The timer is stored in the state
    ''' object so that CheckForData can pause and reschedule it.
    ''' </summary>
    Friend Sub StartThread(ByRef obdb As db)

        objdb = obdb
        m_TimeState = New TimerState
        m_TimeState.Executing = False
        m_TimeState.Shutdown = False

        Dim tmrCallback As System.Threading.TimerCallback = AddressOf CheckForData

        m_Timer = New System.Threading.Timer(tmrCallback, m_TimeState, CType(CType(Rnd() * 1000 + 50, Single), Integer), m_UpdateInterval)

        m_TimeState.tmr = m_Timer

        m_TimerStarted = True

    End Sub

    Friend Sub StopThread()
        Try
            If m_Timer IsNot Nothing Then

                If Not m_Disposing Then
                    ' Change(-1, -1) disables both the due time and the period, so no new callback
                    ' starts.
                    m_Timer.Change(-1, -1)
                End If
                ' If a query is in flight, only Shutdown is raised. CheckForData sees the flag
                ' when it finishes, skips rescheduling and clears m_TimerStarted itself.
                If m_TimeState.Executing Then
                    m_TimeState.Shutdown = True
                Else
                    m_TimerStarted = False
                End If

            Else
                m_TimerStarted = False
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error trying to Stop LTGauge timer Thread. Ex:{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The hover highlight applies only when the gauge sits directly on a ucSensorPanel, and
    ''' MouseLeave restores the default gray.
    ''' </summary>
    Private Sub LTGauge_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        If Me.Parent IsNot Nothing AndAlso TypeOf (Me.Parent) Is ucSensorPanel Then
            BorderColor = SystemColors.Highlight
        End If
    End Sub

    Private Sub LTGauge_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        If Me.Parent IsNot Nothing AndAlso TypeOf (Me.Parent) Is ucSensorPanel Then
            BorderColor = Color.Gray
        End If
    End Sub

    Private Sub LTGauge_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Errors during drawing are swallowed so that a failed paint does not propagate out of the
        ' Paint event.
        Try
            DrawGauge()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fixes the control at 75 pixels high and 75*Mode pixels wide, then replaces the back buffer
    ''' at the new size and disposes the old one first. CheckForData calls this through Invoke
    ''' before every redraw.
    ''' </summary>
    Private Sub SetSize()
        Try
            ' Also a container that docks the gauge keeps to this size (else it and this Resize handler set the size back and forth).
            Me.MaximumSize = New System.Drawing.Size(75 * m_Mode, 75)
            Me.Height = 75
            Me.Width = 75 * m_Mode
            If Savedbmp IsNot Nothing Then Savedbmp.Dispose()
            Savedbmp = New Bitmap(Me.Width, Me.Height, PixelFormat.Format32bppRgb)
        Catch
        End Try
    End Sub

    Private Sub LTGauge_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetSize()
    End Sub


    ''' <summary>
    ''' Inserts a filter into a query before its trailing clauses. It takes the last position of
    ''' each of " group by ", " having ", " order by " and " limit ", then splits the query at the
    ''' earliest of those positions. For example, "select count(*) from tickets where open=1 order
    ''' by id" with filter " tickets.clientid in (1,2)" becomes "...where open=1 and
    ''' tickets.clientid in (1,2) order by id". Without " where " in the head, " where " plus the
    ''' filter is inserted instead.
    ''' </summary>
    Private Shared Function ApplyUserFilter(ByVal sql As String, ByVal filter As String) As String
        Dim orderPos As Integer = -1
        For Each clause As String In New String() {" group by ", " having ", " order by ", " limit "}
            Dim p As Integer = sql.ToLowerInvariant.LastIndexOf(clause)
            If p >= 0 AndAlso (orderPos < 0 OrElse p < orderPos) Then orderPos = p
        Next
        Dim head As String = sql
        Dim tail As String = ""
        If orderPos >= 0 Then
            head = sql.Substring(0, orderPos)
            tail = sql.Substring(orderPos)
        End If
        If head.ToLowerInvariant.Contains(" where ") Then
            Return head & " and " & filter & tail
        End If
        Return head & " where " & filter & tail
    End Function

    ''' <summary>
    ''' Case-insensitive whole-word match anywhere in the text, so a column or literal with the same
    ''' word also counts. Because of the word boundary, "users" does not match "usersec" and
    ''' "clients" does not match "clientid".
    ''' </summary>
    Private Shared Function HasTable(ByVal sql As String, ByVal table As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(sql, "\b" & table & "\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' The permission filter of a gauge query: a condition for each permission table the query
    ''' names, joined with "and".
    ''' </summary>
    Private Shared Function UserFilterFor(ByVal sql As String) As String
        ' Conditions are joined with " and" once the filter already has text. The UserSec
        ' condition comes first and carries no leading space.
        Dim m_UserFilter As String = ""
        If HasTable(sql, "usersec") Then
            m_UserFilter += "UserSec.UserID=" & g_Permissions.User.UserID
        End If
        If HasTable(sql, "clients") Then
            m_UserFilter += If(m_UserFilter.Trim <> "", " and", "") & " clients.clientid in (" & g_Permissions.ClientList & ")"
        End If
        If HasTable(sql, "timeslips") Then
            m_UserFilter += If(m_UserFilter.Trim <> "", " and", "") & " timeslips.clientid in (" & g_Permissions.ClientList & ")"
        End If
        If HasTable(sql, "tickets") Then
            m_UserFilter += If(m_UserFilter.Trim <> "", " and", "") & " tickets.clientid in (" & g_Permissions.ClientList & ")"
        End If
        If HasTable(sql, "documents") Then
            m_UserFilter += If(m_UserFilter.Trim <> "", " and", "") & " documents.clientid in (" & g_Permissions.ClientList & ")"
        End If
        If HasTable(sql, "locations") Then
            m_UserFilter += If(m_UserFilter.Trim <> "", " and", "") & " locations.locationid in (" & g_Permissions.LocationList & ")"
        End If
        ' These tables add only a space. Because the later checks use Trim, that space neither
        ' adds a condition nor triggers a joining " and".
        If HasTable(sql, "users") OrElse HasTable(sql, "mastergroups") OrElse HasTable(sql, "links") Then
            m_UserFilter += " "
        End If
        If HasTable(sql, "computers") Then
            m_UserFilter += If(m_UserFilter.Trim <> "", " and", "") & " computers.computerid in (" & g_Permissions.ComputerList & ")"
        End If
        Return m_UserFilter
    End Function

    ''' <summary>
    ''' The timer callback runs on a thread-pool thread. It queries the X and then the Y source,
    ''' updates values, maxima and alarm colors, then redraws through Invoke on the UI thread and
    ''' reschedules itself.
    ''' </summary>
    Private Sub CheckForData(ByVal state As Object)

        ' Returning here skips the Change calls, so the timer's periodic schedule keeps firing,
        ' and a hidden gauge is simply checked again one interval later.
        If Not Me.Visible Then Return

        Try
            Dim st As TimerState = CType(state, TimerState)
            If st Is Nothing Then Return

            ' The timer is paused first so that a slow query cannot overlap with the next
            ' callback. If pausing fails, this run is abandoned.
            Try
                If st.tmr IsNot Nothing Then
                    st.tmr.Change(-1, -1)
                End If
            Catch
                Return
            End Try


            ' While the shared database object is busy, the query is retried after 500
            ' milliseconds instead of waiting a full interval.
            If objdb.Busy Then
                st.tmr.Change(500, m_UpdateInterval)
                Return
            End If

            st.Executing = True
            m_TimerStarted = True

            If m_DataXSQL IsNot Nothing AndAlso m_DataXSQL.Trim <> "" Then
                Try
                    Dim m_UserFilter As String = UserFilterFor(m_DataXSQL)
                    ' When the filter is empty or only a space, the query is run as is, apart from
                    ' the appended space.
                    Dim xSql As String = m_DataXSQL & m_UserFilter
                    If m_UserFilter.Trim <> "" Then
                        xSql = ApplyUserFilter(m_DataXSQL, m_UserFilter)
                    End If

                    Using ds As DataSet = objdb.ExecuteDataTable(xSql)

                        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                            ' Only the first row is used, because every path through the loop body
                            ' ends in Exit For.
                            For Each row As DataRow In ds.Tables(0).Rows

                                If m_Type = Types.Graph Or m_Type = Types.Histogram Then
                                    For i As Integer = UBound(m_ValuesX) To 1 Step -1
                                        m_ValuesX(i) = m_ValuesX(i - 1)
                                    Next
                                End If

                                ' In differential mode the maximum is the larger of the current
                                ' and previous increase, which sets the scale from the last two
                                ' intervals. The first row after a baseline reset only records
                                ' m_LastX.
                                If m_Differental Then
                                    If m_LastX > 0 Then
                                        m_ValuesX(0) = (CType(row(m_XFieldPos), Long) \ Math.Max(m_ScaleDivisor, 1) - m_LastX)
                                        m_MaxX = Math.Max(m_ValuesX(0), m_ValuesX(1))
                                    End If
                                    m_LastX = CType(row(m_XFieldPos), Long) \ Math.Max(m_ScaleDivisor, 1)
                                Else

                                    m_ValuesX(0) = CType(row(m_XFieldPos), Long) \ Math.Max(m_ScaleDivisor, 1)
                                    ' For single-value types, slot 1 keeps the highest value seen
                                    ' so far, because these types do not shift their history.
                                    If Not m_Type = Types.Graph And Not m_Type = Types.Histogram Then
                                        m_ValuesX(1) = Math.Max(m_ValuesX(0), m_ValuesX(1))
                                    End If
                                    ' With more than one column, the maximum is read from the
                                    ' XMaxFieldPos column unless FixedMax is set. With a single
                                    ' column, the maximum only grows to the value.
                                    If row.Table.Columns.Count > 1 Then
                                        If Not m_FixedMax Then m_MaxX = CType(row(m_XMaxFieldPos), Long) \ Math.Max(m_ScaleDivisor, 1)
                                    Else
                                        m_MaxX = Math.Max(m_MaxX, m_ValuesX(0))
                                    End If
                                End If
                                ' The original color is restored before the check, so an alarm
                                ' tint lasts only while the condition still holds.
                                m_SensorXColor = m_OrigSensorXColor

                                If Not m_AlarmEnabled Then Exit For
                                ' The value is compared as a percentage of the maximum. With a
                                ' maximum of 200, a value of 30 gives 15%, which is below a
                                ' threshold of 20 and raises the alarm.
                                If m_Alarm > ((m_ValuesX(0)) / m_MaxX * 100) Then
                                    m_SensorXColor = m_SensorAlarmColor
                                    Select Case m_AlarmAction
                                        ' FlashScreen and SendEmail both run FlashMe, marshalled
                                        ' onto the parent form's thread, because this code runs on
                                        ' a timer thread.
                                        Case AlertActions.FlashScreen, AlertActions.SendEmail
                                            Dim flashDelegate As New FlashMeDelegate(AddressOf FlashMe)
                                            Me.ParentForm.Invoke(flashDelegate, Me.ParentForm)
                                        Case AlertActions.PlaySound
                                            LibWrap.Beep(750, 1000)
                                    End Select
                                End If
                                Exit For
                            Next
                        End If

                    End Using

                Catch ex As Exception
                    LogEvent(String.Format("CheckForData error. Ex: {0}", ex.Message))
                End Try
            End If
            ' The same steps as the X side, applied to the Y query. Here the maximum from the
            ' second column is always taken, regardless of FixedMax.
            If m_DataYSQL <> "" Then
                Try
                    Dim m_UserFilter As String = UserFilterFor(m_DataYSQL)
                    Dim ySql As String = m_DataYSQL & m_UserFilter
                    If m_UserFilter.Trim <> "" Then
                        ySql = ApplyUserFilter(m_DataYSQL, m_UserFilter)
                    End If

                    Dim YDs As DataSet = objdb.ExecuteDataTable(ySql)

                    If YDs IsNot Nothing AndAlso YDs.Tables(0).Rows.Count > 0 Then
                        For Each row As DataRow In YDs.Tables(0).Rows

                            If m_Type = Types.Graph Or m_Type = Types.Histogram Then
                                For i As Integer = UBound(m_ValuesY) To 1 Step -1
                                    m_ValuesY(i) = m_ValuesY(i - 1)
                                Next
                            End If
                            If m_Differental Then
                                If m_LastY > 0 Then
                                    m_ValuesY(0) = (CType(row(m_YFieldPos), Long) \ Math.Max(m_ScaleDivisor, 1) - m_LastY)
                                    m_MaxY = Math.Max(m_ValuesY(0), m_ValuesY(1))
                                End If
                                m_LastY = CType(row(m_YFieldPos), Long) \ Math.Max(m_ScaleDivisor, 1)
                            Else

                                m_ValuesY(0) = CType(row(m_YFieldPos), Long) \ Math.Max(m_ScaleDivisor, 1)
                                If Not m_Type = Types.Graph And Not m_Type = Types.Histogram Then
                                    m_ValuesY(1) = Math.Max(m_ValuesY(0), m_ValuesY(1))
                                End If
                                If row.Table.Columns.Count > 1 Then
                                    m_MaxY = CType(row(m_YMaxFieldPos), Long) \ Math.Max(m_ScaleDivisor, 1)
                                Else
                                    m_MaxY = Math.Max(m_MaxY, m_ValuesY(0))
                                End If
                            End If
                            m_SensorYColor = m_OrigSensorYColor

                            If Not m_AlarmEnabled Then Exit For

                            If m_Alarm > ((m_ValuesY(0)) / m_MaxY * 100) Then
                                m_SensorYColor = m_SensorAlarmColor
                                Select Case m_AlarmAction
                                    ' The Y side flashes the parent window directly, with a count
                                    ' of ten and no FlashMe call. SendEmail has no case here, so
                                    ' it takes no action.
                                    Case AlertActions.FlashScreen
                                        Dim info As FlashWInfo = Nothing
                                        info.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(info)
                                        info.hwnd = Me.ParentForm.Handle
                                        info.dwFlags = &H3
                                        info.uCount = 10
                                        info.dwTimeout = 0
                                        LibWrap.FlashWindowEx(info)
                                        info = Nothing
                                    Case AlertActions.PlaySound
                                        LibWrap.Beep(750, 300)
                                End Select
                            End If
                            Exit For
                        Next
                    End If
                    Try
                        YDs.Dispose()
                    Catch
                    End Try
                    YDs = Nothing

                Catch ex As Exception
                    LogEvent(String.Format("CheckForData error. Ex: {0}", ex.Message))
                End Try
            End If
            ' Resizing and drawing touch the control and its bitmap, so both are marshalled to the
            ' UI thread, and Invoke blocks until each one completes.
            Me.Invoke(New MethodInvoker(Sub() SetSize()))
            Me.Invoke(New MethodInvoker(Sub() DrawGauge()))
            ' Shutdown is set by StopThread while the query was running. In that case the timer
            ' stays disabled and the gauge is marked as stopped.
            If st.Shutdown Then
                m_TimerStarted = False
            Else
                st.tmr.Change(m_UpdateInterval, m_UpdateInterval)
            End If


            ' Cleared after rescheduling, so a StopThread that arrives during the redraw still
            ' takes the deferred shutdown path.
            st.Executing = False

        Catch ex As Exception
            LogEvent(String.Format("CheckForData error. Ex: {0}", ex.Message))
            ' The recovery path clears Executing and either honors a pending shutdown or restarts
            ' the timer, so one failed run does not stop all later polling.
            Dim est As TimerState = TryCast(state, TimerState)
            If est IsNot Nothing Then
                est.Executing = False
                If est.Shutdown Then
                    m_TimerStarted = False
                ElseIf est.tmr IsNot Nothing Then
                    Try
                        est.tmr.Change(m_UpdateInterval, m_UpdateInterval)
                    Catch
                    End Try
                End If
            End If
        End Try

    End Sub

#End Region

End Class
