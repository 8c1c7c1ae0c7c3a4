' Defines monitor records and the raw network probes of a monitoring service, and checks probe
' results against each monitor's expected value. MonitorDef splits its definition text into a
' comparer and a value, and can unpack a "PMI:" block that its own PackMonitorInformation builds;
' it exposes its fields through IRemoteMonitorConfiguration. MonitorTendingDataTracker keeps a
' window of recent samples with min, max and an exponentially smoothed value. GetTCPString and
' GetUDPString return either the response text or a status word ("Closed", "Timeout",
' "Connected"). CompareResult compares such a result with the expected value, after
' NormalizeMonitorValues has adjusted that value; it gets the normalizer from the
' testNormalizeMonitorValues property.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports EvvaLin.Interfaces
Imports System.ServiceProcess
Imports System.Threading
Imports System.Web
Imports EvvaLin.Framework
Imports EvvaLin.Library
Imports EvvaLin.Communications
Imports EvvaLin.Data

Module NetMonitor
#Region "Trending"
    ''' <summary>
    ''' AddDataPoint trims its queue to this size, so an eleventh sample pushes out the oldest one.
    ''' </summary>
    Private Const MaxNumberOfTrendingPoints As Integer = 10
    Private Const RequiredNumberOfTrendingPoints As Integer = 5
    Private Const RegistryValueMonitorTrending = "MonitorTrending"
    Private Const RegistryValueSmoothedValue = "Smoothed"
    Private Const RegistryValueMaxValue = "Max"
    Private Const RegistryValueMinValue = "Min"
    Private Const RegistryValueDataPointBase = "DataPoint"
    Private Const RegistryValueSampleDateBase = "SampleDate"

    Private Property _testNormalizeMonitorValues As NormalizeMonitorValues = Nothing

#End Region
    ''' <summary>
    ''' Use this object when unit testing.
    ''' </summary>
    Public Property testNormalizeMonitorValues() As NormalizeMonitorValues
        Get
            ' A first read, or a read after the setter stored Nothing, creates a default
            ' NormalizeMonitorValues. CompareResult therefore always gets an instance to call.
            If _testNormalizeMonitorValues Is Nothing Then
                _testNormalizeMonitorValues = New NormalizeMonitorValues
            End If
            Return _testNormalizeMonitorValues
        End Get
        Set(ByVal value As NormalizeMonitorValues)
            ' CheckCompareTypes is Overridable, so a test can store a subclass here and change how
            ' CompareResult normalizes expected values.
            _testNormalizeMonitorValues = value
        End Set
    End Property
    Public Class MonitorDef
        Implements IRemoteMonitorConfiguration


        ''' <summary>
        ''' Set only from packed field 4 in UnpackMonitorInformation. Any integer found there is
        ''' cast as is, so numbers outside 0 to 3 are kept without a named member.
        ''' </summary>
        Public Enum ValueToUseType
            SampleValue = 0
            SmoothedValue = 1
            DailyValue = 2
            DayOfWeekValue = 3
        End Enum


        ''' <summary>
        ''' GetStateText turns these values into text: 0 gives "Success", 1 gives "Error", 2 gives
        ''' "Warning". Any other CurrentState gives "N/A".
        ''' </summary>
        Public Const STATE_NORMAL As Integer = 0
        Public Const STATE_ERROR As Integer = 1
        Public Const STATE_WARNING As Integer = 2

        Public Address As String
        Public Port As Integer
        Public Action As modEnums.Actions
        Public DataIn As String
        Public DataOut As String
        Public Comparer As EvvaLinComparer.Comparers
        Public Name As String
        Public Interval As Integer
        Public LastScan As DateTime
        Public CurrentState As Integer
        Public DataCollector As Boolean
        Public AlertType As Integer
        Public FailCount As Integer
        Public Running As Boolean
        Public LastResult As String
        Public LastRetrievedData As String
        Public LastRetrievedDataTime As DateTime
        Public IsTest As Boolean
        Public SmoothingConstant As Double

        ''' <summary>
        ''' Flag to indicate the DataIn field is not a value 
        '''  but a JScript expression to be evaluated.
        ''' </summary>
        Public EvaluateExpression As Boolean

        Public TrackingDataLockObject As Object

        Public LastTrackingDataSave As DateTime

        Public DeviceId As Integer

        ''' <summary>
        ''' Created empty by the constructor, with one MonitorTendingDataTracker per integer key.
        ''' </summary>
        Public DataTrackingDictionary As Dictionary(Of Integer, MonitorTendingDataTracker)

        ''' <summary>
        ''' Used when evaluating monitors using JScript.
        ''' </summary>
        Public ValueToUse As ValueToUseType

        ''' <summary>
        ''' overrides for specific language text.
        ''' </summary>
        Public LanguageOverrides As Dictionary(Of String, String)

        ''' <summary>
        ''' A monitor from its definition (the agents/groupagents row): name, address and port,
        ''' action, interval, DataIn as "comparer value" (e.g. "eq 5"; a value that starts with
        ''' "PMI:" is unpacked, see PackMonitorInformation), DataOut, alert type, fail count,
        ''' whether it collects data, and the network device it checks.
        ''' </summary>
        Public Sub New(ByVal n As String, ByVal h As String, ByVal p As Integer, ByVal a As Integer, ByVal i As Integer,
                       ByVal din As String, ByVal dout As String, ByVal at As Integer, ByVal f As Integer,
                       ByVal dataCollector As Boolean, ByVal deviceId As Integer)
            Name = n
            Address = h
            Port = p
            Action = CType(a, modEnums.Actions)
            Interval = i
            DataOut = dout
            AlertType = at
            FailCount = f
            Me.DataCollector = dataCollector
            Me.DeviceId = deviceId
            TrackingDataLockObject = New Object
            DataTrackingDictionary = New Dictionary(Of Integer, MonitorTendingDataTracker)
            ' Starts at construction time, in UTC.
            LastTrackingDataSave = DateTime.UtcNow

            ' The comparer is the first word of DataIn, the value to compare with the rest.
            Dim text As String = If(din, "")
            ' Example: "gt 5" has its space at index 2, so comparerText is "gt" and DataIn is "5".
            ' "eq" has no space, so comparerText is "eq" and DataIn is "". A Nothing din is
            ' treated as "".
            Dim space As Integer = text.IndexOf(" "c)
            Dim comparerText As String = If(space < 0, text, text.Substring(0, space))
            DataIn = If(space < 0, "", text.Substring(space + 1))
            Try
                Comparer = EvvaLinComparer.ConvertTextComparerToEnum(comparerText)
            Catch ex As Exception
                ' No known comparer in front: the whole text is the value, compared for equality.
                Comparer = EvvaLinComparer.Comparers.Equals
                DataIn = text
            End Try
            ' This check runs after the comparer split, so a packed value normally follows a
            ' comparer word, as in "eq PMI:...". When the first word is not a known comparer, the
            ' whole text becomes DataIn and is still unpacked if it starts with "PMI:".
            If DataIn.StartsWith("PMI:") Then UnpackMonitorInformation(DataIn.Substring(4))
        End Sub

        ''' <summary>
        ''' Reads what PackMonitorInformation packed: version|coefficient|expression flag|encoded
        ''' DataIn|value to use|language overrides ("-" for none), as Base64 of UTF-16 text.
        ''' </summary>
        Private Sub UnpackMonitorInformation(packed As String)
            ' Reverses PackMonitorInformation: Base64 to UTF-16 text, then a split on single bars.
            ' Convert.FromBase64String throws on malformed input, and nothing here catches it, so
            ' the exception leaves the constructor.
            Dim fields() As String = System.Text.Encoding.Unicode.GetString(Convert.FromBase64String(packed)).Split("|"c)
            ' With fewer than four fields nothing is changed, so DataIn keeps its "PMI:" text.
            ' Field 0, the version, is never read.
            If fields.Length < 4 Then Return
            Dim coefficient As Double
            ' PackMonitorInformation formats the coefficient with the current culture, so the
            ' current culture is tried first and the invariant culture second. Example: "0,5"
            ' written on a machine whose decimal separator is a comma reads back as 0.5 there. If
            ' both parses fail, the coefficient is 0.
            If Not Double.TryParse(fields(1), Global.System.Globalization.NumberStyles.Float, Global.System.Globalization.CultureInfo.CurrentCulture, coefficient) Then
                Double.TryParse(fields(1), Global.System.Globalization.NumberStyles.Float, Global.System.Globalization.CultureInfo.InvariantCulture, coefficient)
            End If
            ' IsTrendingDisabled and IsTrendingUsingTemplateSettings interpret values outside 0 to
            ' 1.
            SmoothingConstant = coefficient
            ' Text that does not parse as a Boolean leaves EvaluateExpression False.
            Boolean.TryParse(fields(2), EvaluateExpression)
            DataIn = StringUtilities.EvvaLinStringDecode(fields(3))
            Dim valueToUseNumber As Integer
            ' Fields 4 and 5 are optional. A shorter packed value leaves ValueToUse at SampleValue
            ' and LanguageOverrides at Nothing.
            If fields.Length > 4 AndAlso Integer.TryParse(fields(4), valueToUseNumber) Then ValueToUse = CType(valueToUseNumber, ValueToUseType)
            If fields.Length > 5 AndAlso fields(5) <> "-" AndAlso fields(5) <> "" Then
                LanguageOverrides = New Dictionary(Of String, String)
                ' The overrides are a nested Base64 block. Inside it, pairs are separated by "||",
                ' and each key is separated from its value by the first "|".
                Dim pairs As String = System.Text.Encoding.Unicode.GetString(Convert.FromBase64String(fields(5)))
                For Each pair As String In pairs.Split({"||"}, StringSplitOptions.RemoveEmptyEntries)
                    Dim bar As Integer = pair.IndexOf("|"c)
                    ' bar > 0 skips pairs with an empty key. A repeated key overwrites the earlier
                    ' value. Values are decoded with EvvaLinStringDecode, matching the encoding in
                    ' PackMonitorInformation.
                    If bar > 0 Then LanguageOverrides(pair.Substring(0, bar)) = StringUtilities.EvvaLinStringDecode(pair.Substring(bar + 1))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Builds the DataIn text that the constructor unpacks. When the text is returned
        ''' unchanged, argCoefficient and argValueToUse are not carried in it.
        ''' </summary>
        Public Shared Function PackMonitorInformation(ByVal argDataIn As String,
                                                      ByVal argCoefficient As Double,
                                                      ByVal argIsExpression As Boolean,
                                                      Optional ByVal argValueToUse As Integer = 0,
                                                      Optional ByVal argLanguageOverrides As Dictionary(Of String, String) = Nothing) As String
                                                
            ' Save memory and string parsing by just
            '  returning original value when there is no
            '  need to "pack" it into a text string.
            If Not argIsExpression AndAlso argLanguageOverrides Is Nothing Then
                Return argDataIn
            End If

            ' Written as field 0. UnpackMonitorInformation does not read it.
            Const monitorVersion As String = "2"
            Dim packedLanguageOverrides As String
            If argLanguageOverrides Is Nothing Then
                packedLanguageOverrides = "-"
            Else
                Dim languageOverrides As New Text.StringBuilder
                Dim appendedText = False

                ' Pairs follow the dictionary's enumeration order. Keys go in without encoding and
                ' unpack splits at the first bar, so a key must not contain "|" to come back
                ' whole.
                For Each key In argLanguageOverrides.Keys
                    ' The separator goes before every pair except the first. Example:
                    ' {"en":"A","de":"B"} becomes "en|<encoded A>||de|<encoded B>".
                    If appendedText Then
                        languageOverrides.Append("||")
                    End If
                    languageOverrides.Append(key)
                    languageOverrides.Append("|")
                    languageOverrides.Append(StringUtilities.EvvaLinStringEncode(argLanguageOverrides(key)))
                    appendedText = True
                Next
                ' The Base64 alphabet has no "|", so the nested block cannot break the outer split
                ' on bars.
                packedLanguageOverrides = Convert.ToBase64String(System.Text.Encoding.Unicode.GetBytes(languageOverrides.ToString))
            End If

            ' Before Base64 the layout is version|coefficient|expression flag|encoded
            ' DataIn|value-to-use|overrides, e.g. "2|0.5|True|...|1|-". DataIn passes through
            ' EvvaLinStringEncode before it is joined in.
            Dim updatedDataIn As String = String.Format(monitorVersion & "|{0}|{1}|{2}|{3}|{4}",
                         argCoefficient,
                         argIsExpression.ToString,
                         StringUtilities.EvvaLinStringEncode(argDataIn),
                         argValueToUse,
                         packedLanguageOverrides)
            ' The constructor looks for this "PMI:" prefix and strips it before unpacking.
            Return "PMI:" & Convert.ToBase64String(System.Text.Encoding.Unicode.GetBytes(updatedDataIn))
        End Function

        ' Since only 0 to 1 is accepted, additional coefficients outside this range
        '  have been designated as follows:
        '   <0 : Trending disabled.
        '    0 : Template default setting. (only used by the browser for template definition)
        '   >1 : Trending enabled using template's setting for coefficient.
        Public Shared Function IsTrendingDisabled(ByVal argCoefficient As Double) As Boolean
            Return argCoefficient < 0.0
        End Function

        ''' <summary>
        ''' Example: -1 means trending is disabled. 0 and 1 fall under neither test. 1.5 means the
        ''' template's coefficient is used, and 1.0 itself does not.
        ''' </summary>
        Public Shared Function IsTrendingUsingTemplateSettings(ByVal argCoefficient As Double) As Boolean
            Return argCoefficient > 1.0
        End Function

        ''' <summary>
        ''' Stamps the value with UTC time. TrendingDataPoint's one-argument constructor uses local
        ''' time instead.
        ''' </summary>
        Public Sub SetLastRetrievedData( ByVal argValue As String)
            Me.LastRetrievedData = argValue
            Me.LastRetrievedDataTime = System.DateTime.UtcNow
        End Sub

        Public Function GetStateText() As String
            Select Case Me.CurrentState
                Case 0
                    Return "Success"
                Case 2
                    Return "Warning"
                Case 1
                    Return "Error"
                Case Else
                    Return "N/A"
            End Select
        End Function

        Public Function GetDataInText(ByVal argSampleValue As String) As String
            Return DataIn
        End Function

        Public ReadOnly Property MonitorAddress As String Implements IRemoteMonitorConfiguration.MonitorAddress
            Get
                Return Me.Address
            End Get
        End Property
        Public ReadOnly Property MonitorPort As Integer Implements IRemoteMonitorConfiguration.MonitorPort
            Get
                Return Me.Port
            End Get
        End Property
        Public ReadOnly Property MonitorActionCode As Integer Implements IRemoteMonitorConfiguration.MonitorActionCode
            Get
                Return CType(Me.Action, System.Int32)
            End Get
        End Property
        Public ReadOnly Property MonitorDataIn As String Implements IRemoteMonitorConfiguration.MonitorDataIn
            Get
                Return Me.DataIn
            End Get
        End Property
        Public ReadOnly Property MonitorDataOut As String Implements IRemoteMonitorConfiguration.MonitorDataOut
            Get
                Return Me.DataOut
            End Get
        End Property

        Public ReadOnly Property MonitorComparer As String Implements IRemoteMonitorConfiguration.MonitorComparer
            Get
                Return EvvaLinComparer.GetTextComparorFromEnum(Me.Comparer)
            End Get
        End Property
        Public ReadOnly Property MonitorName As String Implements IRemoteMonitorConfiguration.MonitorName
            Get
                Return Me.Name
            End Get
        End Property
        Public ReadOnly Property MonitorInterval As Integer Implements IRemoteMonitorConfiguration.MonitorInterval
            Get
                Return Me.Interval
            End Get
        End Property
        Public ReadOnly Property MonitorLastScan As Date Implements IRemoteMonitorConfiguration.MonitorLastScan
            Get
                Return Me.LastScan
            End Get
        End Property
        Public ReadOnly Property MonitorCurrentState As Integer Implements IRemoteMonitorConfiguration.MonitorCurrentState
            Get
                Return Me.CurrentState
            End Get
        End Property
        Public ReadOnly Property MonitorIsDataCollecting As Boolean Implements IRemoteMonitorConfiguration.MonitorIsDataCollecting
            Get
                Return Me.DataCollector
            End Get
        End Property
        Public ReadOnly Property MonitorAlertType As Integer Implements IRemoteMonitorConfiguration.MonitorAlertType
            Get
                Return Me.AlertType
            End Get
        End Property
        Public ReadOnly Property MonitorFailCount As Integer Implements IRemoteMonitorConfiguration.MonitorFailCount
            Get
                Return Me.FailCount
            End Get
        End Property
        Public ReadOnly Property MonitorIsRunning As Boolean Implements IRemoteMonitorConfiguration.MonitorIsRunning
            Get
                Return Me.Running
            End Get
        End Property
        Public Property MonitorLastResult As String Implements IRemoteMonitorConfiguration.MonitorLastResult
            Get
                Return Me.LastResult
            End Get
            Set(value As String)
                Me.LastResult = value
            End Set
        End Property

        Public Property MonitorLastRetrievedData As String Implements IRemoteMonitorConfiguration.MonitorLastRetrievedData
            Get
                Return Me.LastRetrievedData
            End Get
            Set(value As String)
                Me.LastRetrievedData = value
            End Set
        End Property
        Public Property MonitorLastRetrievedDataTime As Date Implements IRemoteMonitorConfiguration.MonitorLastRetrievedDataTime
            Get
                Return Me.LastRetrievedDataTime
            End Get
            Set(value As Date)
                Me.LastRetrievedDataTime = value
            End Set
        End Property
        Public ReadOnly Property MonitorIsTest As Boolean Implements IRemoteMonitorConfiguration.MonitorIsTest
            Get
                Return Me.IsTest
            End Get
        End Property

    End Class

    ''' <summary>
    ''' An event-log monitor. Its log file, event type, source, event ID and optional message
    ''' pattern come from DataOut, separated by "!!!".
    ''' </summary>
    Public Class EventDef
        Inherits MonitorDef

        Public EventID As Integer
        Public LogFile As String
        Public EventType As Integer
        Public Source As String
        Public MsgPattern As String

        Public Sub New(ByVal n As String, _
                       ByVal h As String, _
                       ByVal p As Integer, _
                       ByVal a As Integer, _
                       ByVal i As Integer, _
                       ByVal din As String, _
                       ByVal dout As String, _
                       ByVal at As Integer, _
                       ByVal f As Integer)

            ' Event monitors never collect data and have device ID 0.
            MyBase.New(n, h, p, a, i, din, dout, at, f, False, 0)

            ' Example: "Application!!!1!!!MySource!!!1000" gives LogFile "Application", EventType
            ' 1, Source "MySource", EventID 1000 and MsgPattern ".". Fewer than four parts, or a
            ' non-numeric type or ID, throws out of the constructor.
            Dim part() As String = Split(DataOut, "!!!")

            Me.LogFile = part(0)
            Me.EventType = CInt(part(1))
            Me.Source = part(2)
            Me.EventID = CInt(part(3))

            If part.Length > 4 Then
                Me.MsgPattern = part(4)
            Else
                Me.MsgPattern = "."
            End If

            part = Nothing

        End Sub
    End Class

    Public Class TrendingDataPoint
        Public Property Value As Double
        Public Property SampleDate As Date

        Public Sub New(ByVal argValue As Double)
            Me.Value = argValue
            ' Local time, unlike the UTC stamp that SetLastRetrievedData writes.
            Me.SampleDate = Date.Now
        End Sub
        Public Sub New(ByVal argValue As Double, ByVal argSampleDate As Date)
            Me.Value = argValue
            Me.SampleDate = argSampleDate
        End Sub
    End Class

    ''' <summary>
    ''' Min, max and smoothed value cover every sample since the first one. The queue holds only the
    ''' latest MaxNumberOfTrendingPoints samples. Once filled, the queue never drops below that
    ''' size, so only the very first sample takes the seeding branch.
    ''' </summary>
    Public Class MonitorTendingDataTracker
        Private _maxValue As Double
        Private _minValue As Double
        Private _smoothedValue As Double
        Private _dataQueue As New Queue(Of TrendingDataPoint)

        Public Property MaxValue() As Double
            Get
                Return _maxValue
            End Get
            Set(ByVal value As Double)
                _maxValue = value
            End Set
        End Property

        Public Property MinValue() As Double
            Get
                Return _minValue
            End Get
            Set(ByVal value As Double)
                _minValue = value
            End Set
        End Property

        Public Property SmoothedValue() As Double
            Get
                Return _smoothedValue
            End Get
            Set(ByVal value As Double)
                _smoothedValue = value
            End Set
        End Property

        Public Sub AddDataPoint(ByVal argValue As Double,
                                ByVal argSmoothingConstant As Double,
                                ByVal argSampleDate As Date)
            ' The first sample seeds min, max and smoothed value, so smoothing starts from a real
            ' reading rather than from 0.
            If Me._dataQueue.Count = 0 Then
                Me._maxValue = argValue
                Me._minValue = argValue
                Me._smoothedValue = argValue
            Else
                If argValue > Me._maxValue Then
                    Me._maxValue = argValue
                End If

                If argValue < Me._minValue Then
                    Me._minValue = argValue
                End If

                ' Exponential smoothing: s += k·(x − s). Example: k = 0.5, s = 10, x = 20 gives
                ' 15. With k = 0 the first value stays; with k = 1 s follows the latest sample.
                Me._smoothedValue +=
                    argSmoothingConstant * (argValue - Me._smoothedValue)
            End If

            ' Only the queue is locked. Enqueue and trim happen together, so readers never see
            ' more than the maximum number of points.
            SyncLock Me._dataQueue
                Me._dataQueue.Enqueue(New TrendingDataPoint(argValue, argSampleDate))
                While Me._dataQueue.Count > MaxNumberOfTrendingPoints
                    Me._dataQueue.Dequeue()
                End While
            End SyncLock
        End Sub

        ''' <summary>
        ''' Copies the queue under the lock, oldest sample first, so callers can iterate without
        ''' holding the lock.
        ''' </summary>
        Public Function GetListOfQueuedData() As List(Of TrendingDataPoint)
            Dim listOfDataPoints As New List(Of TrendingDataPoint)
            SyncLock Me._dataQueue
                For Each dataPoint In Me._dataQueue
                    listOfDataPoints.Add(dataPoint)
                Next
            End SyncLock
            Return listOfDataPoints
        End Function

        Public Function GetDataPointCount() As Integer
            Dim count As Integer
            SyncLock Me._dataQueue
                count = Me._dataQueue.Count
            End SyncLock
            Return count
        End Function

        ''' <summary>
        ''' Uses the newest argLastDataPointCount points; 0 or less averages all of them, and an
        ''' empty queue gives 0. Example: a queue of 2, 4, 6, 8 with a count of 2 drops 2 and 4 and
        ''' returns (6 + 8) / 2 = 7.
        ''' </summary>
        Public Function GetAverage(ByVal argLastDataPointCount As Integer) As Double
            Dim listOfDataPoints As List(Of TrendingDataPoint) = GetListOfQueuedData()

            If argLastDataPointCount > 0 Then
                While listOfDataPoints.Count > argLastDataPointCount
                    listOfDataPoints.RemoveAt(0)
                End While
            End If

            If listOfDataPoints.Count = 0 Then
                Return 0.0
            End If

            Dim total As Double
            For Each dataPoint In listOfDataPoints
                total += dataPoint.Value
            Next

            Return total / listOfDataPoints.Count
        End Function

    End Class
#Region "Operational Monitor Access"
    ''' <summary>
    ''' Opens a TCP connection and sends Data, if any, as code page 1252 bytes after
    ''' StringParser.DecodeString. When l &gt; 0 it reads the reply; otherwise it only reports
    ''' "Connected". Timeout counts 100 ms polls. Outside FastScannerMode, two 2 s pauses are added.
    ''' </summary>
    Public Function GetTCPString(ByVal port As Integer, ByVal IP As IPAddress, ByVal Data As String, ByVal l As Integer, Optional ByVal Timeout As Integer = 60, Optional ByVal FastScannerMode As Boolean = False) As String

        Dim remoteEndPoint As IPEndPoint
        Dim counter As Integer
        Try
            remoteEndPoint = New IPEndPoint(IP, port)
            Using client As New Socket(remoteEndPoint.AddressFamily, SocketType.Stream, ProtocolType.Tcp)
                client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, 1000)
                client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.SendTimeout, 1000)
                Dim connTest As IAsyncResult = client.BeginConnect(remoteEndPoint, Nothing, Nothing)
                ' Waits up to 10 s for the connect to finish.
                Dim success As Boolean = connTest.AsyncWaitHandle.WaitOne(10000, True)

                If success Then
                    client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, 4102)
                    client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.SendTimeout, 4102)

                    Thread.Sleep(0)
                    ' The wait handle also signals when a connect fails, so Connected is checked
                    ' before anything is sent.
                    If client.Connected Then 'connect is open

                        If Data <> "" Then

                            Data = StringParser.DecodeString(Data)
                            client.Send(System.Text.Encoding.GetEncoding(1252).GetBytes(Data))

                        End If

                        If l > 0 Then

                            If Not FastScannerMode Then Thread.Sleep(2000)

                            ' Waits until more than l bytes are buffered. Example: l = 10 needs 11
                            ' bytes. With the default Timeout of 60, the loop gives up after 61
                            ' polls, about 6.1 s.
                            While client.Available <= l

                                Thread.Sleep(100)

                                counter += 1

                                If counter > Timeout Then

                                    Exit While

                                End If

                            End While

                            If Not FastScannerMode Then Thread.Sleep(2000)

                            ' Reads whatever is buffered in one Receive, even if fewer than l
                            ' bytes arrived. The buffer is sized to Available at that moment.
                            If client.Available > 0 Then

                                Dim bytesReceived(client.Available - 1) As Byte

                                client.Receive(bytesReceived)
                                GetTCPString = StringParser.EncodeString(System.Text.Encoding.GetEncoding(1252).GetString(bytesReceived))

                            Else

                                ' Connected, but no bytes arrived within the wait.
                                GetTCPString = "Timeout"

                            End If

                        Else

                            ' With l of 0 or less, nothing is read.
                            GetTCPString = "Connected"

                        End If

                    Else

                        'connect closed or could not be determined
                        GetTCPString = "Closed"

                    End If
                    connTest = Nothing
                    success = Nothing
                Else
                    ' The connect did not finish within 10 s.
                    GetTCPString = "Timeout"
                End If
                client.Close()
            End Using
        Catch ex As Exception
            ' Any exception reports "Closed", the same word as a connection that was not open.
            GetTCPString = "Closed"

        Finally
            remoteEndPoint = Nothing
            counter = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Sends Data in one datagram, even when it is empty, then reads a reply if l &gt; 0. The waits
    ''' are fixed: 5 s, up to 61 polls of 100 ms, then another 5 s.
    ''' </summary>
    Public Function GetUDPString(ByVal port As Integer, ByVal IP As IPAddress, ByVal Data As String, ByVal l As Integer) As String

        Dim remoteEndPoint As EndPoint
        Dim counter As Double = 0
        Try
            remoteEndPoint = New IPEndPoint(IP, port)
            Using udpClient As New Socket(remoteEndPoint.AddressFamily, SocketType.Dgram, ProtocolType.Udp)

                Data = StringParser.DecodeString(Data)
                udpClient.SendTo(System.Text.Encoding.GetEncoding(1252).GetBytes(Data), remoteEndPoint)

                If l > 0 Then

                    Thread.Sleep(5000)

                    While (udpClient.Available <= l)

                        Thread.Sleep(100)

                        counter += 1

                        If counter > 60 Then

                            Exit While

                        End If

                    End While

                    Thread.Sleep(5000)

                    If udpClient.Available > 0 Then
                        Dim bytesReceived(udpClient.Available - 1) As Byte
                        udpClient.ReceiveFrom(bytesReceived, remoteEndPoint)
                        ' Uses EncodeStringAll, whereas the TCP path uses EncodeString.
                        GetUDPString = StringParser.EncodeStringAll(System.Text.Encoding.GetEncoding(1252).GetString(bytesReceived))
                        bytesReceived = Nothing

                    Else

                        ' Over UDP, a missing reply gives "Closed", not "Timeout".
                        GetUDPString = "Closed"

                    End If
                Else

                    ' With l of 0 or less, nothing is awaited after sending.
                    GetUDPString = "Connected"

                End If
                If udpClient IsNot Nothing Then
                    udpClient.Close()
                End If
            End Using

        Catch ex As Exception
            ' Any exception also reports "Closed".
            GetUDPString = "Closed"

        Finally
            remoteEndPoint = Nothing
            counter = Nothing
        End Try

    End Function
#End Region



    ''' <summary>
    ''' Brings the value a monitor compares with into the form of the result before the
    ''' comparison: when both are numbers, the expected value is written as the invariant number
    ''' the comparison reads (a value typed with the local decimal comma, "1,5", compares as 1.5);
    ''' other values stay as they are, without surrounding spaces.
    ''' </summary>
    Public Class NormalizeMonitorValues
        ''' <summary>
        ''' Example: result "3.2" and dataIn " 1,5 " where the decimal separator is a comma. The
        ''' invariant parse of "1,5" fails, the current-culture parse gives 1.5, and "1.5" is
        ''' returned. If the expected value already parses invariantly, or the result is not a
        ''' number, the trimmed dataIn comes back unchanged. A Nothing dataIn gives "".
        ''' </summary>
        Public Overridable Function CheckCompareTypes(result As String, compareType As Integer, dataIn As String) As String
            If dataIn Is Nothing Then Return ""
            Dim expected As String = dataIn.Trim()
            Dim resultNumber, expectedNumber As Double
            If result IsNot Nothing AndAlso Double.TryParse(result.Trim(), Global.System.Globalization.NumberStyles.Float, Global.System.Globalization.CultureInfo.InvariantCulture, resultNumber) AndAlso
               Not Double.TryParse(expected, Global.System.Globalization.NumberStyles.Float, Global.System.Globalization.CultureInfo.InvariantCulture, expectedNumber) AndAlso
               Double.TryParse(expected, Global.System.Globalization.NumberStyles.Float, Global.System.Globalization.CultureInfo.CurrentCulture, expectedNumber) Then
                Return expectedNumber.ToString(Global.System.Globalization.CultureInfo.InvariantCulture)
            End If
            Return expected
        End Function
    End Class

    ''' <summary>
    ''' Returns True when Result satisfies the monitor's comparer against its expected value. Any
    ''' exception during the comparison returns the value reached so far, which is False unless
    ''' GetDataInText threw.
    ''' </summary>
    Public Function CompareResult(ByRef nm As MonitorDef, ByVal Result As String) As Boolean

        Dim ok As Boolean = True
        Dim ret As Boolean = False

        Try

            Dim din As String = nm.DataIn

            Try

                ' If GetDataInText throws, ok is False and ret is True, so the monitor counts as
                ' passing and no comparison is made.
                din = nm.GetDataInText(Result)

            Catch ex As Exception

                ok = False
                ret = True

            End Try

            If ok Then

                'if we didnt get a data value to compare and the comparison is anything then this is only to look for a value
                Select Case nm.Comparer

                    Case EvvaLinComparer.Comparers.Anything

                        ' For Anything and Equals, the probe status words "Closed" and "Timeout"
                        ' fail at once, whatever the expected value. Exit Try jumps straight to
                        ' Return. A Nothing Result throws here and ends in the outer Catch with
                        ' False. Other comparers treat these words as ordinary text.
                        If Result.Trim = "Closed" OrElse Result.Trim = "Timeout" Then ' one way for compare and states
                            ret = False
                            Exit Try
                        End If
                    Case EvvaLinComparer.Comparers.Equals
                        If Result.Trim = "Closed" OrElse Result.Trim = "Timeout" Then ' one way for compare and states
                            ret = False
                            Exit Try
                        End If
                End Select
                ' The expected value is normalized before DoComparison, so a value written with a
                ' comma, such as "1,5", can match a result read as 1.5.
                din = testNormalizeMonitorValues.CheckCompareTypes(Result, CInt(nm.Comparer), din)
                ret = EvvaLinComparer.DoComparison(Result, CInt(nm.Comparer), din, False, True)
            End If

        Catch ex As Exception
        End Try

        Return ret

    End Function

End Module
