''' <summary>
''' The field rows of the report window (see BuildPanel) as labels and as record selection
''' criteria: each input's Tag is its kind (N number, D date, T time, S text), "|", and the report
''' field, e.g. "S|{computers.Name}".
''' </summary>
Partial Public Class frmReport

    ''' <summary>
    ''' A readable label for a field or formula name: "{Computers.OS}" gives "Computers OS",
    ''' "{@Filter_Days}" gives "Filter Days".
    ''' </summary>
    Private Shared Function TableToColumnName(ByVal name As String) As String
        If name Is Nothing Then Return ""
        Return name.Replace("{", "").Replace("}", "").Replace("@", "").Replace("."c, " "c).Replace("_"c, " "c).Trim()
    End Function

    ''' <summary>
    ''' The criteria of one field row, led by " and " when Selection already holds criteria; "" when
    ''' the row sets none (empty text, or an unticked date or time range).
    ''' </summary>
    Private Function ProcessSelectionFromPanel(ByVal pnl As Panel) As String
        Dim op As ComboBox = Nothing
        Dim rangeCheck As CheckBox = Nothing
        Dim inputs As New List(Of Control)
        ' The row's controls are docked in the order they were added, which BringToFront gave
        ' the reverse z-order: read them back in the added order.
        For i As Integer = pnl.Controls.Count - 1 To 0 Step -1
            Dim c As Control = pnl.Controls(i)
            If TypeOf c Is CheckBox Then
                rangeCheck = DirectCast(c, CheckBox)
            ElseIf TypeOf c Is ComboBox Then
                op = DirectCast(c, ComboBox)
            ElseIf (TypeOf c Is TextBox OrElse TypeOf c Is DateTimePicker) AndAlso TypeOf c.Tag Is String AndAlso CStr(c.Tag).IndexOf("|"c) = 1 Then
                inputs.Add(c)
            End If
        Next
        If inputs.Count = 0 Then Return ""
        Dim kind As String = CStr(inputs(0).Tag).Substring(0, 1)
        Dim field As String = CStr(inputs(0).Tag).Substring(2)
        Dim criteria As String = ""

        Select Case kind
            Case "N"
                Dim value As String = inputs(0).Text.Trim()
                If value = "" OrElse Not IsNumeric(value) Then Return ""
                Dim operators As String() = {"=", ">", "<", ">=", "<=", "<>"}
                criteria = String.Format("{0} {1} {2}", field, operators(Math.Max(0, If(op Is Nothing, 0, op.SelectedIndex))), Val(value).ToString(Globalization.CultureInfo.InvariantCulture))
            Case "D", "T"
                If rangeCheck IsNot Nothing AndAlso Not rangeCheck.Checked Then Return ""
                If inputs.Count < 2 Then Return ""
                Dim fromValue As Date = DirectCast(inputs(0), DateTimePicker).Value
                Dim toValue As Date = DirectCast(inputs(1), DateTimePicker).Value
                If kind = "D" Then
                    criteria = String.Format("{0} in DateTime({1},{2},{3},0,0,0) to DateTime({4},{5},{6},23,59,59)", field,
                                             fromValue.Year, fromValue.Month, fromValue.Day, toValue.Year, toValue.Month, toValue.Day)
                Else
                    criteria = String.Format("{0} in Time({1},{2},{3}) to Time({4},{5},{6})", field,
                                             fromValue.Hour, fromValue.Minute, fromValue.Second, toValue.Hour, toValue.Minute, toValue.Second)
                End If
            Case "S"
                Dim value As String = inputs(0).Text.Trim()
                If value = "" Then Return ""
                Dim choice As Integer = If(op Is Nothing, 0, op.SelectedIndex)
                Select Case choice
                    Case 2, 5 ' In, Not In: a comma-separated list
                        Dim items As New List(Of String)
                        For Each item As String In value.Split(","c)
                            If item.Trim() <> "" Then items.Add(FormulaText(item.Trim()))
                        Next
                        criteria = String.Format("{0} in [{1}]", field, String.Join(",", items))
                    Case 1, 4 ' Equals, Not Equals
                        criteria = String.Format("{0} = {1}", field, FormulaText(value))
                    Case Else ' Like, Not Like: * and ? are the wildcards (% and _ are turned into them)
                        criteria = String.Format("{0} like {1}", field, FormulaText(value))
                End Select
                If choice >= 3 Then criteria = "not (" & criteria & ")"
            Case Else
                Return ""
        End Select

        If Selection IsNot Nothing AndAlso Selection.Length > 0 Then Return " and " & criteria
        Return criteria
    End Function

    ''' <summary>
    ''' A text value as a formula string literal (double quotes doubled).
    ''' </summary>
    Private Shared Function FormulaText(ByVal value As String) As String
        Return """" & value.Replace("""", """""") & """"
    End Function

End Class
