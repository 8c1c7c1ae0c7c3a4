Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
''' <summary>
''' Hosts a set of LTGauge controls in one panel: it lays them out in rows, lets the user add, edit,
''' remove, dock and drag-reorder them, and saves them with BinaryFormatter. On Load the Sensors
''' list is filled either from the byte array given to the constructor (file name "BIN") or from a
''' saved file, falling back to GetRStream. Every gauge gets the same context menu and mouse
''' handlers, whichever way it is created. StartSensors and StopSensors run each gauge's thread
''' against the one shared db object. On Disposed the gauges are stopped and, outside BIN mode,
''' written back to the file; the order of Sensors is the layout order that PositionSensors,
''' FindSensor and SwapSensors all rely on.
''' </summary>
Public Class ucSensorPanel
    ''' <summary>
    ''' True only between a left mouse-down on a gauge and the matching mouse-up; while it is set,
    ''' MouseMove moves the Outline drag image.
    ''' </summary>
    Private DisplayMoveSensorBox As Boolean = False
    ''' <summary>
    ''' Mouse offset inside the gauge at the moment of the press. MouseMove subtracts it so Outline
    ''' keeps the same grab point under the cursor.
    ''' </summary>
    Private MoveSensorX As Integer = 0
    Private MoveSensorY As Integer = 0
    ''' <summary>
    ''' Index in Sensors of the gauge being dragged; SensorMouseUp swaps it with the drop target.
    ''' </summary>
    Private SensorHold As Integer
    ''' <summary>
    ''' Name of the file inside the parent folder of LocalUserAppDataPath. The value "BIN" switches
    ''' Load and Disposed to byte-array mode, where no file is used.
    ''' </summary>
    Private m_FileName As String = ""
    ''' <summary>
    ''' The one db object handed to every gauge's StartThread; it is closed on dispose.
    ''' </summary>
    Private m_DB As db = Nothing
    ''' <summary>
    ''' Index of the gauge that got the last single left click, or -1 for none. Together with
    ''' m_LastClickTime it detects a double click in SensorMouseUp.
    ''' </summary>
    Private m_LastClicked As Integer = -1
    Private m_LastClickTime As DateTime
    ''' <summary>
    ''' Only read by Load in BIN mode.
    ''' </summary>
    Private m_SensorData As Byte()
    ''' <summary>
    ''' Holds LTGauge items only; their order sets their order on screen.
    ''' </summary>
    Public Sensors As ArrayList


#Region "new"
    ''' <summary>
    ''' File mode: Load reads gauges from m_FileName, and Disposed writes them back to it.
    ''' </summary>
    Public Sub New(Optional ByVal filename As String = "Sensors.dat")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_FileName = filename
        Me.Sensors = New ArrayList
        m_DB = New db
    End Sub

    ''' <summary>
    ''' BIN mode: gauges come from Data on Load and are never written to disk. GetItemData is the
    ''' way to get them back out.
    ''' </summary>
    Public Sub New(ByVal Data As Byte())
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_FileName = "BIN"
        m_SensorData = Data
        Me.Sensors = New ArrayList
        m_DB = New db
    End Sub
#End Region

#Region "Destroy"
    Private Sub ucSensorPanel_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        ' Threads are stopped and the database closed before saving, so no gauge is polling while
        ' it is serialized or disposed.
        StopSensors()
        If Not (m_DB Is Nothing) Then m_DB.Close()
        m_DB = Nothing
        ' Paired with the getObjectBounds call made in Load.
        setObjectBounds(Me)
        If m_FileName = "BIN" Then

            ' In BIN mode the gauges are only released. Their state must be fetched with
            ' GetItemData before disposal, because Sensors is cleared further down.
            If Me.Sensors.Count > 0 Then

                For Each Sensor As LTGauge In Me.Sensors

                    Sensor.StopThread()
                    Sensor.Dispose()

                Next
            End If

        Else

            If Me.Sensors.Count > 0 Then
                Dim g As LTGauge
                Dim temp As String = ""

                Dim myBinaryFormatter As BinaryFormatter
                Try
                    ' If the formatter cannot be created, the handler returns at once, before any
                    ' file is opened.
                    myBinaryFormatter = New BinaryFormatter
                Catch
                    Exit Sub
                End Try

                ' The path is the text of LocalUserAppDataPath up to its last backslash, plus
                ' m_FileName. For example, ...\Local\Co\App\X gives ...\Local\Co\App\Sensors.dat,
                ' which is the same path LoadGaugueFromFile reads. FileMode.Create truncates any
                ' old file, so the file always holds exactly the current list.
                Dim myFileStream As New FileStream(Application.LocalUserAppDataPath.Substring(0, Application.LocalUserAppDataPath.LastIndexOf("\"c)) & "\" & m_FileName, FileMode.Create)


                ' Gauges are written one after another into a single stream in list order, which
                ' is why the loaders read in a loop until the end. A gauge that fails to serialize
                ' is silently left out of the file.
                For Each g In Me.Sensors
                    g.StopThread()
                    Try
                        myBinaryFormatter.Serialize(myFileStream, g)
                    Catch
                    End Try
                    g.Dispose()
                Next
                myFileStream.Close()
                myFileStream = Nothing
            End If
        End If

        ' Resets all panel state after saving, so nothing uses the list or the click tracking
        ' after disposal.
        m_FileName = Nothing

        If Not (Me.Sensors Is Nothing) Then
            Me.Sensors.Clear()
            Me.Sensors = Nothing
        End If

        m_LastClicked = 0
        m_LastClickTime = Nothing

    End Sub
#End Region

#Region "GetItemData"
    ''' <summary>
    ''' Returns Nothing when there are no gauges. Otherwise it returns every gauge serialized back
    ''' to back, the format that Load reads in BIN mode, so the result can be passed to New(Byte())
    ''' to rebuild the panel.
    ''' </summary>
    Public Function GetItemData() As Byte()
        GetItemData = Nothing
        If Me.Sensors.Count > 0 Then
            Dim myBinaryFormatter As New BinaryFormatter
            Dim myMemoryStream As New MemoryStream

            Dim sensor As LTGauge
            For Each sensor In Me.Sensors
                If TypeOf (sensor) Is LTGauge Then
                    Dim g As LTGauge = sensor

                    Try
                        ' A gauge that fails to serialize is skipped, and the others are still
                        ' returned.
                        myBinaryFormatter.Serialize(myMemoryStream, g)
                    Catch
                    End Try
                End If
            Next

            ' ToArray is taken only after every write, so the array holds all serialized gauges.
            GetItemData = myMemoryStream.ToArray
            myMemoryStream.Close()
            myMemoryStream = Nothing
            myBinaryFormatter = Nothing
        End If
    End Function
#End Region

#Region "Form_load--------------------"
    Private Sub ucSensorPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Paired with setObjectBounds in the Disposed handler.
        getObjectBounds(Me)
        If (m_FileName = "BIN") Then

            Try
                Dim NewSensor As LTGauge

                Using f As New MemoryStream(m_SensorData)
                    Dim myBinaryFormatter As New BinaryFormatter
                    ' Reads until fewer than two bytes remain. An empty array has Length 0, and 0
                    ' < -1 is false, so nothing is loaded.
                    While f.Position < f.Length - 1

                        Try
                            ' A gauge that fails to deserialize is logged, and the loop goes on to
                            ' try the next one.
                            NewSensor = myBinaryFormatter.Deserialize(f)
                            ' Same wiring as in AddSensor and LoadGaugueFromFile, so menus,
                            ' dragging and double-click act the same on every gauge.
                            NewSensor.ContextMenu = Me.SensorMenu
                            AddHandler NewSensor.MouseDown, AddressOf SensorMouseDown
                            AddHandler NewSensor.MouseUp, AddressOf SensorMouseUp
                            AddHandler NewSensor.MouseMove, AddressOf ucSensorPanel_MouseMove
                            AddHandler NewSensor.DoubleClick, AddressOf Sensor_DoubleClick
                            Me.Controls.Add(NewSensor)
                            Me.Sensors.Add(NewSensor)
                        Catch ex As Exception
                            LogEvent(String.Format("Error loading Gauge Data. Ex: {0}", ex.Message))
                        End Try
                    End While
                    f.Close()
                    myBinaryFormatter = Nothing
                End Using
                NewSensor = Nothing
            Catch ex As Exception
                ' Catches failures outside the per-gauge loop; for example, m_SensorData being
                ' Nothing makes the MemoryStream constructor throw.
                LogEvent(String.Format("Error loading Sensor Panel"))
            End Try

        Else
            ' Tries the user's saved file first. If that gives False, the original set from
            ' GetRStream is loaded instead.
            If Not LoadGaugueFromFile(False) Then
                LoadGaugueFromFile(True)
            End If
        End If

        ' Both load paths end here, so gauges are placed even when none were loaded.
        PositionSensors()

    End Sub
    ''' <summary>
    ''' Returns True only after reading the whole stream. It returns False when a saved gauge has no
    ''' SQL, when a gauge fails to deserialize, or, through the default return value, when the outer
    ''' Catch runs.
    ''' </summary>
    Private Function LoadGaugueFromFile(loadOriginal As Boolean) As Boolean
        Dim f As Stream = Nothing
        Dim NewSensor As LTGauge
        Dim temp As String = ""
        Dim myBinaryFormatter As New BinaryFormatter
        Try
            ' The saved file is used only when loadOriginal is False and the file exists. In every
            ' other case the stream comes from GetRStream(m_FileName).
            If Not loadOriginal AndAlso File.Exists(Application.LocalUserAppDataPath.Substring(0, Application.LocalUserAppDataPath.LastIndexOf("\"c)) & "\" & m_FileName) Then
                f = New FileStream(Application.LocalUserAppDataPath.Substring(0, Application.LocalUserAppDataPath.LastIndexOf("\"c)) & "\" & m_FileName, FileMode.Open)
            Else
                f = GetRStream(m_FileName)
            End If

            While f.Position < f.Length - 1
                Try
                    NewSensor = myBinaryFormatter.Deserialize(f)
                    ' A saved gauge with both SQL strings empty marks the whole saved file as
                    ' unusable. Every gauge loaded so far is removed and disposed, and False makes
                    ' Load fall back to the originals. Original gauges are never checked this way.
                    If Not loadOriginal AndAlso NewSensor.DataXSQL = "" AndAlso NewSensor.DataYSQL = "" Then
                        For Each s As LTGauge In Me.Sensors
                            Me.Controls.Remove(s)
                            s.Dispose()
                        Next
                        Me.Sensors.Clear()
                        f.Close()
                        Return False
                    End If
                    NewSensor.ContextMenu = Me.SensorMenu
                    AddHandler NewSensor.MouseDown, AddressOf SensorMouseDown
                    AddHandler NewSensor.MouseUp, AddressOf SensorMouseUp
                    AddHandler NewSensor.MouseMove, AddressOf ucSensorPanel_MouseMove
                    AddHandler NewSensor.DoubleClick, AddressOf Sensor_DoubleClick
                    Me.Controls.Add(NewSensor)
                    Me.Sensors.Add(NewSensor)
                Catch ex As Exception
                    f.Close()
                    Return False
                End Try
            End While
            LoadGaugueFromFile = True
        Catch
            Sensors.Clear()
            Me.Controls.Clear()

            Dim path As String = String.Empty
            Try
                path = Application.LocalUserAppDataPath.Substring(0, Application.LocalUserAppDataPath.LastIndexOf("\"c)) & "\" & m_FileName

                If IO.File.Exists(path) Then
                    IO.File.Delete(path)
                End If
            Catch ex As Exception
                LogEvent(String.Format("Error deleting file at {0}. Ex: {1}", path, ex.Message))
            End Try
        End Try

        ' Closes the stream on both the success path and the failure path; Close inside the loop
        ' has already run on the early returns.
        If Not (f Is Nothing) Then
            f.Close()
            f.Dispose()
            f = Nothing
        End If
        temp = Nothing
        myBinaryFormatter = Nothing
        NewSensor = Nothing
    End Function
#End Region

#Region "Form_Resize"
    Private Sub ucSensorPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Rows are reflowed so gauges wrap to the new width.
        PositionSensors()
    End Sub

#End Region

#Region "File--------------------------"
    ''' <summary>
    ''' Changing FileName after Load does not reload anything. It only changes where Disposed
    ''' writes, and whether the "BIN" checks match.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value

        End Set
    End Property

#End Region

#Region "Start/Stop Sensors"
    ''' <summary>
    ''' Starts a gauge's thread only if it is not already running and has at least one SQL string.
    ''' Gauges with no query stay idle. It is called again after adding a gauge and after editing
    ''' one.
    ''' </summary>
    Public Sub StartSensors()
        Try

            Dim i As Integer
            Dim TempSensor As LTGauge
            For i = 0 To Me.Sensors.Count - 1
                ' make sure that if we are restarted we do not create a new thread
                ' if the original never ended, even though the user now wants a thread going again.
                TempSensor = Me.Sensors(i)
                Try
                    If Not TempSensor.ISRunning AndAlso (TempSensor.DataXSQL <> "" Or TempSensor.DataYSQL <> "") Then
                        ' Every gauge receives the same m_DB instance.
                        TempSensor.StartThread(m_DB)
                    End If
                Catch ex As Exception
                    ' One gauge failing to start is logged and does not stop the others.
                    LogEvent(String.Format("Error starting Gauge. Ex: {0}", ex.Message))
                End Try

            Next
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Only running threads are stopped, and any error ends the loop silently.
    ''' </summary>
    Public Sub StopSensors()
        Try

            Dim i As Integer
            Dim TempSensor As LTGauge
            For i = 0 To Me.Sensors.Count - 1
                ' make sure that we only kill what is around to be killed
                TempSensor = CType(Me.Sensors(i), LTGauge)
                If TempSensor.ISRunning Then
                    TempSensor.StopThread()

                End If

            Next
        Catch

        End Try
    End Sub
#End Region

#Region "Public Event"
    ''' <summary>
    ''' Raised for a gauge's double-click, with the gauge as sender.
    ''' </summary>
    Public Event GaugeDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    ' A gauge's double-click is handed on to GaugeDoubleClick (the main window opens its data view).
    Private Sub Sensor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent GaugeDoubleClick(sender, e)
    End Sub
#End Region

#Region "Sensors / interface"
    ''' <summary>
    ''' Flow layout: gauges are placed left to right and wrap when the next one would cross the
    ''' right edge. Rows are always 75 pixels apart, whatever the gauge height. With a width of 500
    ''' and three gauges 200 wide: x=0, x=200, then 400+200&gt;500 wraps the third to (0,75). A
    ''' gauge wider than the panel wraps even at x=0, so it starts one row lower.
    ''' </summary>
    Private Sub PositionSensors()

        If Not (Me.Sensors Is Nothing) Then
            Dim x As Integer = 0
            Dim y As Integer = 0
            Dim s As LTGauge

            If Me.Sensors.Count > 0 Then
                For Each s In Me.Sensors
                    If (x >= Me.Width) OrElse ((x + s.Width) > Me.Width) Then x = 0 : y += 75
                    s.Location = New Point(x, y)
                    x += s.Width
                Next
            End If

            s = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Swaps only the list entries. On screen the gauges move when PositionSensors is called next.
    ''' </summary>
    Private Sub SwapSensors(ByVal X As Integer, ByVal Y As Integer)
        Dim temp As LTGauge
        temp = Me.Sensors(X)
        Me.Sensors(X) = Me.Sensors(Y)
        Me.Sensors(Y) = temp
        temp = Nothing
    End Sub

    ''' <summary>
    ''' Walks the same row layout as PositionSensors, using a 7-pixel right margin, and returns the
    ''' index of the gauge whose cell strictly contains (x, y). It returns 0 when no cell matches.
    ''' </summary>
    Private Function FindSensor(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim idx As Integer
        Dim thisX As Integer
        Dim thisY As Integer

        FindSensor = 0
        ' find the sensor that the mouse was over
        Try

            Dim e As LTGauge
            For idx = 0 To Me.Sensors.Count - 1
                e = Me.Sensors(idx)
                ' The wrap check is done both before and after the hit test, so the cell tested is
                ' where the next row would start.
                If (thisX >= Me.Width - 7) OrElse ((thisX + e.Width) > Me.Width - 7) Then thisX = 0 : thisY = thisY + 75 ' Move to the next row
                If (thisX < x) And ((thisX + e.Width) > x) And (thisY < y) And ((thisY + 75) > y) Then

                    Return idx
                End If
                If (thisX >= Me.Width - 7) OrElse ((thisX + e.Width) > Me.Width - 7) Then thisX = 0 : thisY = thisY + 75 ' Move to the next row
                thisX = thisX + e.Width
            Next
        Catch

        End Try
    End Function

    ''' <summary>
    ''' Opens the property dialog with defaults, and only on OK builds a gauge, wires it like a
    ''' loaded one, lays out the panel and starts it.
    ''' </summary>
    Private Sub AddSensor()
        Dim TempSensor As LTGauge
        Dim ThisForm As New frmSensorProp(0)
        ThisForm.chkWizard.Checked = True
        ThisForm.tfooter.Text = ""
        ThisForm.theader.Text = ""
        ' The interval is entered in minutes. 300 becomes 300 * 60000 = 18,000,000 ms when the
        ' gauge is built.
        ThisForm.tInterval.Text = "300"
        ThisForm.tScaleDiv.Text = "1"
        ThisForm.tScaleInd.Text = ""
        ThisForm.txfp.Text = "0"
        ThisForm.tyfp.Text = "0"
        ThisForm.txmfp.Text = "1"
        ThisForm.tymfp.Text = "1"
        ThisForm.txsql.Text = ""
        ThisForm.tysql.Text = ""
        ThisForm.chkShowAlarm.Checked = False
        ThisForm.chkAlarmEnabled.Checked = False
        ThisForm.chkDiff.Checked = False

        ' Each item is a name and an ID joined by Chr(0). The "No Dataview" entry carries ID 0.
        ThisForm.cbxDataview.Items.Add("No Dataview" & Chr(0) & "0")
        ThisForm.cbxDataview.Items.AddRange(objCache.GetList(objCache.RSDataViews.Tables(0).Select, "Name", "DataViewID", "", Chr(0)))
        ThisForm.cbxAlarmAction.SelectedIndex = 0

        If ThisForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' Combo indices are 0-based, while the type, mode and alarm-action values stored on
            ' the gauge start at 1, hence the +1. CInt throws if the interval text is not numeric.
            TempSensor = New LTGauge(1, 1, ThisForm.cbxType.SelectedIndex + 1, ThisForm.cbxMode.SelectedIndex + 1, ThisForm.theader.Text, ThisForm.tfooter.Text, ThisForm.txfp.Text, ThisForm.txmfp.Text, ThisForm.tyfp.Text, ThisForm.tymfp.Text, ThisForm.tAlarm.Text, ThisForm.chkShowAlarm.Checked, ThisForm.chkAlarmEnabled.Checked, ThisForm.cbxAlarmAction.SelectedIndex + 1, ThisForm.tAlarmString.Text, ThisForm.tScaleDiv.Text, ThisForm.tScaleInd.Text, CInt(ThisForm.tInterval.Text) * 60000, ThisForm.chkDiff.Checked, ThisForm.txsql.Text, ThisForm.tysql.Text, ThisForm.lblAlarmColor.FillColor, ThisForm.lblXColor.FillColor, ThisForm.lblYColor.FillColor, GetIDFromCombo(ThisForm.cbxDataview))
            TempSensor.ContextMenu = Me.SensorMenu
            AddHandler TempSensor.MouseDown, AddressOf SensorMouseDown
            AddHandler TempSensor.MouseUp, AddressOf SensorMouseUp
            AddHandler TempSensor.MouseMove, AddressOf ucSensorPanel_MouseMove
            AddHandler TempSensor.DoubleClick, AddressOf Sensor_DoubleClick
            Me.Controls.Add(TempSensor)
            Me.Sensors.Add(TempSensor)
            PositionSensors()
            StartSensors()
        End If
        ThisForm.Dispose()
    End Sub
    ''' <summary>
    ''' Dispatches on the menu item's Text, so renaming a caption silently disables its action.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, MenuItem2.Click, MenuItem5.Click, MenuItem6.Click, MenuItem4.Click, MenuItem9.Click, MenuItem10.Click, MenuItem11.Click, MenuItem12.Click, MenuItem13.Click, MenuItem15.Click
        Dim mi As System.Windows.Forms.MenuItem = sender

        Select Case mi.Text
            Case "Add Sensor"
                AddSensor()
            Case "Remove Sensor"
                ' Gauge actions need the menu to have been opened on a gauge, which is found
                ' through SourceControl.
                If TypeOf (mi.GetContextMenu.SourceControl) Is LTGauge Then
                    Dim TempSensor As LTGauge = CType(mi.GetContextMenu.SourceControl, LTGauge) ' Save pointer to old one
                    ' The gauge is taken out of the list and the control tree before its thread is
                    ' stopped and it is disposed, so layout and saving no longer see it.
                    Me.Sensors.Remove(TempSensor) ' de-reference
                    Me.Controls.Remove(TempSensor) ' Remove from tree
                    TempSensor.StopThread()
                    TempSensor.Dispose()

                    PositionSensors()

                End If
            Case "Wide"
                If TypeOf (mi.GetContextMenu.SourceControl) Is LTGauge Then
                    Dim TempSensor As LTGauge = CType(mi.GetContextMenu.SourceControl, LTGauge)
                    TempSensor.Mode = LTGauge.Modes.Wide
                    PositionSensors()
                End If
            Case "Normal"
                If TypeOf (mi.GetContextMenu.SourceControl) Is LTGauge Then
                    Dim TempSensor As LTGauge = CType(mi.GetContextMenu.SourceControl, LTGauge)
                    TempSensor.Mode = LTGauge.Modes.Normal
                    PositionSensors()
                End If
            Case "Properties"
                If TypeOf (mi.GetContextMenu.SourceControl) Is LTGauge Then
                    Dim ThisSensor As LTGauge = CType(mi.GetContextMenu.SourceControl, LTGauge) ' Save pointer to old one
                    ' The thread is stopped while the dialog is open. StartSensors below runs
                    ' whether the user chose OK or Cancel.
                    ThisSensor.StopThread()
                    Dim ThisForm As New frmSensorProp(ThisSensor.DataViewID)
                    Try
                        ' Subtracting 1 maps the stored values to combo indices; Math.Max turns a
                        ' stored 0 into index 0 rather than -1.
                        ThisForm.cbxAlarmAction.SelectedIndex = Math.Max(ThisSensor.AlarmAction - 1, 0)
                        ThisForm.cbxType.SelectedIndex = Math.Max(ThisSensor.Type - 1, 0)
                        ThisForm.cbxMode.SelectedIndex = Math.Max(ThisSensor.Mode - 1, 0)
                    Catch
                    End Try

                    ThisForm.tAlarm.Text = ThisSensor.Alarm
                    ThisForm.tAlarmString.Text = ThisSensor.AlarmString
                    ThisForm.tfooter.Text = ThisSensor.Footer
                    ThisForm.theader.Text = ThisSensor.Title
                    ' Integer division turns milliseconds back into minutes: 18,000,000 \ 60000 =
                    ' 300.
                    ThisForm.tInterval.Text = ThisSensor.UpdateInterval \ 60000
                    ThisForm.tScaleDiv.Text = ThisSensor.ScaleDivisor
                    ThisForm.tScaleInd.Text = ThisSensor.ScaleIndicator
                    ThisForm.txfp.Text = ThisSensor.XFieldPos
                    ThisForm.tyfp.Text = ThisSensor.YFieldPos
                    ThisForm.txmfp.Text = ThisSensor.XMaxFieldPos
                    ThisForm.tymfp.Text = ThisSensor.YMaxFieldPos
                    ThisForm.txsql.Text = ThisSensor.DataXSQL
                    ThisForm.tysql.Text = ThisSensor.DataYSQL
                    ThisForm.chkShowAlarm.Checked = ThisSensor.ShowAlarm
                    ThisForm.chkAlarmEnabled.Checked = ThisSensor.AlarmEnabled
                    ThisForm.chkDiff.Checked = ThisSensor.Differental
                    ThisForm.lblAlarmColor.FillColor = ThisSensor.SensorAlarmColor
                    ThisForm.lblXColor.FillColor = ThisSensor.SensorXColor
                    ThisForm.lblYColor.FillColor = ThisSensor.SensorYColor

                    ThisForm.cbxDataview.Items.Add("No Dataview" & Chr(0) & "0")
                    ' The query builds items as "Folder\Name" + CHAR(0) + ID, the same name/ID
                    ' form as the "No Dataview" entry.
                    ThisForm.cbxDataview.Items.AddRange(objdbfrm.GetValues("select convert(concat(dataviewfolders.`Name`,'\\',dataviews.`Name`,CHAR(0),`DataViewID`) using latin1) from dataviews join dataviewfolders using (FolderID) order by dataviewfolders.Name, dataviews.Name").ToArray)
                    ThisForm.cbxDataview.SelectedIndex = FindInCombo(ThisForm.cbxDataview, ThisSensor.DataViewID, 0)

                    ' Should we update this object!
                    If ThisForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        ThisSensor.Alarm = ThisForm.tAlarm.Text
                        ThisSensor.AlarmString = ThisForm.tAlarmString.Text
                        ThisSensor.Footer = ThisForm.tfooter.Text
                        ThisSensor.Title = ThisForm.theader.Text
                        ' Minutes are turned back into milliseconds; CInt throws on non-numeric
                        ' text.
                        ThisSensor.UpdateInterval = CInt(ThisForm.tInterval.Text) * 60000
                        ThisSensor.ScaleIndicator = ThisForm.tScaleInd.Text
                        ThisSensor.ScaleDivisor = ThisForm.tScaleDiv.Text
                        ThisSensor.XFieldPos = ThisForm.txfp.Text
                        ThisSensor.YFieldPos = ThisForm.tyfp.Text
                        ThisSensor.XMaxFieldPos = ThisForm.txmfp.Text
                        ThisSensor.YMaxFieldPos = ThisForm.tymfp.Text
                        ThisSensor.DataXSQL = ThisForm.txsql.Text
                        ThisSensor.DataYSQL = ThisForm.tysql.Text
                        ThisSensor.AlarmAction = ThisForm.cbxAlarmAction.SelectedIndex + 1
                        ThisSensor.Type = ThisForm.cbxType.SelectedIndex + 1
                        ThisSensor.Mode = ThisForm.cbxMode.SelectedIndex + 1
                        ThisSensor.ShowAlarm = ThisForm.chkShowAlarm.Checked
                        ThisSensor.AlarmEnabled = ThisForm.chkAlarmEnabled.Checked
                        ThisSensor.Differental = ThisForm.chkDiff.Checked
                        ThisSensor.SensorAlarmColor = ThisForm.lblAlarmColor.FillColor
                        ThisSensor.SensorXColor = ThisForm.lblXColor.FillColor
                        ThisSensor.SensorYColor = ThisForm.lblYColor.FillColor
                        ThisSensor.DataViewID = GetIDFromCombo(ThisForm.cbxDataview)
                        ' Layout is redone because a new mode can change the gauge's width.
                        PositionSensors()
                    End If
                    StartSensors()
                    ThisForm.Dispose()
                End If
            Case "None"
                ' Docking items act on the panel itself, not on a gauge.
                Me.Dock = DockStyle.None
            Case "Top"
                Me.Dock = DockStyle.Top
            Case "Bottom"
                Me.Dock = DockStyle.Bottom
            Case "Left"
                Me.Dock = DockStyle.Left
            Case "Right"
                Me.Dock = DockStyle.Right
            Case "Dock MDI"
        End Select
    End Sub

    ''' <summary>
    ''' On a left press it copies the gauge's window into a bitmap with GDI and shows that image in
    ''' Outline as a drag image above the gauge. A right press does nothing here, so the context
    ''' menu handles it.
    ''' </summary>
    Private Sub SensorMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim TheSensor As LTGauge
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right

            Case Windows.Forms.MouseButtons.Left
                Try
                    TheSensor = CType(sender, LTGauge)

                    Dim width As Integer = TheSensor.Width
                    Dim height As Integer = TheSensor.Height
                    Dim hDC As IntPtr = LibWrap.GetWindowDC(TheSensor.Handle)
                    Dim hMemoryDC As IntPtr = LibWrap.CreateCompatibleDC(hDC)
                    Dim hBitmap As IntPtr = LibWrap.CreateCompatibleBitmap(hDC, width, height)
                    Dim hOld As IntPtr = LibWrap.SelectObject(hMemoryDC, hBitmap)
                    LibWrap.BitBlt(hMemoryDC, 0, 0, width, height, hDC, 0, 0, &HCC0020)
                    ' The old bitmap is put back into the memory DC before the DC is deleted.
                    ' hBitmap is deleted only after FromHbitmap has built the image from it.
                    LibWrap.SelectObject(hMemoryDC, hOld)
                    LibWrap.DeleteDC(hMemoryDC)
                    LibWrap.ReleaseDC(TheSensor.Handle, hDC)
                    Dim map As System.Drawing.Image = System.Drawing.Image.FromHbitmap(hBitmap)
                    LibWrap.DeleteObject(hBitmap)

                    ' Define the controls properties 

                    Outline.Height = height
                    Outline.Width = width
                    Outline.Location = CType(sender, LTGauge).Location
                    ' The previous drag image is disposed after being replaced, so repeated drags
                    ' do not leak images.
                    Dim oldImage As System.Drawing.Image = Outline.Image
                    Outline.Image = map
                    If Not (oldImage Is Nothing) Then oldImage.Dispose()
                    ' Store the movement values.
                    MoveSensorX = e.X
                    MoveSensorY = e.Y
                    ' Keep track of which control is moving
                    SensorHold = Me.Sensors.IndexOf(TheSensor)
                    ' Show the box and bring it to the top.
                    Outline.Visible = True
                    Outline.BringToFront()
                    DisplayMoveSensorBox = True

                    width = 0
                    height = 0
                    hDC = IntPtr.Zero
                    hMemoryDC = IntPtr.Zero
                    hBitmap = IntPtr.Zero
                    hOld = IntPtr.Zero
                    map = Nothing
                    TheSensor = Nothing

                Catch ex As Exception


                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Also handles MouseUp on Outline. The first gauge, in list order, whose bounds overlap
    ''' Outline is the drop target. Dropping on the pressed gauge counts as a click, and dropping on
    ''' another gauge swaps the two. For example, dragging index 2 onto index 0 swaps them, and then
    ''' both are moved by PositionSensors.
    ''' </summary>
    Private Sub SensorMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Outline.MouseUp
        Dim IntersectsWith As Boolean
        Dim Index As Integer = 0
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right

            Case Windows.Forms.MouseButtons.Left
                Try
                    IntersectsWith = False
                    Dim Sensor As LTGauge
                    For Each Sensor In Me.Sensors
                        If (Sensor.Bounds.IntersectsWith(Outline.Bounds)) Then
                            If (Sensor Is CType(sender, LTGauge)) Then
                                ' A second click on the same gauge within the system double-click
                                ' time opens its data view, but only if DataViewID > 0. The pair
                                ' is then reset, so a third click starts a new pair.
                                If (m_LastClicked > -1) AndAlso (DateTime.Now - m_LastClickTime).TotalMilliseconds <= SystemInformation.DoubleClickTime Then
                                    If (CType(Me.Sensors(m_LastClicked), LTGauge) Is CType(sender, LTGauge)) AndAlso (CType(Me.Sensors(m_LastClicked), LTGauge).DataViewID > 0) Then
                                        Outline.Visible = False
                                        objFrmMain.OpenWindow_DataView(CType(Me.Sensors(m_LastClicked), LTGauge).DataViewID, 0, 0, CType(Me.Sensors(m_LastClicked), LTGauge).AlarmString, "", False)
                                    End If
                                    m_LastClicked = -1
                                Else
                                    ' The first click is remembered by its list index together
                                    ' with its time.
                                    m_LastClicked = Me.Sensors.IndexOf(Sensor)
                                    m_LastClickTime = DateTime.Now
                                End If

                            Else
                                ' A drop on another gauge breaks any pending double-click.
                                m_LastClicked = -1
                                Index = Me.Sensors.IndexOf(Sensor)
                                IntersectsWith = True
                            End If
                            Exit For
                        End If
                    Next

                    ' If we are overlapping another window, we replace that window with the one the user clicked. 
                    If (IntersectsWith) Then
                        SwapSensors(Me.SensorHold, Index)

                    End If
                    ' Hide the border box.
                    DisplayMoveSensorBox = False
                    Outline.Visible = False
                    Outline.SendToBack()
                    If (IntersectsWith) Then
                        PositionSensors()
                    End If

                    IntersectsWith = False
                    Index = 0

                Catch ex As Exception
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' While dragging, Outline follows the mouse with the original grab offset. For a gauge at
    ''' (200,75) pressed at (10,20), a move to (50,30) puts Outline at (240,85). Moves over the
    ''' panel itself have a non-gauge sender and are ignored.
    ''' </summary>
    Private Sub ucSensorPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If DisplayMoveSensorBox Then
            ' Set the position of the control.
            If TypeOf (sender) Is LTGauge Then
                Dim aObj As LTGauge = sender
                Try
                    Outline.Location = New System.Drawing.Point( _
                      e.X + (aObj.Location.X - Me.MoveSensorX), _
                      e.Y + (aObj.Location.Y - Me.MoveSensorY))
                Catch ex As Exception

                End Try
            End If
        End If

    End Sub

#End Region

End Class
