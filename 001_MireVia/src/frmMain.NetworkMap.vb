''' <summary>
''' The network map of a client (Network Map of the tree menu): its locations, each with the
''' computers and network devices it holds, drawn as an image for frmImageViewer.
''' </summary>
Partial Class frmMain

    ''' <summary>
    ''' Draws the locations of clientId (every client for 0) as columns headed by the location
    ''' name, with a box per computer and network device below. With namesOnly False (Shift held)
    ''' each box also shows the address and whether the node answered in the last 15 minutes.
    ''' </summary>
    Private Function DrawNetwork(ByVal clientId As Integer, ByVal namesOnly As Boolean) As Image
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query =
            "SELECT l.LocationID, l.Name AS Location, c.Name, c.LocalAddress AS Address, c.LastContact, 'Computer' AS Kind FROM locations l JOIN computers c ON c.LocationID=l.LocationID WHERE (@cid=0 OR l.ClientID=@cid) " &
            "UNION ALL SELECT l.LocationID, l.Name, d.Name, d.IPAddress, d.LastContact, 'Device' FROM locations l JOIN networkdevices d ON d.LocationID=l.LocationID WHERE (@cid=0 OR l.ClientID=@cid) " &
            "ORDER BY 2, 6, 3"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@cid", clientId.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        Dim columns As New List(Of KeyValuePair(Of String, List(Of DataRow)))
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                If columns.Count = 0 OrElse columns(columns.Count - 1).Key <> row("Location").ToString() Then columns.Add(New KeyValuePair(Of String, List(Of DataRow))(row("Location").ToString(), New List(Of DataRow)))
                columns(columns.Count - 1).Value.Add(row)
            Next
        End If
        Const boxW As Integer = 180, boxH As Integer = 46, gap As Integer = 20, headH As Integer = 30
        Dim rows As Integer = 1
        For Each col In columns
            rows = Math.Max(rows, col.Value.Count)
        Next
        Dim bmp As New Bitmap(Math.Max(1, columns.Count) * (boxW + gap) + gap, headH + gap + rows * (boxH + gap) + gap)
        Using g As Graphics = Graphics.FromImage(bmp), font As New Font("Arial", 8)
            g.Clear(Color.White)
            If columns.Count = 0 Then g.DrawString("No computers or network devices.", font, Brushes.Black, gap, gap)
            For c As Integer = 0 To columns.Count - 1
                Dim x As Integer = gap + c * (boxW + gap)
                g.FillRectangle(Brushes.SteelBlue, x, gap \ 2, boxW, headH - gap \ 2)
                g.DrawString(columns(c).Key, font, Brushes.White, New RectangleF(x + 4, gap \ 2 + 4, boxW - 8, headH - gap \ 2 - 4))
                For r As Integer = 0 To columns(c).Value.Count - 1
                    Dim row As DataRow = columns(c).Value(r)
                    Dim y As Integer = headH + gap + r * (boxH + gap)
                    g.DrawLine(Pens.Gray, x + boxW \ 2, y - gap, x + boxW \ 2, y)
                    Dim online As Boolean = Not IsDBNull(row("LastContact")) AndAlso IsDate(row("LastContact")) AndAlso CDate(row("LastContact")) > Now.AddMinutes(-15)
                    g.FillRectangle(If(row("Kind").ToString() = "Computer", Brushes.LightYellow, Brushes.Honeydew), x, y, boxW, boxH)
                    g.DrawRectangle(If(online OrElse namesOnly, Pens.Black, Pens.Red), x, y, boxW, boxH)
                    Dim text As String = row("Name").ToString()
                    If Not namesOnly Then text &= vbCrLf & row("Address").ToString() & vbCrLf & If(online, "Online", "Offline")
                    g.DrawString(text, font, Brushes.Black, New RectangleF(x + 4, y + 3, boxW - 8, boxH - 6))
                Next
            Next
        End Using
        Return bmp
    End Function

End Class
