' Fills one section of the lvMain list view with a single page of search results for a chosen
' category, inserting the rows directly below the heading item at index i. The category picks a
' stored procedure. That procedure gets the escaped search text, the category's own g_*Page
' counter, the page size from txtPageSize and the current user's ID. The heading is rewritten to
' end in "(PageN)" before the query runs. Each row becomes a ListViewItem tagged "ID-" plus column
' 0, and five categories keep only rows whose value in one chosen column is a key in
' objCache.Clients.
Imports MySql.Data.MySqlClient

Partial Public Class frmDataMine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller sets the category's page counter before calling, and i must index an existing
    ''' item, since lvMain.Items(i) is read with no range check; a bad i throws and ends in the
    ''' outer Catch. search may be Nothing. All nine case labels follow the same order:
    ''' psRemoveRows, build the call, psCheckColumns, rewrite the heading, run the query, insert the
    ''' rows, dispose the result. They differ only in procedure, counter, column count, column
    ''' layout and filter column.
    ''' </summary>
    Sub psFillArea(ByVal i As Integer, ByVal category As String, ByVal search As String)
        Try
            ' Starts at 1 so the first result lands at i + 1, just under the heading. It only
            ' advances when an item is really inserted, so rows skipped by a filter leave no gaps
            ' between the inserted items.
            Dim rowIndex As Integer = 1
            ' CInt throws on text that is not a number, such as an empty box. The outer Catch then
            ' logs it before psRemoveRows or any query has run, so the section is left exactly as
            ' it was.
            Dim intPageSize As Integer = CInt(txtPageSize.Text)

            ' There is no upper bound, only a floor: "0" or "-3" both give pages of 10 rows, while
            ' "250" is passed through unchanged.
            If intPageSize <= 0 Then intPageSize = 10
            Dim ds As New DataSet
            ' If turns a Nothing search into an empty string before escaping. EscapeString escapes
            ' quote and backslash characters so the text stays inside the single-quoted first
            ' argument of each call below. The other three arguments are numbers joined in without
            ' quotes.
            Dim safeSearch As String = MySqlHelper.EscapeString(If(search, ""))

            ' Every case sets .SQLString on objDB and then hands that same string back to
            ' .ExecuteDataTable, so the string must be complete before the query line.
            With objDB
                ' psRemoveRows is called before the category is matched, so it runs even when the
                ' category matches no case. Each step-back call below runs it again before
                ' inserting, so a repeat call starts from the same point as the first.
                psRemoveRows(i)
                ' UCase makes the match ignore case, so "contacts" and "Contacts" both reach the
                ' CONTACTS case. A category matching none of the nine labels does nothing after
                ' psRemoveRows.
                Select Case UCase(category)
                    Case "CONTACTS"
                        ' Argument order for every procedure is search text, page number, page
                        ' size, user ID. g_ContactsPage is read here and is also the counter the
                        ' step-back below lowers.
                        .SQLString = "call sp_ContactSimpleSearch('" & safeSearch & "', " & g_ContactsPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        ' The 17 matches the cells each contact item gets: Text from column 1 plus
                        ' sixteen sub items from columns 2 to 17.
                        psCheckColumns(17)

                        ' The heading is rewritten before the query runs, so it already shows the
                        ' requested page. If that page turns out empty, the step-back call
                        ' rewrites it again with the lowered number.
                        If g_ContactsPage = 1 Then
                            ' On page 1 the heading may still carry an older suffix. Dropping the
                            ' closing parenthesis and the trailing digits removes the old number,
                            ' so "Contacts (Page3)" becomes "Contacts (Page1)". A "(" at position
                            ' 0 is not counted, and then " (Page1)" is appended instead.
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_ContactsPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            ' Later pages expect the heading to already end in a page
                            ' number and ")", as page 1 leaves it. For example, "Contacts (Page1)"
                            ' on page 2 becomes "Contacts (Page2)".
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_ContactsPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ' The result is used as a DataSet and only its first table is read. A
                        ' result with no tables makes Tables(0) throw, which ends in the outer
                        ' Catch.
                        ds = .ExecuteDataTable(.SQLString)
                        ' A Nothing result skips both the rows and the step-back, so the section
                        ' keeps only its heading with the new page number.
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    Dim lvItem As New ListViewItem


                                    ' The Tag carries the row's key as text, for example key 42
                                    ' gives "ID-42". A null key leaves Tag as Nothing for that
                                    ' item.
                                    If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                    ' Text is set from column 1 without CStr, relying on implicit
                                    ' conversion. A null cell leaves the item's Text empty.
                                    If Not (dr.IsNull(1)) Then lvItem.Text = dr.Item(1)
                                    ' A null cell adds an empty sub item, so every later value in
                                    ' that row stays under its own column.
                                    If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")

                                    If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(6)) Then lvItem.SubItems.Add(CStr(dr.Item(6))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(7)) Then lvItem.SubItems.Add(CStr(dr.Item(7))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(8)) Then lvItem.SubItems.Add(CStr(dr.Item(8))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(9)) Then lvItem.SubItems.Add(CStr(dr.Item(9))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(10)) Then lvItem.SubItems.Add(CStr(dr.Item(10))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(11)) Then lvItem.SubItems.Add(CStr(dr.Item(11))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(12)) Then lvItem.SubItems.Add(CStr(dr.Item(12))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(13)) Then lvItem.SubItems.Add(CStr(dr.Item(13))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(14)) Then lvItem.SubItems.Add(CStr(dr.Item(14))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(15)) Then lvItem.SubItems.Add(CStr(dr.Item(15))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(16)) Then lvItem.SubItems.Add(CStr(dr.Item(16))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(17)) Then lvItem.SubItems.Add(CStr(dr.Item(17))) Else lvItem.SubItems.Add("")
                                    ' Inserting at i + rowIndex keeps the rows in query order
                                    ' right after the heading and pushes later sections down. With
                                    ' the heading at 5, three rows land at 6, 7 and 8.
                                    lvMain.Items.Insert(i + (rowIndex), lvItem)
                                    rowIndex = rowIndex + 1
                                Next
                            Else
                                ' An empty page after page 1 steps the counter back one and runs
                                ' the fill again, so paging past the end shows the last page that
                                ' had rows. The repeat call rebuilds the heading text and reruns
                                ' the query, and Exit Sub returns at once because that call has
                                ' already done the work.
                                If g_ContactsPage > 1 Then
                                    ' With g_ContactsPage at 4 and page 4 empty, the counter
                                    ' becomes 3 and the call reruns with "(Page3)". If page 3 is
                                    ' also empty it drops to 2, and so on. It stops at 1 at the
                                    ' lowest, because the test needs a page above 1.
                                    g_ContactsPage = g_ContactsPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' Disposal has its own Try, so a failure here is logged with its own
                        ' message and does not reach the outer Catch. When ExecuteDataTable
                        ' returned Nothing, ds.Dispose throws and this Catch logs it.
                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            LogException(ex, "Error disposing dataset in psFillArea: ")
                        End Try

                    Case "CLIENTS"
                        ' Same argument order as the contacts call, driven by g_ClientsPage.
                        .SQLString = "call sp_ClientSimpleSearch('" & safeSearch & "', " & g_ClientsPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        ' 11 cells per item: Text from column 1 plus ten sub items from columns 2
                        ' to 11.
                        psCheckColumns(11)

                        ' Same heading rewrite as the contacts case. A heading left at "Clients
                        ' (Page2)" and reset to page 1 takes the first branch and becomes "Clients
                        ' (Page1)".
                        If g_ClientsPage = 1 Then
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_ClientsPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_ClientsPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ds = .ExecuteDataTable(.SQLString)
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    Dim lvItem As New ListViewItem
                                    ' Only rows whose column 0, as an integer, is a key in
                                    ' objCache.Clients become items. Other rows are dropped and
                                    ' rowIndex does not move, so the shown rows can be fewer than
                                    ' the page size.
                                    If objCache.Clients.ContainsKey(CInt(dr(0))) Then
                                        If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                        If Not (dr.IsNull(1)) Then lvItem.Text = dr.Item(1)
                                        If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(6)) Then lvItem.SubItems.Add(CStr(dr.Item(6))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(7)) Then lvItem.SubItems.Add(CStr(dr.Item(7))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(8)) Then lvItem.SubItems.Add(CStr(dr.Item(8))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(9)) Then lvItem.SubItems.Add(CStr(dr.Item(9))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(10)) Then lvItem.SubItems.Add(CStr(dr.Item(10))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(11)) Then lvItem.SubItems.Add(CStr(dr.Item(11))) Else lvItem.SubItems.Add("")
                                        lvMain.Items.Insert(i + (rowIndex), lvItem)
                                        rowIndex = rowIndex + 1
                                    End If
                                Next
                            Else
                                ' The step-back looks only at the raw row count. A page whose rows
                                ' were all dropped by the filter above leaves the section empty
                                ' without going back a page.
                                If g_ClientsPage > 1 Then
                                    g_ClientsPage = g_ClientsPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If

                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            LogException(ex, "Error disposing dataset in psFillArea: ")
                        End Try

                    Case "TICKETS"
                        ' Same call pattern for tickets, using g_TicketsPage.
                        .SQLString = "call sp_TicketSimpleSearch('" & safeSearch & "', " & g_TicketsPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        ' 6 cells per ticket item: Text from column 0 plus five sub items from
                        ' columns 1 to 5.
                        psCheckColumns(6)


                        If g_TicketsPage = 1 Then
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_TicketsPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            ' TrimEnd removes every trailing digit, so multi-digit pages work both
                            ' ways. "Tickets (Page9)" on page 10 becomes "Tickets (Page" and then
                            ' "Tickets (Page10)", and going back to 9 trims both digits of 10.
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_TicketsPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ds = .ExecuteDataTable(.SQLString)
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    ' The filter reads column 6, which is not shown in the item,
                                    ' and keeps the row only if that value is a key in
                                    ' objCache.Clients.
                                    If objCache.Clients.ContainsKey(CInt(dr(6))) Then
                                        Dim lvItem As New ListViewItem
                                        If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                        ' Text and Tag both come from column 0, so a ticket's
                                        ' first cell shows its key. The sub items then start at
                                        ' column 1, one column earlier than in the other
                                        ' categories.
                                        If Not (dr.IsNull(0)) Then lvItem.Text = dr.Item(0)
                                        If Not (dr.IsNull(1)) Then lvItem.SubItems.Add(CStr(dr.Item(1))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")
                                        lvMain.Items.Insert(i + (rowIndex), lvItem)
                                        rowIndex = rowIndex + 1
                                    End If
                                Next
                            Else
                                ' Same step-back as the contacts case. Because of the filter
                                ' above, it only fires when the procedure returned no rows at all,
                                ' not when every row was dropped.
                                If g_TicketsPage > 1 Then
                                    g_TicketsPage = g_TicketsPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If

                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            LogException(ex, "Error disposing dataset in psFillArea: ")
                        End Try

                    Case "COMPUTERS"
                        ' g_ComputersPage is shared with the COMPUTERS FAST case, so paging in
                        ' either one moves the page the other starts on.
                        .SQLString = "call sp_ComputerSimpleSearch('" & safeSearch & "', " & g_ComputersPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        ' 22 cells per computer item: Text from column 1 plus twenty-one sub items
                        ' from columns 2 to 22.
                        psCheckColumns(22)

                        If g_ComputersPage = 1 Then
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_ComputersPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_ComputersPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ' Same step-back, Nothing and disposal handling as the contacts case. This
                        ' case has no objCache filter, so every returned row is shown.
                        ds = .ExecuteDataTable(.SQLString)
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    Dim lvItem As New ListViewItem

                                    If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                    If Not (dr.IsNull(1)) Then lvItem.Text = dr.Item(1)

                                    If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(6)) Then lvItem.SubItems.Add(CStr(dr.Item(6))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(7)) Then lvItem.SubItems.Add(CStr(dr.Item(7))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(8)) Then lvItem.SubItems.Add(CStr(dr.Item(8))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(9)) Then lvItem.SubItems.Add(CStr(dr.Item(9))) Else lvItem.SubItems.Add("")

                                    If Not (dr.IsNull(10)) Then lvItem.SubItems.Add(CStr(dr.Item(10))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(11)) Then lvItem.SubItems.Add(CStr(dr.Item(11))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(12)) Then lvItem.SubItems.Add(CStr(dr.Item(12))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(13)) Then lvItem.SubItems.Add(CStr(dr.Item(13))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(14)) Then lvItem.SubItems.Add(CStr(dr.Item(14))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(15)) Then lvItem.SubItems.Add(CStr(dr.Item(15))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(16)) Then lvItem.SubItems.Add(CStr(dr.Item(16))) Else lvItem.SubItems.Add("")

                                    ' A null cell adds an empty sub item, so the values after it
                                    ' stay under their own headings.
                                    If Not (dr.IsNull(17)) Then
                                        lvItem.SubItems.Add(CStr(dr.Item(17)))
                                    Else
                                        lvItem.SubItems.Add("")
                                    End If

                                    If Not (dr.IsNull(18)) Then
                                        lvItem.SubItems.Add(CStr(dr.Item(18)))
                                    Else
                                        lvItem.SubItems.Add("")
                                    End If

                                    If Not (dr.IsNull(19)) Then lvItem.SubItems.Add(CStr(dr.Item(19))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(20)) Then lvItem.SubItems.Add(CStr(dr.Item(20))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(21)) Then lvItem.SubItems.Add(CStr(dr.Item(21))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(22)) Then lvItem.SubItems.Add(CStr(dr.Item(22))) Else lvItem.SubItems.Add("")
                                    lvMain.Items.Insert(i + rowIndex, lvItem)
                                    rowIndex = rowIndex + 1
                                Next
                            Else
                                If g_ComputersPage > 1 Then
                                    g_ComputersPage = g_ComputersPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If

                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            ' Plays the same role as the disposal Catch in the other cases; only
                            ' the logged message text differs.
                            LogException(ex, "Error during rd.Dispose: ")
                        End Try
                    Case "COMPUTERS FAST"
                        ' Differs from COMPUTERS only in the procedure called. It uses the same
                        ' counter, the same 22 cells and the same column positions. A section
                        ' paged to 3 here makes the next COMPUTERS fill also ask for page 3.
                        .SQLString = "call sp_ComputerFastSimpleSearch('" & safeSearch & "', " & g_ComputersPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        psCheckColumns(22)

                        If g_ComputersPage = 1 Then
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_ComputersPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_ComputersPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ' The row mapping below reads columns 0 to 22 exactly as the COMPUTERS
                        ' case does, so both procedures' result columns land in the same cells.
                        ds = .ExecuteDataTable(.SQLString)
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    Dim lvItem As New ListViewItem

                                    If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                    If Not (dr.IsNull(1)) Then lvItem.Text = dr.Item(1)

                                    If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(6)) Then lvItem.SubItems.Add(CStr(dr.Item(6))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(7)) Then lvItem.SubItems.Add(CStr(dr.Item(7))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(8)) Then lvItem.SubItems.Add(CStr(dr.Item(8))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(9)) Then lvItem.SubItems.Add(CStr(dr.Item(9))) Else lvItem.SubItems.Add("")

                                    If Not (dr.IsNull(10)) Then lvItem.SubItems.Add(CStr(dr.Item(10))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(11)) Then lvItem.SubItems.Add(CStr(dr.Item(11))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(12)) Then lvItem.SubItems.Add(CStr(dr.Item(12))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(13)) Then lvItem.SubItems.Add(CStr(dr.Item(13))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(14)) Then lvItem.SubItems.Add(CStr(dr.Item(14))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(15)) Then lvItem.SubItems.Add(CStr(dr.Item(15))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(16)) Then lvItem.SubItems.Add(CStr(dr.Item(16))) Else lvItem.SubItems.Add("")

                                    If Not (dr.IsNull(17)) Then
                                        lvItem.SubItems.Add(CStr(dr.Item(17)))
                                    Else
                                        lvItem.SubItems.Add("")
                                    End If

                                    If Not (dr.IsNull(18)) Then
                                        lvItem.SubItems.Add(CStr(dr.Item(18)))
                                    Else
                                        lvItem.SubItems.Add("")
                                    End If

                                    If Not (dr.IsNull(19)) Then lvItem.SubItems.Add(CStr(dr.Item(19))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(20)) Then lvItem.SubItems.Add(CStr(dr.Item(20))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(21)) Then lvItem.SubItems.Add(CStr(dr.Item(21))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(22)) Then lvItem.SubItems.Add(CStr(dr.Item(22))) Else lvItem.SubItems.Add("")
                                    lvMain.Items.Insert(i + rowIndex, lvItem)
                                    rowIndex = rowIndex + 1
                                Next
                            Else
                                ' Lowers the shared g_ComputersPage, so a step-back here also
                                ' changes the page the COMPUTERS case uses next.
                                If g_ComputersPage > 1 Then
                                    g_ComputersPage = g_ComputersPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If

                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            LogException(ex, "Error disposing dataset in psFillArea: ")
                        End Try
                    Case "LOCATIONS"
                        ' Same call pattern for locations, using g_LocationsPage.
                        .SQLString = "call sp_LocationSimpleSearch('" & safeSearch & "', " & g_LocationsPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        ' 8 cells per location item: Text from column 1 plus seven sub items from
                        ' columns 2 to 8.
                        psCheckColumns(8)

                        If g_LocationsPage = 1 Then
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_LocationsPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_LocationsPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ds = .ExecuteDataTable(.SQLString)
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    ' The filter reads column 9, one past the last shown column,
                                    ' and keeps only rows whose value there is a key in
                                    ' objCache.Clients.
                                    If objCache.Clients.ContainsKey(CInt(dr(9))) Then
                                        Dim lvItem As New ListViewItem
                                        If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                        If Not (dr.IsNull(1)) Then lvItem.Text = dr.Item(1)
                                        If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(6)) Then lvItem.SubItems.Add(CStr(dr.Item(6))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(7)) Then lvItem.SubItems.Add(CStr(dr.Item(7))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(8)) Then lvItem.SubItems.Add(CStr(dr.Item(8))) Else lvItem.SubItems.Add("")
                                        lvMain.Items.Insert(i + rowIndex, lvItem)
                                        rowIndex = rowIndex + 1
                                    End If
                                Next
                            Else
                                If g_LocationsPage > 1 Then
                                    g_LocationsPage = g_LocationsPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If

                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            LogException(ex, "Error disposing dataset in psFillArea: ")
                        End Try

                    Case "PRODUCT KEYS"
                        ' Same call pattern for product keys, using g_ProductKeysPage.
                        .SQLString = "call sp_ProductKeySimpleSearch('" & safeSearch & "', " & g_ProductKeysPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        ' 6 cells per item: Text from column 1 plus five sub items from columns 2
                        ' to 6.
                        psCheckColumns(6)

                        If g_ProductKeysPage = 1 Then
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_ProductKeysPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_ProductKeysPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ds = .ExecuteDataTable(.SQLString)
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    ' The filter reads column 7, just past the shown columns. A
                                    ' row whose value there is not a key in objCache.Clients is
                                    ' skipped without moving rowIndex.
                                    If objCache.Clients.ContainsKey(CInt(dr(7))) Then
                                        Dim lvItem As New ListViewItem
                                        If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                        If Not (dr.IsNull(1)) Then lvItem.Text = dr.Item(1)
                                        If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(6)) Then lvItem.SubItems.Add(CStr(dr.Item(6))) Else lvItem.SubItems.Add("")
                                        lvMain.Items.Insert(i + rowIndex, lvItem)
                                        rowIndex = rowIndex + 1
                                    End If
                                Next
                            Else
                                If g_ProductKeysPage > 1 Then
                                    g_ProductKeysPage = g_ProductKeysPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If

                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            LogException(ex, "Error disposing dataset in psFillArea: ")
                        End Try

                    Case "PASSWORDS"
                        ' Same call pattern for passwords, using g_PasswordsPage.
                        .SQLString = "call sp_PasswordSimpleSearch('" & safeSearch & "', " & g_PasswordsPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        ' 5 cells per item: Text from column 1 plus four sub items from columns 2
                        ' to 5.
                        psCheckColumns(5)

                        If g_PasswordsPage = 1 Then
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_PasswordsPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_PasswordsPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ds = .ExecuteDataTable(.SQLString)
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    ' The filter reads column 6, just past the shown columns, so
                                    ' only rows whose value there is a key in objCache.Clients
                                    ' appear.
                                    If objCache.Clients.ContainsKey(CInt(dr(6))) Then
                                        Dim lvItem As New ListViewItem
                                        If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                        If Not (dr.IsNull(1)) Then lvItem.Text = dr.Item(1)
                                        If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                        If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")
                                        lvMain.Items.Insert(i + rowIndex, lvItem)
                                        rowIndex = rowIndex + 1
                                    End If
                                Next
                            Else
                                If g_PasswordsPage > 1 Then
                                    g_PasswordsPage = g_PasswordsPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If

                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            LogException(ex, "Error disposing dataset in psFillArea: ")
                        End Try

                    Case "NETWORK DEVICES"
                        ' Same call pattern for network devices, using g_NetworkDevicesPage.
                        .SQLString = "call sp_NetworkDeviceSimpleSearch('" & safeSearch & "', " & g_NetworkDevicesPage & ", " & intPageSize & "," & g_Permissions.User.UserID & ")"
                        ' 8 cells per item: Text from column 1 plus seven sub items, taken from
                        ' columns 2, 3, 8, 4, 5, 6 and 7 in that order.
                        psCheckColumns(8)

                        If g_NetworkDevicesPage = 1 Then
                            If (lvMain.Items(i).Text).IndexOf("(") > 0 Then
                                Dim Text As String = lvMain.Items(i).Text
                                Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                                Text = Text & g_NetworkDevicesPage & ")"
                                lvMain.Items(i).Text = Text
                            Else
                                lvMain.Items(i).Text = lvMain.Items(i).Text & " (Page1)"
                            End If
                        Else
                            Dim Text As String = lvMain.Items(i).Text
                            Text = Text.TrimEnd(")"c).TrimEnd("0123456789".ToCharArray())
                            Text = Text & g_NetworkDevicesPage & ")"
                            lvMain.Items(i).Text = Text
                        End If

                        ds = .ExecuteDataTable(.SQLString)
                        If Not (ds Is Nothing) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                For Each dr As DataRow In ds.Tables(0).Rows
                                    Dim lvItem As New ListViewItem
                                    If Not (dr.IsNull(0)) Then lvItem.Tag = "ID-" & CStr(dr.Item(0))
                                    If Not (dr.IsNull(1)) Then lvItem.Text = dr.Item(1)
                                    If Not (dr.IsNull(2)) Then lvItem.SubItems.Add(CStr(dr.Item(2))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(3)) Then lvItem.SubItems.Add(CStr(dr.Item(3))) Else lvItem.SubItems.Add("")
                                    ' Column 8 is read out of order, so it fills the fourth cell
                                    ' and columns 4 to 7 shift one cell right. A row with 2 = "a",
                                    ' 3 = "b", 8 = "c", 4 = "d" shows cells "a", "b", "c", "d"
                                    ' after the Text.
                                    If Not (dr.IsNull(8)) Then lvItem.SubItems.Add(CStr(dr.Item(8))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(4)) Then lvItem.SubItems.Add(CStr(dr.Item(4))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(5)) Then lvItem.SubItems.Add(CStr(dr.Item(5))) Else lvItem.SubItems.Add("")

                                    If Not (dr.IsNull(6)) Then lvItem.SubItems.Add(CStr(dr.Item(6))) Else lvItem.SubItems.Add("")
                                    If Not (dr.IsNull(7)) Then lvItem.SubItems.Add(CStr(dr.Item(7))) Else lvItem.SubItems.Add("")
                                    lvMain.Items.Insert(i + rowIndex, lvItem)
                                    rowIndex = rowIndex + 1
                                Next
                            Else
                                ' Same step-back as the other cases. This case has no objCache
                                ' filter, so an empty page here always means the procedure
                                ' returned no rows.
                                If g_NetworkDevicesPage > 1 Then
                                    g_NetworkDevicesPage = g_NetworkDevicesPage - 1
                                    psFillArea(i, category, search)
                                    Exit Sub
                                End If
                            End If
                        End If
                        Try
                            ds.Dispose()
                        Catch ex As Exception
                            LogException(ex, "Error disposing dataset in psFillArea: ")
                        End Try
                End Select
            End With
        Catch ex As Exception
            ' Any exception not caught earlier ends the fill here, including a non-numeric page
            ' size, a bad index i, a missing result table or a failed cast. Items already inserted
            ' before the failure stay in the list, and the heading keeps whatever text it was last
            ' given.
            LogException(ex, "Error in psFillArea: ")
        End Try
    End Sub
End Class
