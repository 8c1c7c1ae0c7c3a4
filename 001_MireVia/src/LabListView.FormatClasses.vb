' Turns comma-separated format strings into per-column formatting, filter and icon rules for the
' list view, and tests cell text against those rules. Formating, Filtering and IconSelector each
' parse their whole string in the constructor. The conditions they build (ConditionalFormat,
' ConditionalIcon) inherit CompareResult and the Condition/CompareValue pair it reads from
' ConditionalStuct. Date keywords and ";;" escapes are resolved during parsing, so CompareResult
' sees only the final text. The resize handler keeps the inner list at least m_ListWidth by
' m_ListHeight, so the panel scrolls instead of shrinking the list.
Imports EvvaLin.Interfaces

Partial Public Class LabListView
    Inherits UserControl
    Implements ILabListView
#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' The list grows to fill the panel but never shrinks below m_ListWidth/m_ListHeight. For
    ''' example, with the panel 500 wide, the vertical scrollbar showing and m_ListWidth 300, the
    ''' width becomes Max(300, 482) = 482.
    ''' </summary>
    Private Sub pnlMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.pnlMain.VerticalScroll.Visible Then
            Me.lstMain.Width = Math.Max(Me.m_ListWidth, Me.pnlMain.Width - 18)
        Else
            Me.lstMain.Width = Math.Max(Me.m_ListWidth, Me.pnlMain.Width)
        End If
        ' Height always gives up 25 pixels of the panel, and 18 more while the horizontal
        ' scrollbar is visible.
        If Me.pnlMain.HorizontalScroll.Visible Then
            Me.lstMain.Height = Math.Max(Me.m_ListHeight, Me.pnlMain.Height - 43)
        Else
            Me.lstMain.Height = Math.Max(Me.m_ListHeight, Me.pnlMain.Height - 25)
        End If
    End Sub

    ''' <summary>
    ''' Layout is "ColumnName,FilterType[,CompareListMode[,FillInfo[,UseInSearch]]]". For example,
    ''' "Status,2,1" sets ColumnName "Status", FilterType 2 and CompareListMode 1, and leaves
    ''' FillInfo Nothing and UseInSearch 0.
    ''' </summary>
    Private Class Filtering
        Public ColumnName As String
        Public FilterType As Integer
        Public CompareListMode As Integer
        Public FillInfo As String
        Public UseInSearch As Integer

        Public Sub New(ByVal FormatString As String)
            ' FormatString must not be Nothing. An empty string or one with no comma leaves every
            ' field at its default, and non-numeric text in a numeric field makes CInt throw.
            If ((FormatString.Trim <> "") AndAlso FormatString.Contains(",")) Then
                Dim spl() As String = FormatString.Split(","c)
                Me.ColumnName = spl(0)
                Me.FilterType = CInt(spl(1))
                If (spl.Length > 2) Then Me.CompareListMode = CInt(spl(2))
                ' A literal comma inside FillInfo is written as ";;" because commas separate the
                ' fields.
                If (spl.Length > 3) Then Me.FillInfo = spl(3).Replace(";;", ",")
                If (spl.Length > 4) Then Me.UseInSearch = CInt(spl(4))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Holds the style overrides used when its condition matches. Color fields left as New Color
    ''' stay empty.
    ''' </summary>
    Private Class ConditionalFormat
        Inherits ConditionalStuct
        Public FontType As Font
        Public ForeColor As Color
        Public BackColor As Color
        Public Effect As Integer
    End Class

    Private Class ConditionalIcon
        Inherits ConditionalStuct
        Public IconIndex As Integer
    End Class

    ''' <summary>
    ''' Pieces are separated by "|". A "condition,value,icon" piece adds a ConditionalIcon, the
    ''' first numeric piece sets DefaultIconIndex, and any other text sets ColumnName (the last one
    ''' wins). For example, "Status|3|1,Done,5" gives column "Status", default icon 3, and one
    ''' condition with code 1, value "Done" and icon 5.
    ''' </summary>
    Private Class IconSelector
        Public DefaultIconIndex As Integer = -1
        Public Conditions As New ArrayList
        Public ColumnName As String = ""

        Public Sub New(ByVal FormatString As String)
            If FormatString Is Nothing Then Exit Sub
            If FormatString.Contains("|") Then
                Dim spl() As String = FormatString.Split("|"c)
                For Each s As String In spl
                    If s.Trim <> "" Then
                        If s.Contains(",") Then
                            Dim spl2() As String = s.Split(","c)
                            Dim c As New ConditionalIcon
                            ' A piece containing a comma needs at least three fields, with a
                            ' numeric first and third field. Otherwise CInt or the array index
                            ' throws out of the constructor.
                            c.Condition = CType(CInt(spl2(0)), Comparors)
                            c.CompareValue = (spl2(1)).Trim.Replace(";;", ",")
                            c.IconIndex = CInt(spl2(2))
                            Conditions.Add(c)
                        ElseIf IsNumeric(s) Then
                            If Me.DefaultIconIndex = -1 Then Me.DefaultIconIndex = CInt(s)
                        Else
                            Me.ColumnName = s.Trim
                        End If
                    End If
                Next
            ElseIf IsNumeric(FormatString) Then
                If Me.DefaultIconIndex = -1 Then Me.DefaultIconIndex = CInt(FormatString)
            End If
        End Sub
    End Class

    Private Class ConditionalStuct
        Public Condition As Comparors
        Public CompareValue As String

        ''' <summary>
        ''' Returns True when Result satisfies Condition against CompareValue. Any exception, such
        ''' as a Nothing argument or CLng overflow, yields False. Where both sides are numeric they
        ''' compare as Long after CLng rounding; otherwise as dates if both parse; otherwise as
        ''' text.
        ''' </summary>
        Public Function CompareResult(ByVal Result As String) As Boolean
            Dim tRet As Boolean = False
            Try
                Select Case Me.Condition
                    Case Comparors.AnyThing
                        ' Matches any text except the exact trimmed words "Closed" and "Timeout".
                        If Result.Trim <> "Closed" And Result.Trim() <> "Timeout" Then Return True
                    Case Comparors.Contains
                        ' Case-insensitive substring test. CompareValue is trimmed, but Result is
                        ' not.
                        If Result.ToLower.IndexOf(Me.CompareValue.ToLower.Trim) > -1 Then Return True
                    Case Comparors.Equals
                        ' "Closed" and "Timeout" never count as equal. The text fallback is a
                        ' case-sensitive prefix test, so "Pend" equals "Pending".
                        If Result.Trim = "Closed" OrElse Result.Trim = "Timeout" Then
                            Return False
                        ElseIf IsNumeric(Me.CompareValue.Trim) And IsNumeric(Result.Trim) Then
                            If CLng(Me.CompareValue.Trim) = CLng(Result.Trim) Then Return True
                        ElseIf IsDate(Me.CompareValue.Trim) And IsDate(Result.Trim) Then
                            If CDate(Me.CompareValue.Trim) = CDate(Result.Trim) Then Return True
                        ElseIf Result.Trim.StartsWith(Me.CompareValue.Trim) Then
                            Return True
                        End If
                    Case Comparors.GreaterThan
                        ' Holds when Result is greater than CompareValue: with CompareValue "10"
                        ' and Result "12", 10 < 12 gives True.
                        If IsNumeric(Result.Trim) And IsNumeric(Me.CompareValue) Then
                            If CLng(Me.CompareValue) < CLng(Result.Trim) Then Return True
                        ElseIf IsDate(Result.Trim) And IsDate(Me.CompareValue) Then
                            If CDate(Me.CompareValue) < CDate(Result.Trim) Then Return True
                        Else
                            Return False
                        End If
                    Case Comparors.LessThan
                        If IsNumeric(Result.Trim) And IsNumeric(Me.CompareValue) Then
                            If CLng(Me.CompareValue) > CLng(Result.Trim) Then Return True
                        ElseIf IsDate(Result.Trim) And IsDate(Me.CompareValue) Then
                            If CDate(Me.CompareValue) > CDate(Result.Trim) Then Return True
                        Else
                            Return False
                        End If
                    Case Comparors.NotEquals
                        ' Uses the same numeric, date and prefix order as Equals, without the
                        ' Closed/Timeout check, so "Closed" vs "Open" is True.
                        If IsNumeric(Me.CompareValue.Trim) And IsNumeric(Result.Trim) Then
                            If CLng(Me.CompareValue.Trim) <> CLng(Result.Trim) Then Return True
                        ElseIf IsDate(Me.CompareValue.Trim) And IsDate(Result.Trim) Then
                            If CDate(Me.CompareValue.Trim) <> CDate(Result.Trim) Then Return True
                        Else
                            If Result.Trim.StartsWith(Me.CompareValue.Trim) = False Then Return True
                        End If
                    Case Comparors.InSet
                        ' InSet compare value separated by ,  ie 0,1,2,4,45,6,7,877 
                        If Me.CompareValue.IndexOf(","c) > -1 Then
                            Dim tmpRet As Boolean = False
                            Dim spl() As String = Me.CompareValue.Split(","c)
                            For Each s As String In spl
                                If s.Length > 0 AndAlso s = Result.Trim Then
                                    tmpRet = True
                                    Exit For
                                End If
                            Next
                            Return tmpRet
                        Else
                            Return False
                        End If
                    Case Comparors.Between
                        ' CompareValue has the form "low and high" with both bounds inclusive. For
                        ' "5 and 10", Results "5", "7" and "10" match and "11" does not. Values
                        ' are converted with CInt.
                        If Me.CompareValue.IndexOf(" and ") > -1 AndAlso IsNumeric(Result) Then
                            Dim tmpRet As Boolean = False
                            Dim spl() As String = Split(Me.CompareValue, " and ")
                            If spl.Length > 1 AndAlso IsNumeric(spl(0)) AndAlso IsNumeric(spl(1)) Then
                                If CInt(Result) >= CInt(spl(0)) AndAlso CInt(Result) <= CInt(spl(1)) Then tRet = True
                            Else
                                Return False
                            End If
                        Else
                            Return False
                        End If
                End Select
            Catch ex As Exception
                Return False
            End Try
            ' A case that reaches here without an explicit Return gives False, unless the Between
            ' test set tRet.
            Return tRet
        End Function
    End Class

    ''' <summary>
    ''' Fields 0 to 8 are ColumnName, font style, fore color, back color, alignment, OnNull,
    ''' FieldDivider, PreFix and Suffix. After them come groups of six: condition code, value, font
    ''' style, fore color, back color and effect.
    ''' </summary>
    Private Class Formating
        Public ColumnName As String
        Public FontType As Font
        Public ForeColor As Color
        Public BackColor As Color
        Public Alignment As HorizontalAlignment
        Public OnNull As String
        Public FieldDivider As Integer
        Public PreFix As String
        Public Suffix As String
        Public Conditions As ArrayList

        Public Sub New(ByVal FormatString As String)
            If ((FormatString.Trim <> "") AndAlso FormatString.Contains(",")) Then
                Dim spl() As String = FormatString.Split(","c)
                ' With fewer than nine fields the base properties stay unset, though conditions
                ' are still read when more than 14 fields exist.
                If (spl.Length >= 9) Then
                    Me.ColumnName = spl(0)
                    Me.FontType = Nothing
                    If (IsNumeric(spl(1))) Then
                        ' A style of -1 or lower, or non-numeric text, leaves FontType Nothing,
                        ' meaning no font override. Otherwise the font is Tahoma 8.25pt in that
                        ' style.
                        If (CInt(spl(1)) > -1) Then Me.FontType = New Font("Tahoma", 8.25F, CType(CInt(spl(1)), FontStyle), GraphicsUnit.Point, CType(0, Byte))
                    End If
                    Me.ForeColor = New Color
                    ' Colors are six hex digits read as RGB pairs, so "FF8000" gives 255,128,0. A
                    ' blank field keeps the empty Color, and fewer than six digits throws.
                    If (spl(2).Trim <> "") Then Me.ForeColor = Color.FromArgb(CInt("&H" & spl(2).Substring(0, 2)), CInt("&H" & spl(2).Substring(2, 2)), CInt("&H" & spl(2).Substring(4, 2)))
                    Me.BackColor = New Color
                    If (spl(3).Trim <> "") Then Me.BackColor = Color.FromArgb(CInt("&H" & spl(3).Substring(0, 2)), CInt("&H" & spl(3).Substring(2, 2)), CInt("&H" & spl(3).Substring(4, 2)))
                    Me.Alignment = CType(CInt(spl(4)), HorizontalAlignment)
                    ' Commas split the fields, so a comma inside OnNull, PreFix, Suffix or a condition's
                    ' value is written as ";;".
                    Me.OnNull = spl(5).Trim.Replace(";;", ",")
                    Me.FieldDivider = CInt(spl(6).Trim)
                    Me.PreFix = spl(7).Replace(";;", ",")
                    Me.Suffix = spl(8).Replace(";;", ",")
                End If
                ' Conditions stays Nothing unless at least one full group exists (field 14 or
                ' later). Extra fields must come in complete groups of six, or reading
                ' spl(loopIndex + 5) goes past the array and throws.
                If (spl.Length > 14) Then
                    Me.Conditions = New ArrayList
                    For loopIndex As Integer = 9 To spl.Length - 1 Step 6
                        Dim c As New ConditionalFormat
                        c.Condition = CType(CInt(spl(loopIndex)), Comparors)
                        ' Date keywords are turned into text once, here. Later comparisons
                        ' therefore use the moment this Formating was built, and CompareResult
                        ' parses that text back with IsDate/CDate.
                        If spl(loopIndex + 1).Trim() = "NOW()" Then
                            c.CompareValue = Now.ToString()
                        ElseIf spl(loopIndex + 1).Trim() = "LASTWEEK()" Then
                            c.CompareValue = DateAdd(DateInterval.WeekOfYear, -1, Now).ToString()
                        ElseIf spl(loopIndex + 1).Trim() = "LASTMONTH()" Then
                            c.CompareValue = DateAdd(DateInterval.Month, -1, Now).ToString()
                        ElseIf spl(loopIndex + 1).Trim() = "NEXTWEEK()" Then
                            c.CompareValue = DateAdd(DateInterval.WeekOfYear, 1, Now).ToString()
                        Else
                            c.CompareValue = spl(loopIndex + 1).Trim.Replace(";;", ",")
                        End If
                        c.FontType = Nothing
                        ' An empty or non-numeric style field leaves the condition without a font
                        ' override.
                        If IsNumeric(spl(loopIndex + 2)) Then
                            c.FontType = New Font("Tahoma", 8.25F, CType(CInt(spl(loopIndex + 2)), FontStyle), GraphicsUnit.Point, CType(0, Byte))
                        End If
                        c.ForeColor = New Color
                        If (spl(loopIndex + 3).Trim <> "") Then c.ForeColor = Color.FromArgb(CInt("&H" & spl(loopIndex + 3).Substring(0, 2)), CInt("&H" & spl(loopIndex + 3).Substring(2, 2)), CInt("&H" & spl(loopIndex + 3).Substring(4, 2)))
                        c.BackColor = New Color
                        If (spl(loopIndex + 4).Trim <> "") Then c.BackColor = Color.FromArgb(CInt("&H" & spl(loopIndex + 4).Substring(0, 2)), CInt("&H" & spl(loopIndex + 4).Substring(2, 2)), CInt("&H" & spl(loopIndex + 4).Substring(4, 2)))
                        c.Effect = CInt(spl(loopIndex + 5))
                        Me.Conditions.Add(c)
                    Next
                End If
            End If
        End Sub
    End Class

#Region "Declares"

    ''' <summary>
    ''' Reports progress as a current value against its maximum.
    ''' </summary>
    Public Delegate Sub ProgressChangedEventHandler(ByVal Value As Integer, ByVal maxValue As Integer)

#End Region


#Region "ILabListView"

    Public Delegate Sub RefreshListCompleteEventHandler(sender As Object, e As EventArgs)
    Delegate Sub dsRefreshColumns(ByVal value As Boolean)
    Delegate Sub dsRefreshList()

#End Region

End Class
