Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Text

''' <summary>
''' General helpers of the Control Center: logging, combo boxes of "name" &amp; Chr(0) &amp; "id"
''' items, tool tip text, server time, processes, list sorting and undo backups.
''' </summary>
Partial Module modUtil

#Region "Logging"
    ''' <summary>
    ''' Logs a message to the Control Center log (g_Logger).
    ''' </summary>
    Public Sub LogEvent(message As String, Optional type As EventLogEntryType = EventLogEntryType.Information)
        If g_Logger IsNot Nothing Then
            g_Logger.LogEvent(message, type)
        Else
            Debug.WriteLine(message)
        End If
    End Sub

    ''' <summary>
    ''' Logs work done on background threads; kept only while debugging (IntDebug &gt; 0).
    ''' </summary>
    Public Sub LogBackgroundEvent(message As String)
        If g_Logger IsNot Nothing Then g_Logger.LogEvent(message, EventLogEntryType.Information, 1, True)
    End Sub
#End Region

#Region "Text"
    ''' <summary>
    ''' Wraps text into lines of at most width characters (tool tips), breaking at spaces.
    ''' </summary>
    Public Function Justify(text As String, Optional width As Integer = 40) As String
        If String.IsNullOrEmpty(text) OrElse width < 1 Then Return If(text, "")
        Dim sb As New StringBuilder
        For Each paragraph As String In text.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
            Dim line As New StringBuilder
            For Each word As String In paragraph.Split(" "c)
                If line.Length > 0 AndAlso line.Length + 1 + word.Length > width Then
                    sb.Append(line.ToString()).Append(vbCrLf)
                    line.Clear()
                End If
                If line.Length > 0 Then line.Append(" ")
                line.Append(word)
            Next
            sb.Append(line.ToString()).Append(vbCrLf)
        Next
        Return sb.ToString().TrimEnd(ControlChars.Cr, ControlChars.Lf)
    End Function

    ''' <summary>
    ''' Splits text at a separator (one or more characters), keeping empty parts.
    ''' </summary>
    Public Function SplitString(text As String, separator As String) As String()
        If text Is Nothing Then Return New String() {}
        Return text.Split({separator}, StringSplitOptions.None)
    End Function

    Public Function FormatString(text As String, formatType As FormatStringType) As String
        If text Is Nothing Then Return ""
        Select Case formatType
            Case FormatStringType.ToLowerUpperFirst
                If text.Length = 0 Then Return text
                Return Char.ToUpper(text(0)) & text.Substring(1).ToLower()
            Case FormatStringType.URLEncode
                Return Uri.EscapeDataString(text)
            Case FormatStringType.RemoveBadChar
                Dim bad As Char() = Path.GetInvalidFileNameChars()
                Return New String(text.Where(Function(ch) Not bad.Contains(ch)).ToArray())
            Case FormatStringType.RemoveFormatingChar
                Return New String(text.Where(Function(ch) Not Char.IsControl(ch) OrElse ch = ControlChars.Cr OrElse ch = ControlChars.Lf OrElse ch = ControlChars.Tab).ToArray())
        End Select
        Return text
    End Function
#End Region

#Region "Combo boxes"
    ''' <summary>
    ''' The id of the selected item of a combo box whose items are "name" &amp; Chr(0) &amp; "id"
    ''' (0 when nothing is selected or the item has no id).
    ''' </summary>
    Public Function GetIDFromCombo(combo As ComboBox) As Integer
        If combo Is Nothing OrElse combo.SelectedItem Is Nothing Then Return 0
        Return IDFromItem(combo.SelectedItem)
    End Function

    Private Function IDFromItem(item As Object) As Integer
        Dim s As String = item.ToString()
        Dim pos As Integer = s.IndexOf(ChrW(0))
        If pos < 0 Then Return 0
        Dim id As Integer
        Integer.TryParse(s.Substring(pos + 1), id)
        Return id
    End Function

    ''' <summary>
    ''' The index of the item with this id, or defaultIndex when none has it.
    ''' </summary>
    Public Function FindInCombo(combo As ComboBox, id As Integer, Optional defaultIndex As Integer = -1) As Integer
        If combo Is Nothing Then Return defaultIndex
        For i As Integer = 0 To combo.Items.Count - 1
            If combo.Items(i) IsNot Nothing AndAlso combo.Items(i).ToString().Contains(ChrW(0)) AndAlso IDFromItem(combo.Items(i)) = id Then Return i
        Next
        Return defaultIndex
    End Function
#End Region

#Region "Colours"
    ''' <summary>
    ''' The other colour of alternating list rows.
    ''' </summary>
    Public Function swapColor(current As Color) As Color
        If current.ToArgb() = Color.White.ToArgb() Then Return Color.FromArgb(240, 240, 240)
        Return Color.White
    End Function
#End Region

#Region "Time"
    ''' <summary>
    ''' computer id -> user logged on there (with ":" when its tray runs), from the heartbeats.
    ''' </summary>
    Public LoggedOnUsers As Hashtable = Hashtable.Synchronized(New Hashtable)

    ''' <summary>
    ''' Now, in server time when serverTime (the offset is measured at sign-in).
    ''' </summary>
    Public Function LTNow(Optional serverTime As Boolean = True) As Date
        If serverTime Then Return Date.Now.AddSeconds(gTZOffset)
        Return Date.Now
    End Function

    ''' <summary>
    ''' A local time as the server's clock shows it.
    ''' </summary>
    Public Function ToServerTZ(localTime As Date) As Date
        Return localTime.AddSeconds(gTZOffset)
    End Function

    Public Function ToServerDate(localTime As Date) As Date
        Return ToServerTZ(localTime)
    End Function

    ''' <summary>
    ''' Measures the difference between the server's time zone and this one (gTZOffset, seconds):
    ''' the server's offset from UTC less the local one, so that the same clock gives 0.
    ''' </summary>
    Public Sub CalcTimeOffset(objdb As db)
        Dim serverOffset As String = objdb.GetValue("SELECT TIMESTAMPDIFF(SECOND, UTC_TIMESTAMP(), NOW())", "", False)
        Dim seconds As Integer
        If Integer.TryParse(serverOffset, seconds) Then
            gTZOffset = seconds - CInt(TimeZone.CurrentTimeZone.GetUtcOffset(Date.Now).TotalSeconds)
        End If
    End Sub
#End Region

#Region "Processes"
    ''' <summary>
    ''' Starts a program or opens a document/URL; returns the process id (0 when none started).
    ''' </summary>
    Public Function RunProcess(fileName As String, arguments As String) As Integer
        Try
            Dim p As Process = Process.Start(New ProcessStartInfo(fileName, If(arguments, "")) With {.UseShellExecute = True})
            If p Is Nothing Then Return 0
            Return p.Id
        Catch ex As Exception
            LogEvent("Unable to run " & fileName & ": " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Runs a program without a window and waits for it to end.
    ''' </summary>
    Public Function RunProcessHide(fileName As String, arguments As String) As Integer
        Try
            Dim psi As New ProcessStartInfo(fileName, If(arguments, "")) With {.UseShellExecute = False, .CreateNoWindow = True, .WindowStyle = ProcessWindowStyle.Hidden}
            Using p As Process = Process.Start(psi)
                p.WaitForExit()
                Return p.ExitCode
            End Using
        Catch ex As Exception
            LogEvent("Unable to run " & fileName & ": " & ex.Message)
            Return -1
        End Try
    End Function
#End Region

#Region "List views"
    ''' <summary>
    ''' Sorts a list view by the clicked column, reversing the order on a second click.
    ''' </summary>
    Public Sub SetListViewSorter(sender As Object, e As ColumnClickEventArgs)
        Dim lv As ListView = TryCast(sender, ListView)
        If lv Is Nothing Then Return
        Dim current As ListViewColumnSorter = TryCast(lv.ListViewItemSorter, ListViewColumnSorter)
        If current IsNot Nothing AndAlso current.Column = e.Column Then
            current.Order = If(current.Order = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
        Else
            current = New ListViewColumnSorter With {.Column = e.Column, .Order = SortOrder.Ascending}
            lv.ListViewItemSorter = current
        End If
        lv.Sort()
    End Sub

    ''' <summary>
    ''' Compares list view items by one column: as numbers or dates when both are, else as text.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer

        Public Property Column As Integer
        Public Property Order As SortOrder = SortOrder.Ascending

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim a As String = ColumnText(TryCast(x, ListViewItem))
            Dim b As String = ColumnText(TryCast(y, ListViewItem))
            Dim result As Integer
            Dim da, db As Double
            Dim ta, tb As Date
            If Double.TryParse(a, da) AndAlso Double.TryParse(b, db) Then
                result = da.CompareTo(db)
            ElseIf Date.TryParse(a, ta) AndAlso Date.TryParse(b, tb) Then
                result = ta.CompareTo(tb)
            Else
                result = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
            End If
            Return If(Order = SortOrder.Descending, -result, result)
        End Function

        Private Function ColumnText(item As ListViewItem) As String
            If item Is Nothing OrElse Column >= item.SubItems.Count Then Return ""
            Return item.SubItems(Column).Text
        End Function
    End Class
#End Region

#Region "Undo"
    ''' <summary>
    ''' An UPDATE statement that puts a row back as it is now (the undo text of audit entries).
    ''' </summary>
    Public Function GenerateUpdateBackup(table As String, id As Integer, idField As String, objdb As db) As String
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT * FROM `" & table.Replace("`", "") & "` WHERE `" & idField.Replace("`", "") & "`=@id LIMIT 1"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", id.ToString()))
        Using ds As DataSet = objdb.ParameterizedQuery(query, False)
            If modDBaseHelper.IsDataSetEmpty(ds) Then Return ""
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            Dim sets As New List(Of String)
            For Each col As DataColumn In ds.Tables(0).Columns
                If col.ColumnName.Equals(idField, StringComparison.OrdinalIgnoreCase) Then Continue For
                If IsDBNull(dr(col)) Then
                    sets.Add("`" & col.ColumnName & "`=NULL")
                ElseIf TypeOf dr(col) Is Byte() Then
                    Continue For
                ElseIf TypeOf dr(col) Is Date Then
                    sets.Add("`" & col.ColumnName & "`='" & CDate(dr(col)).ToString("yyyy-MM-dd HH:mm:ss") & "'")
                Else
                    sets.Add("`" & col.ColumnName & "`=" & modDBaseHelper.CheckString(Convert.ToString(dr(col), Globalization.CultureInfo.InvariantCulture)))
                End If
            Next
            Return "UPDATE `" & table & "` SET " & String.Join(",", sets) & " WHERE `" & idField & "`=" & id & ";"
        End Using
    End Function
#End Region

#Region "Start-up checks"
    ''' <summary>
    ''' True when the machine set-up has to be redone because an assembly the console needs
    ''' can't be loaded.
    ''' </summary>
    Public Function DependancyCheck(objdb As db) As Boolean
        Try
            For Each reference As Reflection.AssemblyName In Reflection.Assembly.GetExecutingAssembly().GetReferencedAssemblies()
                Try
                    Reflection.Assembly.Load(reference)
                Catch
                    Return True
                End Try
            Next
        Catch ex As Exception
            Return True
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Creates the folders the console writes to (cache, logs, program data).
    ''' </summary>
    Public Sub ProcessDeps()
        For Each folder As String In {"%ALLUSERSPROFILE%\Evvalin Client", "%ALLUSERSPROFILE%\Evvalin Client\Cache", "%ALLUSERSPROFILE%\Evvalin Client\Logs"}
            Try
                Dim full As String = Environment.ExpandEnvironmentVariables(folder)
                If Not Directory.Exists(full) Then Directory.CreateDirectory(full)
            Catch ex As Exception
                LogEvent("Unable to create " & folder & ": " & ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The default gateway of this machine; externalIP gets this machine's IPv4 address.
    ''' </summary>
    Public Function GetRouter(ByRef externalIP As String) As String
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus <> OperationalStatus.Up OrElse nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
            Dim props As IPInterfaceProperties = nic.GetIPProperties()
            Dim gateway As GatewayIPAddressInformation = props.GatewayAddresses.FirstOrDefault(Function(g) g.Address.AddressFamily = Sockets.AddressFamily.InterNetwork)
            Dim address As UnicastIPAddressInformation = props.UnicastAddresses.FirstOrDefault(Function(a) a.Address.AddressFamily = Sockets.AddressFamily.InterNetwork)
            If address IsNot Nothing Then externalIP = address.Address.ToString()
            If gateway IsNot Nothing Then Return gateway.Address.ToString()
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Shows the progress of the console update download on the loading screen.
    ''' </summary>
    Public Sub UpdateDownloadProgress(sender As Object, e As DownloadProgressChangedEventArgs)
        If objFrmLoading IsNot Nothing Then objFrmLoading.SetProgressBarStatus(e.ProgressPercentage, 100)
    End Sub
#End Region

#Region "Lists and arrays"
    ''' <summary>
    ''' The numbers of a list of texts ("12", "-3" ...); a text that is not a number gives 0.
    ''' </summary>
    Public Function ConvertStringArrayToIntegerArray(values As String()) As Integer()
        If values Is Nothing Then Return New Integer() {}
        Return values.Select(Function(v)
                                 Dim n As Integer
                                 Integer.TryParse(v, n)
                                 Return n
                             End Function).ToArray()
    End Function

    ''' <summary>
    ''' Each value followed by the separator: {1, 2} and ";" give "1;2;".
    ''' </summary>
    Public Function ArrayToString(values As Integer(), separator As String) As String
        If values Is Nothing Then Return ""
        Dim sb As New StringBuilder
        For Each v As Integer In values
            sb.Append(v).Append(separator)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The index of the "name" &amp; Chr(0) &amp; "id" item with the id, -1 when there is none.
    ''' </summary>
    Public Function GetIndexFromId(combo As ComboBox, id As Integer) As Integer
        Return FindInCombo(combo, id, -1)
    End Function

    ''' <summary>
    ''' The ORDER BY of a list whose column header was clicked: the column, or the column
    ''' descending when the list is already sorted by it ascending.
    ''' </summary>
    Public Sub SetOrderby(ByRef orderBy As String, column As String)
        If String.Equals(orderBy, column, StringComparison.OrdinalIgnoreCase) Then
            orderBy = column & " DESC"
        Else
            orderBy = column
        End If
    End Sub

    ''' <summary>
    ''' The leading fields of a LabListView query over computers (their client, location and agent
    ''' with their ids), each followed by a comma; the query's body joins clients, locations and
    ''' computers.
    ''' </summary>
    Public Function LabListView_Agent_LinkFields() As String
        Return "clients.Name as `Client Name`,locations.Name as `Location Name`,computers.Name as `Agent Name`," &
            "clients.ClientID as `Client ID`,locations.LocationID as `Location ID`,computers.ComputerID as `Agent ID`,"
    End Function
#End Region

#Region "Browsers and command prompts"
    ''' <summary>
    ''' Readies a browser control that shows ticket text: no script error dialogs, no dropped
    ''' files, no browser context menu, an empty page to write into.
    ''' </summary>
    Public Sub PrepBrowserWindow(wb As WebBrowser)
        If wb Is Nothing Then Return
        Try
            wb.ScriptErrorsSuppressed = True
            wb.AllowWebBrowserDrop = False
            wb.IsWebBrowserContextMenuEnabled = False
            wb.WebBrowserShortcutsEnabled = True
            wb.Navigate("about:blank")
        Catch ex As Exception
            LogEvent("PrepBrowserWindow: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the output of a command-prompt command to the command prompt of a computer's window.
    ''' </summary>
    Public Sub ComputerCMDPrompt(output As String, frm As frmOutput)
        If frm Is Nothing OrElse frm.IsDisposed OrElse output Is Nothing Then Return
        Dim text As String = output.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        If Not text.EndsWith(vbCrLf) Then text &= vbCrLf
        Dim append As MethodInvoker = Sub() frm.txtOutput.AppendText(text)
        If frm.InvokeRequired Then
            frm.BeginInvoke(append)
        Else
            append()
        End If
    End Sub
#End Region

#Region "Inventory"
    ''' <summary>
    ''' When a computer last finished the command (its newest commands row with status 3 or
    ''' more); Nothing when it never did.
    ''' </summary>
    Public Async Function GetInventoryDateByCommandId(computerId As Integer, commandId As Integer) As Task(Of DateTime?)
        Dim target As db = If(objdbCMD, objdbfrm)
        If target Is Nothing Then Return Nothing
        Dim parameters As New List(Of EvvaLin.Interfaces.IQueryParameter) From {
            New EvvaLin.Interfaces.QueryParameter("@ComputerID", computerId.ToString()),
            New EvvaLin.Interfaces.QueryParameter("@Command", commandId.ToString())}
        Dim value As String = Await Task.Run(Function() target.ParameterizedScalar(CreateParameterizedQuery(
            "SELECT DATE_FORMAT(MAX(`DateUpdated`), '%Y-%m-%d %H:%i:%s') FROM `commands` WHERE `ComputerID` = @ComputerID AND `Command` = @Command AND `Status` >= 3;", parameters), ""))
        Dim result As DateTime
        If DateTime.TryParseExact(value, "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, result) Then Return result
        Return Nothing
    End Function
#End Region
End Module
