''' <summary>
''' File dialogs, insert backups, server time back to local time, list box ids, the combo boxes of
''' "name" &amp; Chr(0) &amp; "id" items and the status bar of a window.
''' </summary>
Partial Module modUtil

    ''' <summary>
    ''' Asks for a file to open; "" when cancelled.
    ''' </summary>
    Public Function getFile(filter As String) As String
        Using dlg As New OpenFileDialog With {.Filter = If(String.IsNullOrEmpty(filter), "All files (*.*)|*.*", filter), .CheckFileExists = True}
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Asks where to save a file; "" when cancelled.
    ''' </summary>
    Public Function saveFile(filter As String, defaultName As String) As String
        Using dlg As New SaveFileDialog With {.Filter = If(String.IsNullOrEmpty(filter), "All files (*.*)|*.*", filter), .FileName = If(defaultName, "")}
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' An INSERT statement that puts a row back as it is now (the undo text of deletions).
    ''' </summary>
    Public Function GenerateBackup(table As String, id As Integer, idField As String, objdb As db) As String
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT * FROM `" & table.Replace("`", "") & "` WHERE `" & idField.Replace("`", "") & "`=@id"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", id.ToString()))
        Using ds As DataSet = objdb.ParameterizedQuery(query, False)
            If modDBaseHelper.IsDataSetEmpty(ds) Then Return ""
            Dim columns As String = String.Join(",", ds.Tables(0).Columns.Cast(Of DataColumn).Select(Function(c) "`" & c.ColumnName & "`"))
            Dim rows As New List(Of String)
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim values As New List(Of String)
                For Each col As DataColumn In ds.Tables(0).Columns
                    Dim v As Object = dr(col)
                    If IsDBNull(v) Then
                        values.Add("NULL")
                    ElseIf TypeOf v Is Byte() Then
                        values.Add("0x" & BitConverter.ToString(DirectCast(v, Byte())).Replace("-", ""))
                    ElseIf TypeOf v Is Date Then
                        values.Add("'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss") & "'")
                    Else
                        values.Add(modDBaseHelper.CheckString(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
                    End If
                Next
                rows.Add("(" & String.Join(",", values) & ")")
            Next
            Return "INSERT INTO `" & table & "` (" & columns & ") VALUES " & String.Join(",", rows) & ";"
        End Using
    End Function

    ''' <summary>
    ''' A time of the server's clock as this machine's clock shows it.
    ''' </summary>
    Public Function FromServerDate(serverTime As Date) As Date
        Return serverTime.AddSeconds(-gTZOffset)
    End Function

    ''' <summary>
    ''' The id of a "name" &amp; Chr(0) &amp; "id" item of a list box: the item at index, or the
    ''' selected item when index is -1; -1 when there is no such item.
    ''' </summary>
    Public Function GetIDFromLBox(list As ListBox, Optional index As Integer = -1) As Integer
        If list Is Nothing Then Return -1
        Dim item As Object = If(index < 0, list.SelectedItem, If(index < list.Items.Count, list.Items(index), Nothing))
        If item Is Nothing OrElse Not item.ToString().Contains(ChrW(0)) Then Return -1
        Return IDFromItem(item)
    End Function

    ''' <summary>
    ''' Lets the combo and list boxes of a window show "name" &amp; Chr(0) &amp; "id" items by their
    ''' name only.
    ''' </summary>
    Public Sub ModCombos(parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is ComboBox Then
                Dim cbx As ComboBox = DirectCast(c, ComboBox)
                If cbx.DrawMode = DrawMode.Normal Then
                    cbx.DrawMode = DrawMode.OwnerDrawFixed
                    AddHandler cbx.DrawItem, AddressOf DrawNameOnly
                End If
            ElseIf TypeOf c Is ListBox Then
                Dim lst As ListBox = DirectCast(c, ListBox)
                If lst.DrawMode = DrawMode.Normal Then
                    lst.DrawMode = DrawMode.OwnerDrawFixed
                    AddHandler lst.DrawItem, AddressOf DrawNameOnly
                End If
            End If
            If c.HasChildren Then ModCombos(c)
        Next
    End Sub

    ''' <summary>
    ''' The shown part of a "name" &amp; Chr(0) &amp; "id" item.
    ''' </summary>
    Public Function ItemName(item As Object) As String
        If item Is Nothing Then Return ""
        Dim s As String = item.ToString()
        Dim pos As Integer = s.IndexOf(ChrW(0))
        Return If(pos < 0, s, s.Substring(0, pos))
    End Function

    Private Sub DrawNameOnly(sender As Object, e As DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 Then
            Dim items As IList = If(TypeOf sender Is ComboBox, CType(DirectCast(sender, ComboBox).Items, IList), CType(DirectCast(sender, ListBox).Items, IList))
            Dim ctrl As Control = DirectCast(sender, Control)
            TextRenderer.DrawText(e.Graphics, ItemName(items(e.Index)), ctrl.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
        End If
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Shows a message in the first panel of a window's status bar.
    ''' </summary>
    Public Sub ComputerStatusBar(text As String, frm As Form)
        If frm Is Nothing Then Return
        For Each c As Control In frm.Controls
            If TypeOf c Is StatusBar AndAlso DirectCast(c, StatusBar).Panels.Count > 0 Then
                DirectCast(c, StatusBar).Panels(0).Text = text
                Return
            ElseIf TypeOf c Is StatusBar Then
                c.Text = text
                Return
            ElseIf TypeOf c Is StatusStrip AndAlso DirectCast(c, StatusStrip).Items.Count > 0 Then
                DirectCast(c, StatusStrip).Items(0).Text = text
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The MD5 checksum of a file as lower-case hex ("" when the file can't be read).
    ''' </summary>
    Public Function MD5hash(fileName As String) As String
        Try
            Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create(), stream As IO.FileStream = IO.File.OpenRead(fileName)
                Return BitConverter.ToString(md5.ComputeHash(stream)).Replace("-", "").ToLowerInvariant()
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists the user's ticket timers again in the main window.
    ''' </summary>
    Public Sub RefreshTimers()
        If g_Timers IsNot Nothing AndAlso objdbfrm IsNot Nothing Then g_Timers.RefreshMenus(objdbfrm)
    End Sub

#Region "Documents"
    ''' <summary>
    ''' Writes a document of the documents table to the temp folder under its file name and opens
    ''' it with the verb (Open, Edit, Print ...). Returns the path of the file, or "" when it could
    ''' not be written or opened. A file already open (a key of tempFiles) is not written again, so
    ''' its unsaved changes stay.
    ''' </summary>
    Public Function OpenFile(documentId As Integer, verb As String, tempFiles As Hashtable) As String
        Try
            Dim target As db = objdbfrm
            If target Is Nothing Then Return ""
            Dim parameters As New List(Of EvvaLin.Interfaces.IQueryParameter) From {New EvvaLin.Interfaces.QueryParameter("@ID", documentId.ToString())}
            Dim path As String
            Using ds As DataSet = target.ParameterizedQuery(CreateParameterizedQuery("SELECT `Filename`, `Data` FROM `documents` WHERE `DocumentID` = @ID;", parameters))
                If IsDataSetEmpty(ds) Then Return ""
                Dim row As DataRow = ds.Tables(0).Rows(0)
                Dim name As String = IO.Path.GetFileName(row("Filename").ToString())
                If name = "" Then name = "Document" & documentId
                Dim folder As String = Environment.ExpandEnvironmentVariables("%temp%")
                If folder.Contains("%") Then folder = IO.Path.GetTempPath()
                path = IO.Path.Combine(folder, name)
                If tempFiles Is Nothing OrElse Not tempFiles.Contains(path) Then
                    Dim v As Object = row("Data")
                    Dim data As Byte() = If(IsDBNull(v), New Byte() {}, If(TypeOf v Is Byte(), DirectCast(v, Byte()), System.Text.Encoding.GetEncoding(1252).GetBytes(v.ToString())))
                    IO.File.WriteAllBytes(path, data)
                End If
            End Using
            Dim info As New SHELLEXECUTEINFO With {.lpVerb = If(verb, "open").ToLowerInvariant(), .lpFile = path, .nShow = 1}
            info.cbSize = Runtime.InteropServices.Marshal.SizeOf(info)
            If LibWrap.ShellExecuteEX(info) = 0 Then Return ""
            Return path
        Catch ex As Exception
            LogEvent("OpenFile " & documentId & ": " & ex.Message)
            Return ""
        End Try
    End Function
#End Region
End Module

''' <summary>
''' A document of a client opened from the database into a temp file: its id, whether the file
''' was changed since (FW, the watcher of the file, sets it) and the database date it was read at.
''' </summary>
Public Structure Documents
    Public ID As Integer
    Public Changed As Boolean
    Public FileDate As Date
    Public FW As IO.FileSystemWatcher
End Structure
