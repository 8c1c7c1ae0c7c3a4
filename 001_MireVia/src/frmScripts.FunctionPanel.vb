' Builds the editor rows for a script function's parameters from the function's cached definition.
' BuildFunctionPanel reads the parameter count, the pipe-separated descriptions and the parameter
' names from objCache.Functions. For each parameter it adds a labelled combo box or text box,
' fills it from the saved values in Vdata, and attaches change, drag and search handlers. Combo
' items join a display name and an id with a NUL character, and FindStringIDInCombo and
' GetStringIDFromCombo convert between the two. The mloading flag stays true while a panel is
' rebuilt, and cbxIF_SelectedIndexChanged checks it so that selection changes raised during a
' build are ignored.
Imports System.Windows.Forms
Imports EvvaLin.Data
Imports EvvaLin.Interfaces

Partial Public Class frmScripts
    Inherits System.Windows.Forms.Form
    Implements IEvvaLinWindowInformation

    ''' <summary>
    ''' Rebuilds pnl for function FID. When lbl is Nothing, a new title label is docked at the top;
    ''' otherwise the given label receives the title. With mainpnl, rows use the compact one-line
    ''' layout, IFParam names and ParamChanged wiring; without it, rows are taller, with the caption
    ''' above the field and Param names. Vdata holds saved values by parameter position and can gain
    ''' an appended id for a first parameter that has no saved value.
    ''' </summary>
    Public Sub BuildFunctionPanel(ByVal pnl As Panel, ByVal FID As Integer, ByVal lbl As Label, ByVal Vdata As ArrayList, Optional ByVal mainpnl As Boolean = False)
        Dim pb As Panel
        Dim Label1 As Label
        Dim lb As Label
        Dim ll() As String
        Dim cc() As String
        Dim cbx As ComboBox
        Dim lbVal As Label
        Dim rr() As String
        Try
            ' The panel stays hidden while rows are created and laid out, and the Finally block
            ' shows it again.
            pnl.Visible = False
            ' Handlers such as cbxIF_SelectedIndexChanged check mloading, so events fired while
            ' controls are created and filled are ignored until Finally clears the flag.
            mloading = True
            ' The current text of the pnlThen rows is captured before pnl is cleared, so when pnl
            ' is pnlThen itself, the typed values can still seed the new text boxes by position.
            ' The array always has at least six entries, which the cp < ifVal.Length check below
            ' relies on.
            Dim ifVal(Math.Max(pnlThen.Controls.Count, 6) - 1) As String
            For i As Integer = 0 To pnlThen.Controls.Count - 1
                ifVal(i) = ""
                ' Only rows whose second child is a TextBox contribute text, and every other row
                ' keeps an empty string.
                If TypeOf pnlThen.Controls(i).Controls(1) Is TextBox Then
                    ifVal(i) = pnlThen.Controls(i).Controls(1).Text
                End If
            Next
            pnl.Controls.Clear()
            pnl.Height = 1
            ' An unknown id leaves an empty one-pixel panel, and Finally still makes it visible
            ' and clears mloading.
            If Not objCache.Functions.ContainsKey(FID) Then Exit Sub
            Dim htF As Hashtable = objCache.Functions.Item(FID)
            Dim x As Integer = CInt(htF("Parameters"))
            ' The appended pipe guarantees at least two elements, so cc(0) exists even without
            ' separators. Element 0 is the title and element n+1 describes parameter n:
            ' "Send|Target|Body" splits into "Send", "Target", "Body" and "".
            cc = (CStr(htF("Description")) & "|").Split(Chr(124))
            If lbl Is Nothing Then
                ' This allows one 25-pixel line per parameter plus one for the title, plus 4
                ' pixels, so three parameters give 4*25+4 = 104.
                pnl.Height = ((x + 1) * 25) + 4
                Label1 = New Label
                pnl.Controls.Add(Label1)
                Label1.Dock = DockStyle.Top
                Label1.BringToFront()
                If Not cc(0) Is Nothing Then
                    Label1.Text = cc(0)
                End If
                Label1.TextAlign = ContentAlignment.MiddleCenter
            Else
                ' With no title line, three parameters give 3*25+4 = 79 in the one-line layout or
                ' 3*46+4 = 142 in the taller one. Extra height for descriptions and multiline
                ' fields is added per row below.
                If mainpnl Then
                    pnl.Height = (x * 25) + 4
                Else
                    pnl.Height = (x * (25 + 21)) + 4
                End If
                Panel8.Dock = DockStyle.Bottom
                Panel8.BringToFront()
                If Not cc(0) Is Nothing Then
                    lbl.Text = cc(0)
                End If
            End If
            If x > 0 Then
                ' The same pipe trick applies here, and ll(cp) is either the plain name of
                ' parameter cp or a tilde-encoded list specification.
                ll = (CStr(htF("ParamNames")) & "|").Split(Chr(124))
                For cp As Integer = 0 To x - 1
                    ' For function 223, the names and descriptions from the second parameter on
                    ' come from the plugin chosen in parameter 0, keyed by Vdata(0) or by the part
                    ' after its first colon. The plugin's lists replace ll and cc only when they
                    ' have at least five entries; otherwise the function's own lists are reloaded.
                    ' The replacement holds for every later parameter too.
                    If cp = 1 AndAlso FID = 223 Then
                        Dim vd As String = ""
                        If Vdata.Count > 0 AndAlso Vdata.Item(0).ToString.Contains(":") Then
                            Dim ax() As String = Vdata.Item(0).ToString.Split(Chr(58))
                            vd = ax.GetValue(1)
                        ElseIf Vdata.Count > 0 AndAlso Vdata.Item(0).ToString <> "" Then
                            vd = Vdata.Item(0).ToString
                        End If
                        If objPlugin.FunctionsPlugin.ContainsKey(vd) Then
                            ll = CType(objPlugin.FunctionsPlugin(vd), IFunction).GetParameterNames
                            If ll.Length < 5 Then
                                ll = (CStr(htF("ParamNames")) & "|").Split(Chr(124))
                            End If
                            cc = CType(objPlugin.FunctionsPlugin(vd), IFunction).GetParameterDescriptions
                            If cc.Length < 5 Then
                                cc = (CStr(htF("Description")) & "|").Split(Chr(124))
                            End If
                        End If
                    End If
                    ' Each row is a panel docked to the bottom of pnl, with a starting height of
                    ' 25 or 46 pixels to match the share counted above.
                    pb = New Panel
                    pnl.Controls.Add(pb)
                    With pb
                        .Dock = DockStyle.Bottom
                        If mainpnl Then
                            .Height = 25
                        Else
                            .Height = 25 + 21
                        End If
                        .Padding = New Padding(2)
                    End With
                    ' lb becomes a spacer once the row kind is known: 10 pixels wide on the right
                    ' in the one-line layout, or 1 pixel high at the bottom otherwise.
                    lb = New Label
                    pb.Controls.Add(lb)
                    ' The lbl argument is reused as this row's caption, and the caller's label
                    ' already received the title above.
                    lbl = New Label
                    pb.Controls.Add(lbl)
                    With lbl
                        If mainpnl Then
                            .Dock = DockStyle.Left
                        Else
                            .Dock = DockStyle.Top
                        End If
                        .Width = 110
                        .TextAlign = ContentAlignment.MiddleLeft
                        If Not mainpnl Then
                            .Height = 16
                            .TextAlign = ContentAlignment.TopLeft
                        End If
                    End With
                    ' A row becomes a combo box when its name contains a tilde
                    ' ("Caption~item~item..." or "Caption~~query~flag") or when it is the first
                    ' parameter of functions 223 to 227.
                    If ll(cp).IndexOf("~", 0) > -1 OrElse (cp = 0 AndAlso (FID = 223 OrElse FID = 224 OrElse FID = 225 OrElse FID = 226 OrElse FID = 227)) Then
                        With lb
                            If mainpnl Then
                                .Dock = DockStyle.Right
                                .Width = 10
                            Else
                                .Dock = DockStyle.Bottom
                                .Height = 1
                            End If
                            .BringToFront()
                        End With
                        ' rr(0) is the caption. For the first parameter of 223 to 227, the name
                        ' may have no tilde and rr then has one element, but those rows take the
                        ' two id-list branches below, which never read rr(1).
                        rr = ll(cp).Split(Chr(126))
                        If rr(0).Length > 0 Then
                            lbl.Text = rr(0)
                        End If
                        cbx = New ComboBox
                        pb.Controls.Add(cbx)
                        With cbx
                            If mainpnl Then
                                .Dock = DockStyle.Left
                            Else
                                .Dock = DockStyle.Top
                            End If
                            .BringToFront()
                            ' The field is 55% of pnlFloat's width, so a 364-pixel pnlFloat gives
                            ' 0.55*364 = 200.2, which the conversion to Integer rounds to 200.
                            .Width = pnlFloat.Width * 0.55
                            If mainpnl Then
                                ' The name joins a prefix and the position, for example Param2 for
                                ' the third parameter, and text boxes follow the same scheme.
                                .Name = "IFParam" & cp
                            Else
                                .Name = "Param" & cp
                            End If
                            .AutoCompleteMode = AutoCompleteMode.Append
                            .AutoCompleteSource = AutoCompleteSource.ListItems
                            ' Rows loaded from a query or a caption list switch to DropDown
                            ' further down.
                            .DropDownStyle = ComboBoxStyle.DropDownList
                            ' While the debug panel is showing, parameter fields are disabled.
                            If DebugPanel.Visible Then
                                .Enabled = False
                            End If
                        End With
                        lbVal = New Label
                        pb.Controls.Add(lbVal)
                        With lbVal
                            .Dock = DockStyle.Fill
                            .BringToFront()
                            .TextAlign = ContentAlignment.MiddleLeft
                            .Padding = New Padding(15, 0, 0, 0)
                            ' In the taller layout the description sits right-aligned under the
                            ' field, and both the row and pnl grow by 20 pixels.
                            If Not mainpnl Then
                                .TextAlign = ContentAlignment.TopRight
                                pb.Height += 20
                                pnl.Height += 20
                            End If
                        End With
                        ' cc(cp+1) is used only when cc has more than cp+1 elements: with three
                        ' elements, parameters 0 and 1 get a tooltip and description, and
                        ' parameter 2 does not.
                        If cc.Length - 1 > cp AndAlso cc(cp + 1) IsNot Nothing AndAlso cc(cp + 1).Length > 0 Then
                            tTip.SetToolTip(cbx, cc(cp + 1))
                            lbVal.Text = cc(cp + 1)
                        End If
                        ' The row panel's Tag records the parameter position, and only one-line
                        ' rows get the ParamChanged handler.
                        If mainpnl Then
                            pb.Tag = cp
                            AddHandler cbx.SelectedIndexChanged, AddressOf ParamChanged
                        End If
                        ' The first parameter of 222, 223 and 227 lists the plugin functions as
                        ' "name NUL guid". The integer Tag 1 marks the value as an id.
                        If cp = 0 AndAlso (FID = 223 OrElse FID = 222 OrElse FID = 227) Then
                            For Each va As IFunction In objPlugin.FunctionsPlugin.Values
                                cbx.Items.Add(va.FunctionName & vbNullChar & va.FunctionGUID)
                            Next
                            cbx.Tag = 1
                            ' A saved value is resolved in this order. "x:42" is looked up by the
                            ' id after its first colon, "42". A value not wrapped in @...@ or
                            ' %...% is trimmed and looked up as an id, and a failed lookup selects
                            ' index 0. A wrapped value is placed in Text as written. With no saved
                            ' value, the first item is selected and its id is appended to Vdata.
                            If Vdata.Count > cp AndAlso Vdata.Item(cp).ToString.Contains(":") Then
                                Dim lst() As String = Vdata.Item(cp).ToString.Split(Chr(58))
                                cbx.SelectedIndex = FindStringIDInCombo(cbx, lst.GetValue(1), 0)
                            ElseIf Vdata.Count > cp AndAlso (Not (Vdata.Item(cp).ToString.StartsWith("@") AndAlso Vdata.Item(cp).ToString.EndsWith("@"))) AndAlso (Not (Vdata.Item(cp).ToString.StartsWith("%") AndAlso Vdata.Item(cp).ToString.EndsWith("%"))) Then
                                cbx.SelectedIndex = FindStringIDInCombo(cbx, Vdata.Item(cp).ToString.Trim, 0)
                            ElseIf Vdata.Count > cp Then
                                cbx.Text = Vdata.Item(cp).ToString.Trim
                            Else
                                If cbx.Items.Count > 0 Then cbx.SelectedIndex = 0
                                ' At parameter 0 Vdata is empty here, so the appended id lands at
                                ' index 0 and matches the position. With no items,
                                ' GetStringIDFromCombo yields "0".
                                Vdata.Add(GetStringIDFromCombo(cbx))
                            End If
                            ' Only 223 derives later parameter names from this choice, and it
                            ' reacts to a new selection through ServerFunctionFieldChange.
                            If FID = 223 Then
                                AddHandler cbx.SelectedIndexChanged, AddressOf ServerFunctionFieldChange
                            End If
                        ElseIf cp = 0 AndAlso (FID = 221 OrElse FID = 224 OrElse FID = 225 OrElse FID = 226) Then
                            If FID = 225 Then
                                ' The plugins, each with the GUID that the step looks its plugin up by.
                                cbx.Items.AddRange(objDB.GetValues("SELECT CONCAT(Name, CHAR(0 USING utf8), GUID) FROM plugins ORDER BY Name").ToArray)
                            Else
                                ' Functions 221, 224 and 226 list the service commands as "name
                                ' NUL key", so the key is stored as the id.
                                For Each k As Integer In objPlugin.SvcCommandsList.Keys
                                    cbx.Items.Add(objPlugin.SvcCommandsList.Item(k).ToString & vbNullChar & k.ToString)
                                Next
                            End If
                            cbx.Tag = 1
                            ' Saved values resolve in the same order as for the plugin-function
                            ' list above.
                            If Vdata.Count > cp AndAlso Vdata.Item(cp).ToString.Contains(":") Then
                                Dim lst() As String = Vdata.Item(cp).ToString.Split(Chr(58))
                                cbx.SelectedIndex = FindStringIDInCombo(cbx, lst.GetValue(1), 0)
                            ElseIf Vdata.Count > cp AndAlso (Not (Vdata.Item(cp).ToString.StartsWith("@") AndAlso Vdata.Item(cp).ToString.EndsWith("@"))) AndAlso (Not (Vdata.Item(cp).ToString.StartsWith("%") AndAlso Vdata.Item(cp).ToString.EndsWith("%"))) Then
                                cbx.SelectedIndex = FindStringIDInCombo(cbx, Vdata.Item(cp).ToString.Trim, 0)
                            ElseIf Vdata.Count > cp Then
                                cbx.Text = Vdata.Item(cp).ToString.Trim
                            Else
                                If cbx.Items.Count > 0 Then cbx.SelectedIndex = 0
                                Vdata.Add(GetStringIDFromCombo(cbx))
                            End If
                        Else
                            ' A fixed list stores the selected index as the value, marked by Tag
                            ' "0". Blank entries are skipped and shift the indexes: "Mode~Off~~On"
                            ' yields the items Off and On, so a saved "1" selects On.
                            If rr(1).Length > 0 Then
                                cbx.Tag = "0"
                                For z As Integer = 1 To rr.Length - 1
                                    If rr(z).Trim <> "" Then
                                        cbx.Items.Add(rr(z))
                                    End If
                                Next
                                ' A numeric index past the end of the items throws, and the Catch
                                ' then selects index 0.
                                Try
                                    If Vdata.Count > cp AndAlso IsNumeric(Vdata.Item(cp)) Then
                                        cbx.SelectedIndex = CInt(Vdata.Item(cp))
                                    Else
                                        If cbx.Items.Count > 0 Then cbx.SelectedIndex = 0
                                    End If
                                Catch ex As Exception
                                    cbx.SelectedIndex = 0
                                End Try
                            Else
                                ' Tag "1" marks an id-valued list. Its items come from a cached
                                ' list chosen by the lower-cased caption, or else from the query
                                ' in rr(2), run through objDB.GetValues.
                                cbx.Tag = "1"
                                If rr(0).ToLower = "user id" OrElse rr(0).ToLower = "user" Then
                                    cbx.Items.AddRange(objCache.Userslist.ToArray)
                                ElseIf rr(0).ToLower = "group name" Then
                                    cbx.Items.AddRange(objCache.GroupList.ToArray)
                                ElseIf rr(0).ToLower = "extra field" Then
                                    cbx.Items.AddRange(objCache.EDFList.ToArray)
                                ElseIf rr(0).ToLower = "script id" OrElse rr(0).ToLower = "script to run" Then
                                    cbx.Items.AddRange(objCache.Scriptslist.ToArray)
                                Else
                                    cbx.Items.AddRange(objDB.GetValues(rr(2)).ToArray)
                                End If
                                ' The flag "1" in rr(3) makes a free-text combo marked by Tag "2".
                                ' The saved value is added as an item and shown as text instead of
                                ' being matched to an id.
                                If rr.Length > 3 AndAlso rr(3).ToString = "1" Then
                                    cbx.Tag = "2"
                                    cbx.DropDownStyle = ComboBoxStyle.DropDown
                                    Try
                                        If Vdata.Count > cp Then
                                            cbx.Items.Add(Vdata.Item(cp).ToString)
                                            cbx.Text = Vdata.Item(cp).ToString
                                        End If
                                    Catch
                                    End Try
                                Else
                                    ' Without the flag, the box is still editable, but the saved
                                    ' value is matched to an id as in the lists above. Here the
                                    ' last colon segment is used, so "a:b:7" looks up "7".
                                    cbx.DropDownStyle = ComboBoxStyle.DropDown
                                    Try
                                        If Vdata.Count > cp AndAlso IsNumeric(Vdata.Item(cp)) Then
                                            cbx.SelectedIndex = FindStringIDInCombo(cbx, CStr(Vdata.Item(cp)), 0)
                                        Else
                                            If Vdata.Count > cp AndAlso Vdata.Item(cp).ToString.Contains(":") Then
                                                Dim lst() As String = Vdata.Item(cp).ToString.Split(Chr(58))
                                                cbx.SelectedIndex = FindStringIDInCombo(cbx, lst.GetValue(lst.Length - 1), 0)
                                            ElseIf Vdata.Count > cp AndAlso (Not (Vdata.Item(cp).ToString.StartsWith("@") AndAlso Vdata.Item(cp).ToString.EndsWith("@"))) AndAlso (Not (Vdata.Item(cp).ToString.StartsWith("%") AndAlso Vdata.Item(cp).ToString.EndsWith("%"))) Then
                                                cbx.SelectedIndex = FindStringIDInCombo(cbx, Vdata.Item(cp).ToString.Trim, 0)
                                            ElseIf Vdata.Count > cp Then
                                                cbx.Text = Vdata.Item(cp).ToString.Trim
                                            Else
                                                If cbx.Items.Count > 0 Then cbx.SelectedIndex = 0
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' Any failure while selecting falls back to the first
                                        ' item.
                                        cbx.SelectedIndex = 0
                                    End Try
                                End If
                            End If
                        End If
                        ' Every combo row gets SearchCombo on mouse down. One-line rows report
                        ' text changes to ScriptFieldChanged. Step rows also report selection
                        ' changes, which catches picks in DropDownList boxes.
                        AddHandler cbx.MouseDown, AddressOf SearchCombo
                        If mainpnl Then
                            AddHandler cbx.TextChanged, AddressOf ScriptFieldChanged
                        Else
                            AddHandler cbx.TextChanged, AddressOf ScriptStepFieldChanged
                            AddHandler cbx.SelectedIndexChanged, AddressOf ScriptStepFieldChanged
                        End If
                    Else
                        With lb
                            If mainpnl Then
                                .Dock = DockStyle.Right
                                .Width = 10
                            Else
                                .Dock = DockStyle.Bottom
                                .Height = 1
                            End If
                            .BringToFront()
                        End With
                        ' The text-box branch uses the plain parameter name, without any tilde
                        ' parsing, as the caption.
                        If ll(cp).Length > 0 Then
                            lbl.Text = ll(cp)
                        End If
                        Dim t As New System.Windows.Forms.TextBox
                        ' Parameter 2 of 233 and parameter 1 of 235 use a ucTextBoxButton tied to
                        ' the float Save and Cancel buttons, and it receives the saved value. t is
                        ' still configured below, but it is not placed in the row.
                        If (FID = 233 AndAlso cp = 2) OrElse (FID = 235 AndAlso cp = 1) Then
                            Dim p1 As New ucTextBoxButton()
                            p1.ParentSaveButton = btnSaveFloat
                            p1.ParentCancelButton = btnCloseFloat
                            pb.Controls.Add(p1)
                            With p1
                                .Width = pnlFloat.Width * 0.55
                                .Dock = DockStyle.Top
                                .BringToFront()
                            End With
                            If Not mainpnl Then
                                pb.Height += 30
                                pnl.Height += 47
                            End If
                            If Vdata.Count > cp Then
                                p1.TextBoxText.Text = Vdata.Item(cp).ToString
                            End If
                        Else
                            pb.Controls.Add(t)
                        End If
                        With t
                            ' The text is seeded in this order: captured pnlThen text, then a
                            ' per-function default, then the saved Vdata value, each overwriting
                            ' the previous one.
                            If cp < ifVal.Length Then .Text = ifVal(cp)
                            If mainpnl Then
                                .Dock = DockStyle.Left
                            Else
                                .Dock = DockStyle.Top
                            End If
                            .Width = pnlFloat.Width * 0.55
                            If DebugPanel.Visible Then
                                .Enabled = False
                            End If
                            ' Some fields become multiline with vertical scrolling and
                            ' TxtParamKeyDown: parameter 1 of 20, 75 and 90, parameter 0 of 67,
                            ' and any parameter named body in the second group. In the taller
                            ' layout each of these grows by 12 pixels. The second group accepts
                            ' Return even in single-line fields.
                            Select Case FID
                                Case 90, 75, 20
                                    If cp = 1 Then
                                        .Multiline = True
                                        .AcceptsReturn = True
                                        .AcceptsTab = True
                                        .WordWrap = True
                                        .ScrollBars = ScrollBars.Vertical
                                        If Not mainpnl Then
                                            .Height += 12
                                            pb.Height += 12
                                            pnl.Height += 12
                                        End If
                                        AddHandler t.KeyDown, AddressOf TxtParamKeyDown
                                    End If
                                Case 46, 104, 105, 107, 108, 134, 252
                                    .AcceptsReturn = True
                                    If ll(cp).ToLower = "body" Then
                                        .Multiline = True
                                        .AcceptsTab = True
                                        .WordWrap = True
                                        .ScrollBars = ScrollBars.Vertical
                                        AddHandler t.KeyDown, AddressOf TxtParamKeyDown
                                        If Not mainpnl Then
                                            .Height += 12
                                            pb.Height += 12
                                            pnl.Height += 12
                                        End If
                                    End If
                                Case 67
                                    If cp = 0 Then
                                        .Multiline = True
                                        .AcceptsReturn = True
                                        .AcceptsTab = True
                                        .WordWrap = True
                                        .ScrollBars = ScrollBars.Vertical
                                        If Not mainpnl Then
                                            .Height += 12
                                            pb.Height += 12
                                            pnl.Height += 12
                                        End If
                                        AddHandler t.KeyDown, AddressOf TxtParamKeyDown
                                    End If
                                ' These defaults are set by parameter name for the telnet, SSH and
                                ' PowerShell groups (session placeholder, port, timeout), and a
                                ' saved value replaces them.
                                Case 173, 174, 175, 176
                                    If ll(cp).ToLower = "telnet session id" Then
                                        t.Text = "%telnetsessionid%"
                                    ElseIf ll(cp).ToLower = "port" Then
                                        t.Text = "23"
                                    ElseIf ll(cp).ToLower = "timeout" Then
                                        t.Text = "15"
                                    End If
                                Case 177, 178, 179, 180
                                    If ll(cp).ToLower = "ssh session id" Then
                                        t.Text = "%sshsessionid%"
                                    ElseIf ll(cp).ToLower = "port" Then
                                        t.Text = "22"
                                    ElseIf ll(cp).ToLower = "timeout" Then
                                        t.Text = "15"
                                    End If
                                Case 232, 233, 234
                                    If ll(cp).ToLower = "powershell session id" Then
                                        t.Text = "%powershellsessionid%"
                                    ElseIf ll(cp).ToLower = "port" Then
                                        t.Text = "5985"
                                    ElseIf ll(cp).ToLower = "timeout" Then
                                        t.Text = "15"
                                    End If
                            End Select
                            .BringToFront()
                            ' AllowDrop, together with the three drag handlers attached below,
                            ' lets values be dropped into the field.
                            .AllowDrop = True
                            If mainpnl Then
                                .Name = "IFParam" & cp
                            Else
                                .Name = "Param" & cp
                            End If
                            If Vdata.Count > cp Then
                                .Text = Vdata.Item(cp).ToString
                            End If
                        End With
                        lbVal = New Label
                        pb.Controls.Add(lbVal)
                        With lbVal
                            .Dock = DockStyle.Fill
                            .TextAlign = ContentAlignment.MiddleLeft
                            .BringToFront()
                            .Padding = New Padding(15, 0, 0, 0)
                            ' pnl.Controls.Count counts the title label, if there is one, plus the
                            ' rows added so far, this one included. With a caller-supplied label,
                            ' a count of 2 means the second row, which is the multiline parameter
                            ' 1 of 20 and 90, so its description aligns to the top.
                            Select Case FID
                                Case 67
                                    .TextAlign = ContentAlignment.TopLeft
                                Case 11
                                    If pnl.Controls.Count = 1 Then .TextAlign = ContentAlignment.TopLeft
                                Case 20, 90
                                    If pnl.Controls.Count = 2 Then .TextAlign = ContentAlignment.TopLeft
                            End Select
                            ' The taller layout overrides the alignment to TopRight, and the row
                            ' and pnl grow by 12 pixels.
                            If Not mainpnl Then
                                .TextAlign = ContentAlignment.TopRight
                                pb.Height += 12
                                pnl.Height += 12
                            End If
                        End With
                        If cc.Length - 1 > cp AndAlso cc(cp + 1) IsNot Nothing AndAlso cc(cp + 1).Length > 0 Then
                            tTip.SetToolTip(t, cc(cp + 1))
                            lbVal.Text = cc(cp + 1)
                        End If
                        ' As for combo rows, only one-line rows record their position on the row
                        ' panel and get ParamChanged, here on text changes.
                        If mainpnl Then
                            pb.Tag = cp
                            AddHandler t.TextChanged, AddressOf ParamChanged
                        End If
                        AddHandler t.DragOver, AddressOf ParamDragOver
                        AddHandler t.DragDrop, AddressOf ParamDragDrop
                        AddHandler t.DragEnter, AddressOf ParamDragEnter
                        ' Step rows also get ScriptStepFieldCtrlA on key down, along with the step
                        ' change handler.
                        If mainpnl Then
                            AddHandler t.TextChanged, AddressOf ScriptFieldChanged
                        Else
                            AddHandler t.TextChanged, AddressOf ScriptStepFieldChanged
                            AddHandler t.KeyDown, AddressOf ScriptStepFieldCtrlA
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' An exception stops the build, and the rows added so far stay on the panel.
            MessageBox.Show(ex.Message)
        Finally
            ' This runs on every exit path, including the early Exit Sub and any reported
            ' exception, so the panel is never left hidden.
            mloading = False
            pnl.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first item whose text after its first NUL exactly equals Value
    ''' (case-sensitive). Items without a NUL are skipped. With the items "Send NUL 12" and "Wait
    ''' NUL 15", Value "15" returns 1, and "99" returns DefaultValue, which callers here pass as 0.
    ''' Every item must be a String.
    ''' </summary>
    Friend Function FindStringIDInCombo(ByVal cbx As ComboBox, ByVal Value As String, Optional ByVal DefaultValue As Integer = -1) As Integer
        Dim cnt As Integer = -1
        For Each item As String In cbx.Items
            cnt += 1
            If item.IndexOf(Chr(0)) > -1 Then
                If Value = item.Substring(item.IndexOf(Chr(0)) + 1) Then
                    Return cnt
                End If
            End If
        Next
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Returns the trimmed id after the selected item's first NUL. An item without a NUL gives
    ''' IndexOf -1, so the substring starts at 0 and the whole text is returned. With no selection,
    ''' Items.Item(-1) throws, and the result is "0".
    ''' </summary>
    Friend Function GetStringIDFromCombo(ByVal cbx As ComboBox) As String
        Try
            Dim c1 As String = CType(cbx.Items.Item(cbx.SelectedIndex), String)
            c1 = c1.Substring(c1.IndexOf(Chr(0)) + 1)
            Return c1.Trim
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Ignored while a panel is being built or the debug panel is showing. Otherwise pnlIF is
    ''' rebuilt in the one-line layout with an empty value list, so every field starts from its
    ''' defaults or first item.
    ''' </summary>
    Private Sub cbxIF_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxIF.SelectedIndexChanged
        If mloading Then Exit Sub
        If DebugPanel.Visible Then Exit Sub
        Dim id As Integer = GetIDFromCombo(cbxIF)
        BuildFunctionPanel(pnlIF, id, lblIF, New ArrayList, True)
    End Sub

End Class
