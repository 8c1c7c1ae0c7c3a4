Imports System.IO
Imports System.Xml

''' <summary>
''' Dashboard panel that lays its gauges out as a grid of square tiles. It has a config panel for
''' adding, editing, reordering and removing them, and stores the layout as gzip-compressed DataSet
''' XML.
''' </summary>
Public Class ucStatus
    ''' <summary>
    ''' Holds ucStatusItem instances. Their index order is the tile order on pnlMain and the row
    ''' order in lstItems.
    ''' </summary>
    Dim Items As ArrayList
    Dim Objdb As db
    Dim ID As Integer
    Dim IDTYPE As Integer
    Dim Active As Boolean
    Dim INConfig As Boolean
    Dim RemoteList() As Object
    Dim InternalList() As Object
    Dim CustomList() As Object
    Dim mInitialStatusData As String

    ''' <summary>
    ''' Same dark grey the designer gives pnlMain. It is saved as the background colour when the
    ''' user never picks one.
    ''' </summary>
    Dim mBackColor As Color = Color.FromArgb(255, 64, 64, 64)
    Dim mBackImage As Image = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Items = New ArrayList()
        Items = ArrayList.Synchronized(Items)

    End Sub

    ''' <summary>
    ''' A non-empty StatusData makes this panel keep its own layout string. Saves then go back into
    ''' mInitialStatusData instead of the shared "StatusXML" setting.
    ''' </summary>
    Public Sub New(ByVal StatusData As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Items = New ArrayList()
        Items = ArrayList.Synchronized(Items)
        mInitialStatusData = StatusData

    End Sub

    Public Sub SetID(ByVal iID As Integer, ByVal iType As Integer)
        Try
            ID = iID
            IDTYPE = iType
        Catch ex As Exception
        End Try
    End Sub

    Public Sub MakeEditable()
        Try

            BackGroundColorToolStripMenuItem.Visible = True
            BackGroundImageToolStripMenuItem.Visible = True

            ConfigureToolStripMenuItem.Visible = True

            ' Save Config is offered only for the shared layout, because only then does SaveItems
            ' write to objConfig.
            If g_Permissions.AllowSaveStatus Then
                If mInitialStatusData = "" Then
                    SaveConfigToolStripMenuItem.Visible = True
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public ReadOnly Property IsActive() As Boolean
        Get
            Return Active
        End Get
    End Property

    Public Sub ReloadAll(ByRef ob As db)
        Try
            ' Check Update
            CloseControls()
            ' Old tiles are disposed above before the list is replaced, so StartDisplay rebuilds
            ' every tile from the stored layout.
            Items = New ArrayList()
            StartDisplay(ob)
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetStatusXML() As String
        Try
            ' In VB, Nothing = "" is True, so a panel built with New() would otherwise return "".
            ' Turning Nothing into "1" makes SaveItems store the layout in mInitialStatusData. For
            ' example, New() followed by GetStatusXML returns the compressed XML and leaves
            ' "StatusXML" untouched. An explicit "" still returns "" without saving.
            If mInitialStatusData Is Nothing Then mInitialStatusData = "1"
            If Not mInitialStatusData = "" Then
                SaveItems()
                Return mInitialStatusData
            End If
        Catch ex As Exception

        End Try
        Return ""
    End Function

    Public Sub StartDisplay(ByRef ob As db)
        Try

            If (g_Permissions.User.Flags And 8) = 8 Then
            End If

            Objdb = ob

            ' Both lists come from the same report-category rows. Chr(0) is the same separator the
            ' queries below place between Name and ID.
            RemoteList = objCache.GetList(objCache.RSReportCategory.Tables(0).Select, "Name", "ID", "", Chr(0))
            InternalList = objCache.GetList(objCache.RSReportCategory.Tables(0).Select, "Name", "ID", "", Chr(0))

            ' A root location lists every custom status item. Other locations list only items that
            ' have a ComputerColumn to filter on.
            If (IDTYPE = 0) Then
                ' This is a root location
                CustomList = Objdb.GetValues("Select Convert(Concat(Name,CHAR(0),ID) Using UTF8) From StatusItems Order By Name").ToArray()
            Else
                CustomList = Objdb.GetValues("Select Convert(Concat(Name,CHAR(0),ID) Using UTF8) From StatusItems where ComputerColumn <> '' Order By Name").ToArray()
            End If

            Active = True

            LoadItems()

            ReloadConfigList()
            DisplayControls()
            ' Posted rather than called, so the first data refresh runs after StartDisplay has
            ' placed the tiles.
            BeginInvoke(New MethodInvoker(AddressOf RefreshItems))
            tmrRefresh.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ReloadConfigList()
        Try
            ' The item list is rebuilt, so the old selection and its edit form no longer apply.
            gbxSettings.Visible = False
            lstItems.BeginUpdate()
            lstItems.Items.Clear()
            lstItems.SelectedItem = Nothing
            For Each ucSI As ucStatusItem In Items
                lstItems.Items.Add(ucSI.TitleText)
            Next
            lstItems.EndUpdate()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadItems()
        Try
            Items.Clear()
            Dim mSettings As String = ""
            Dim mBackGroundImage As System.Drawing.Bitmap = Nothing
            ' An empty initial string means the layout is the shared "StatusXML" setting.
            ' Otherwise the constructor's string is the layout.
            If mInitialStatusData = "" Then
                mSettings = objConfig.Prop("StatusXML", "6271-H4sIAAAAAAAEAO29B2AcSZYlJi9tynt/SvVK1+B0oQiAYBMk2JBAEOzBiM3mkuwdaUcjKasqgcplVmVdZhZAzO2dvPfee++999577733ujudTif33/8/XGZkAWz2zkrayZ4hgKrIHz9+fB8/Ih6/yK+eZm32Om+PfuMkTR+/ax4103m+yNJi9tlH7tuP0neLctl89pH+8ugd/T5v29Wju3evrq7GV/fGVX1xd29nZ/fu7/3F89cMw7RdNDOC8tlH63qp0JvtRTGtq6Y6b7en1eIRtduWVh8xHoJJXuaLfNmmy2yRh8hI20dnjX7y2Udtvc7t5181+cm6rund59U0K3P9WkELcOp2Vebv3lyvcvu5fjOvimmeLorll9PpuqaB7hDk7J35a72cVOvlLJ85gHGMT6rleXERttrUufu+yX/ROl9O+1/GunlTtCWNvSVgn32El9u6WF581BnA3dvBmtd5M6/KmQevWLZfD9iTrMlf/8Tzbwi1E6LZus3rk6pcL5bfEFDwz08W+dXZ028IIKY0APa1qfd6PfnmgH2erS9ygPvGgL1urwOu+9rQTuu6qr8JQN/N6iXP24eDsmLwjY3yVb6q6vYka/OLqr5+X4iP7w4rBf5uSKHwl4rJDdrqi6xY/qzrqifZ9O3nNdQnifE3M+0O5Nkiu/Ana0L659P9J8UyA8V/2DSWd9iWOMMTh9ODILiwqZS/xZSY5qzxj17li6rN0y+qZdFW9eO78qlpYjj46GCHvrJ/6deqmo9enz4/PXmTnnz51Ys3W9+6kz579eUX6dbxBSHSpN/58uxFatRuk371+uzF5+mW+eDs6Z070oTMbd3kU/pJ4hc0SL/77dNXp6nAG5/M8+nb42lbVMtfeNEe7qTHL56a755lRXlCk9j2vgkl57PdTx/fNdjrYELLcGQxHjtMHt/tNNJXnf4/2n1AhPL+NoRkHXwEIspv+rlVz0fAyP2lX1uFizfdH/63rFuO9vVr+Uu/Z53IMye/6ceq4Y7u0xfm9+58C5w9b84DyCE1GffOR8J/HsNFme91Xl/CS1Lua36+sN/9/7dx3/3/7zLf/a/Je9/NJ01Bmo8n9OcN5937fxvn3fv/Lufd+5qcd7YkSi6z8mdF7W1hEuCzgCW+BhOiQeR75Wl9n/8Cg6aDLPrZRvP7s8aFuxu4cHeD9f3/Lhfufk0uBH/ks/Rl1k7n6dmyabOy/CY58dtVe168u5kBlYOk+Viw+mw3/VnikId7Gxhkb5hB9v6/yyA7X5NB3lTEEunzbPImJw45LvO6/Sb5QwDegj9+ljhhd+fTr8cK/x+2WF+XFb4oGnZOWFnk3yQXfD0toeqKFIVYGfr4GX18vFrV1SXUx88Wzxx8PZb5/7B5uQ3LIOnjZjvIzRxt7+7d//TT/U/3MSXhV703OPVydHz82Wd+Y/lUetWeHt/1lhz+H3RlGxR/GAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA=")
            Else
                mSettings = mInitialStatusData
            End If

            If mSettings <> "" Then
                mSettings = Compression.GUnZip(mSettings)
                Dim ds As New System.Data.DataSet
                Dim sr As New System.IO.StringReader(mSettings)
                Dim xr As XmlReader = XmlReader.Create(sr, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})
                ' ReadSchema restores the column types that SaveItems wrote with WriteSchema. DTDs
                ' are refused and no external resources are resolved while reading.
                ds.ReadXml(xr, XmlReadMode.ReadSchema)

                ' Tables(1) is "Main" because SaveItems adds "Config" first and "Main" second.
                ' Changing that order changes this index.
                If Not ds Is Nothing AndAlso ds.Tables.Count > 1 Then
                    If ds.Tables(1).Rows.Count > 0 Then
                        ' Stored with ToArgb, so alpha is restored along with the RGB channels.
                        mBackColor = Color.FromArgb(CInt(ds.Tables(1).Rows(0)("BackGroundColor")))
                        pnlMain.BackColor = mBackColor

                        Dim byt As Byte()
                        byt = ds.Tables(1).Rows(0)("BackGroundImage")
                        ' A missing image is saved as the single byte {0}. Any length of 2 or less
                        ' is treated as no image.
                        If byt.Length > 2 Then
                            ' Process Image
                            Dim ms As New MemoryStream(byt)
                            ' Copied into a new Bitmap so the MemoryStream can be closed. An Image
                            ' from FromStream needs its stream kept open for its lifetime.
                            pnlMain.BackgroundImage = New Bitmap(Image.FromStream(ms))
                            ms.Close()
                            ms.Dispose()
                            ms = Nothing
                        End If
                    End If
                End If

                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    For Each dRow As DataRow In ds.Tables(0).Rows
                        Dim mBitmap As System.Drawing.Bitmap = Nothing
                        ' Three stored layouts are accepted. If "Warning" exists, all columns are
                        ' present. If only "GaugeStyle" exists, thresholds and category load as 0.
                        ' Otherwise gauge type and style also load as 0.
                        If ds.Tables(0).Columns.Contains("Warning") Then
                            Dim ucSI As New ucStatusItem(dRow("Title").ToString(), CInt(dRow("Threshold")), dRow("BaseSQL").ToString(), dRow("ComputerColumn").ToString(),
                                                         dRow("DataViewID").ToString(), mBitmap, CInt(dRow("TypeID")), CInt(dRow("SubTypeID")), CInt(dRow("GaugeType")), CInt(dRow("GaugeStyle")), CInt(dRow("Error")), CInt(dRow("Warning")), CInt(dRow("ThresholdStyle")), CInt(dRow("ReportCategory")))
                            Items.Add(ucSI)
                        ElseIf ds.Tables(0).Columns.Contains("GaugeStyle") Then
                            Dim ucSI As New ucStatusItem(dRow("Title").ToString(), CInt(dRow("Threshold")), dRow("BaseSQL").ToString(), dRow("ComputerColumn").ToString(),
                                                         dRow("DataViewID").ToString(), mBitmap, CInt(dRow("TypeID")), CInt(dRow("SubTypeID")), CInt(dRow("GaugeType")), CInt(dRow("GaugeStyle")), 0, 0, 0, 0)
                            Items.Add(ucSI)
                        Else
                            Dim ucSI As New ucStatusItem(dRow("Title").ToString(), CInt(dRow("Threshold")), dRow("BaseSQL").ToString(), dRow("ComputerColumn").ToString(),
                                                         dRow("DataViewID").ToString(), mBitmap, CInt(dRow("TypeID")), CInt(dRow("SubTypeID")), 0, 0, 0, 0, 0, 0)
                            Items.Add(ucSI)
                        End If
                    Next
                End If
                Try
                    ds.Dispose()
                Catch
                End Try
                ds = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveItems()
        Try
            Dim mConfigData As System.Data.DataSet = New Data.DataSet
            mConfigData.Tables.Add("Config")
            mConfigData.Tables("Config").Columns.Add("Title", GetType(System.String))
            mConfigData.Tables("Config").Columns.Add("Threshold", GetType(System.Int32))
            mConfigData.Tables("Config").Columns.Add("BaseSQL", GetType(System.String))
            mConfigData.Tables("Config").Columns.Add("ComputerColumn", GetType(System.String))
            mConfigData.Tables("Config").Columns.Add("DataViewID", GetType(System.String))
            mConfigData.Tables("Config").Columns.Add("TypeID", GetType(System.Int32))
            mConfigData.Tables("Config").Columns.Add("SubTypeID", GetType(System.Int32))
            mConfigData.Tables("Config").Columns.Add("GaugeType", GetType(System.Int32))
            mConfigData.Tables("Config").Columns.Add("GaugeStyle", GetType(System.Int32))
            mConfigData.Tables("Config").Columns.Add("Error", GetType(System.Int32))
            mConfigData.Tables("Config").Columns.Add("Warning", GetType(System.Int32))
            mConfigData.Tables("Config").Columns.Add("ThresholdStyle", GetType(System.Int32))
            mConfigData.Tables("Config").Columns.Add("ReportCategory", GetType(System.Int32))
            For Each ucSI As ucStatusItem In Items
                ' Thirteen slots (0 to 12), one for each Config column in the order they were
                ' added above.
                Dim itmP(12) As Object
                itmP(0) = ucSI.TitleText
                itmP(1) = ucSI.AlertThreshold
                itmP(2) = ucSI.BaseSQL
                itmP(3) = ucSI.ComputerColumn
                itmP(4) = ucSI.DataViewID
                itmP(5) = ucSI.ItemType
                itmP(6) = ucSI.ItemSubType
                itmP(7) = ucSI.GaugeType
                itmP(8) = ucSI.GaugeStyle
                ' The Error column carries AlertThreshold, the same value as the Threshold column
                ' in slot 1.
                itmP(9) = ucSI.AlertThreshold
                itmP(10) = ucSI.WarnThreshold
                itmP(11) = ucSI.ThresholdType
                itmP(12) = ucSI.ReportCategory
                mConfigData.Tables("Config").Rows.Add(itmP)
            Next


            mConfigData.Tables.Add("Main")
            mConfigData.Tables("Main").Columns.Add("BackGroundColor", GetType(System.Int32))
            mConfigData.Tables("Main").Columns.Add("BackGroundImage", GetType(System.Byte()))

            Dim Pbj(1) As Object
            Pbj(0) = mBackColor.ToArgb
            If Not pnlMain.BackgroundImage Is Nothing Then
                Dim ms As New MemoryStream
                pnlMain.BackgroundImage.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                Pbj(1) = ms.ToArray
                ms.Close()
                ms.Dispose()
                ms = Nothing
            Else
                ' A one-byte placeholder, because LoadItems reads this column as a Byte() and
                ' treats length 2 or less as "no image".
                Pbj(1) = New Byte() {0}
            End If

            mConfigData.Tables("Main").Rows.Add(Pbj)

            Dim sw As New System.IO.StringWriter()
            mConfigData.WriteXml(sw, XmlWriteMode.WriteSchema)

            Dim strData As String = sw.ToString
            sw.Close()
            sw.Dispose()
            sw = Nothing

            strData = Compression.GZip(strData)

            ' Same split as LoadItems: shared setting when the initial string is empty, otherwise
            ' the in-memory string returned by GetStatusXML.
            If mInitialStatusData = "" Then
                objConfig.SaveProp("StatusXML", strData, Objdb)
            Else
                mInitialStatusData = strData
            End If

            mConfigData.Dispose()
            mConfigData = Nothing
        Catch ex As Exception

        End Try

    End Sub

    Private Sub RefreshItems()
        Try
            ' Hidden panels skip their queries. The timer keeps ticking and catches up once the
            ' panel is visible.
            If Not Me.Visible Then Exit Sub
            For Each ucSI As ucStatusItem In Items
                ucSI.RefreshData(Objdb, ID, IDTYPE)
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CloseControls()
        Try
            For Each ucSI As ucStatusItem In Items
                ucSI.Dispose()
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DisplayControls(Optional ByVal Clear As Boolean = False)
        Try

            ' Tiles are not laid out while the config panel is in front. Exiting config calls this
            ' again with Clear.
            If INConfig Then Exit Sub

            pnlMain.BringToFront()

            ' Existing tiles are reused by position below. Clearing after Items has changed makes
            ' tile order follow the current list.
            If Clear Then
                pnlMain.Controls.Clear()
            End If

            If Items Is Nothing Then Exit Sub
            If Items.Count = 0 Then Exit Sub

            Dim mCount As Integer = Items.Count

            ' For example, 646x538 gives a 626x518 area, and 150-pixel tiles give a 4x3 grid of 12
            ' cells.
            Dim mWidth As Integer = Me.Width - 20
            Dim mHeight As Integer = Me.Height - 20
            Dim imgSize As Integer = 150
            Dim mXcount As Integer = mWidth \ imgSize
            Dim mYCount As Integer = mHeight \ imgSize
            Dim Cnt As Integer = mYCount * mXcount

            ' Determine Optomimum Picture Size
            If Cnt >= mCount Then
                If Cnt > mCount Then
                    Dim intTest As Integer = imgSize
                    Do
                        intTest += 10
                        mXcount = mWidth \ intTest
                        mYCount = mHeight \ intTest
                        Cnt = mYCount * mXcount
                    Loop While Cnt > mCount
                    imgSize = intTest - 10
                    mXcount = mWidth \ imgSize
                    mYCount = mHeight \ imgSize
                End If
            End If

            For i As Integer = 0 To mYCount - 1
                ' Stops before starting a row that would have no items.
                If mXcount * i >= mCount Then Exit For
                For ii As Integer = 0 To mXcount - 1
                    ' Ends a partly filled last row at the final item.
                    If ii + (mXcount * i) = mCount Then Exit For
                    Dim newDisp As ucStatusItem
                    If pnlMain.Controls.Count > (ii + (mXcount * i)) Then
                        newDisp = pnlMain.Controls(ii + (mXcount * i))
                    Else
                        newDisp = Items(ii + (mXcount * i))
                        pnlMain.Controls.Add(newDisp)
                    End If
                    newDisp.Location = New Point(10 + (imgSize * ii), 10 + (imgSize * i))
                    newDisp.Size = New Size(imgSize, imgSize)
                Next
            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ucStatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try

            DisplayControls()

            Dim intX, intY As Integer
            intX = Me.Width - 510
            intY = Me.Height - 510
            If intX > 1 Then
                ' Centres the config group in roughly a 500x500 area. For example, width 646 gives
                ' (136\2)+5 = 73 pixels on each side. Below 512 the padding stays at 5.
                intX = (intX \ 2) + 5
            Else
                intX = 5
            End If
            If intY > 1 Then
                intY = (intY \ 2) + 5
            Else
                intY = 5
            End If
            pnlConfig.Padding = New Padding(intX, intY, intX, intY)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        Try
            ' Stopped during the refresh so a slow round of queries cannot queue more ticks.
            tmrRefresh.Enabled = False
            RefreshItems()
        Catch ex As Exception

        End Try
        ' Outside the Try, so the timer restarts even if a refresh throws.
        tmrRefresh.Enabled = True
    End Sub

    Private Sub ConfigureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureToolStripMenuItem.Click
        Try

            ' Blocks DisplayControls, so resizing while configuring does not bring pnlMain back to
            ' the front.
            INConfig = True

            pnlConfig.BringToFront()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cbxItemType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxItemType.SelectedIndexChanged
        Try
            cbxSelection.Items.Clear()
            Select Case cbxItemType.SelectedIndex
                Case 0
                    cbxSelection.Items.AddRange(RemoteList)
                Case 1
                    cbxSelection.Items.AddRange(InternalList)
                Case 2
                    cbxSelection.Items.AddRange(CustomList)
            End Select
            If cbxSelection.Items.Count > 0 Then
                cbxSelection.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lstItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstItems.SelectedIndexChanged
        Try

            ' Offers to commit unsaved edits before the form is overwritten with another item.
            If btnAddSaveItem.Enabled Then
                If MsgBox("Save changes made to this status item.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    btnAddSaveItem.PerformClick()
                End If
            End If

            Dim mUCSI As ucStatusItem = Items(lstItems.SelectedIndex)
            ' The Tag holds the index being edited. Saving in "Save" mode replaces Items at this
            ' index.
            txtItemText.Tag = lstItems.SelectedIndex
            txtItemText.Text = mUCSI.TitleText
            txtAlertThreshold.Text = mUCSI.AlertThreshold.ToString
            ' Setting the type first repopulates cbxSelection through its change handler, so the
            ' sub-type lookup below searches the right list.
            cbxItemType.SelectedIndex = mUCSI.ItemType
            cbxSelection.SelectedIndex = FindInCombo(cbxSelection, mUCSI.ItemSubType, -1)
            cbxGaugeStyle.SelectedIndex = mUCSI.GaugeStyle
            cbxGaugeType.SelectedIndex = mUCSI.GaugeType
            cbxThresholdStyle.SelectedIndex = mUCSI.ThresholdType
            txtWarnThreshold.Text = mUCSI.WarnThreshold.ToString
            btnAddSaveItem.Text = "Save"
            ' Filling the fields above fires txtItemText_TextChanged, which enables Save. This
            ' line resets it so only real user edits count as changes.
            btnAddSaveItem.Enabled = False
            gbxSettings.Visible = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSaveItem.Click
        Try
            gbxSettings.Visible = False
            Dim mUCSI As ucStatusItem = Nothing
            btnAddSaveItem.Enabled = False
            Dim intID As Integer = GetIDFromCombo(cbxSelection)
            If cbxItemType.SelectedIndex = 0 Then
                ' remote monitor
                Dim rs As DataSet
                rs = Objdb.ExecuteDataTable("select TitleText From ReportCategory Where ID=" & intID)
                If Not rs Is Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    For Each dRow As DataRow In rs.Tables(0).Rows
                        Dim mSQL As String = "SELECT COUNT(*) FROM (Agents JOIN Computers USING (ComputerID)) JOIN Usersec Using (ComputerID) WHERE Agents.CheckAction>0 AND Agents.FailCount>0 AND Agents.ReportCategory=" & intID
                        Dim mBitmap As System.Drawing.Bitmap = Nothing
                        ' TypeID 0, 1 and 2 match the cbxItemType indexes that
                        ' lstItems_SelectedIndexChanged feeds back into the combo.
                        mUCSI = New ucStatusItem(txtItemText.Text, CInt(txtAlertThreshold.Text), mSQL, "Computers.ComputerID", "170", mBitmap, 0, intID, cbxGaugeType.SelectedIndex, cbxGaugeStyle.SelectedIndex, CInt(txtAlertThreshold.Text), CInt(txtWarnThreshold.Text), cbxThresholdStyle.SelectedIndex, intID)
                        Exit For
                    Next
                End If
                Try
                    rs.Dispose()
                Catch
                End Try
            ElseIf cbxItemType.SelectedIndex = 1 Then
                ' Internal Type
                Dim rs As DataSet
                rs = Objdb.ExecuteDataTable("select TitleText From ReportCategory Where ID=" & intID)
                If Not rs Is Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    For Each dRow As DataRow In rs.Tables(0).Rows
                        Dim mSQL As String = "SELECT COUNT(*) FROM ((DatabaseFails JOIN Computers USING (ComputerID)) JOIN Usersec USING(ComputerID)) JOIN Agents USING (AgentID)  " & _
                                             " WHERE Agents.CheckAction=0 AND Agents.ReportCategory=" & intID
                        Dim mBitmap As System.Drawing.Bitmap = Nothing
                        mUCSI = New ucStatusItem(txtItemText.Text, CInt(txtAlertThreshold.Text), mSQL, "Computers.ComputerID", "171", mBitmap, 1, intID, cbxGaugeType.SelectedIndex, cbxGaugeStyle.SelectedIndex, CInt(txtAlertThreshold.Text), CInt(txtWarnThreshold.Text), cbxThresholdStyle.SelectedIndex, intID)
                        Exit For
                    Next
                End If
                Try
                    rs.Dispose()
                Catch
                End Try
            Else
                Dim rs As DataSet
                rs = Objdb.ExecuteDataTable("select Title,BaseSQL,ComputerColumn,DataViewID From StatusItems Where ID=" & intID)
                If Not rs Is Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    For Each dRow As DataRow In rs.Tables(0).Rows
                        Dim mBitmap As System.Drawing.Bitmap = Nothing
                        mUCSI = New ucStatusItem(txtItemText.Text, CInt(txtAlertThreshold.Text), dRow("BaseSQL").ToString, dRow("ComputerColumn").ToString, dRow("DataViewID").ToString, mBitmap, 2, intID, cbxGaugeType.SelectedIndex, cbxGaugeStyle.SelectedIndex, CInt(txtAlertThreshold.Text), CInt(txtWarnThreshold.Text), cbxThresholdStyle.SelectedIndex, 0)
                        Exit For
                    Next
                End If
                Try
                    rs.Dispose()
                Catch
                End Try
            End If

            If Not mUCSI Is Nothing Then
                ' The button caption is the mode: "Add" appends a new item, "Save" replaces the
                ' one at txtItemText.Tag.
                If btnAddSaveItem.Text = "Add" Then
                    Items.Add(mUCSI)
                Else
                    Dim mOldUCSI As ucStatusItem = Items(CInt(txtItemText.Tag))
                    ' The replaced tile is disposed, since only the new instance stays in Items.
                    mOldUCSI.Dispose()
                    mOldUCSI = Nothing
                    Items(CInt(txtItemText.Tag)) = mUCSI
                End If
                ' Loads data at once so the new gauge is not empty until the next 30-second tick.
                mUCSI.RefreshData(Objdb, ID, IDTYPE)
                ReloadConfigList()
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try

            If btnAddSaveItem.Enabled Then
                If MsgBox("Save changes made to this status item.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    btnAddSaveItem.PerformClick()
                End If
            End If

            INConfig = False

            pnlMain.BringToFront()

            ' Clear=True re-adds tiles in the current Items order after adds, edits, deletes and
            ' moves.
            DisplayControls(True)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If lstItems.SelectedIndex > -1 Then
                Items.RemoveAt(lstItems.SelectedIndex)
                ReloadConfigList()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        Try
            If lstItems.SelectedIndex > 0 Then
                Dim mItem As ucStatusItem = Items(lstItems.SelectedIndex)
                ' lstItems still holds the old selection until ReloadConfigList runs, so
                ' SelectedIndex here is the item's original position.
                Items.RemoveAt(lstItems.SelectedIndex)
                Items.Insert(lstItems.SelectedIndex - 1, mItem)
                ReloadConfigList()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        Try
            If lstItems.SelectedIndex > -1 And lstItems.SelectedIndex < lstItems.Items.Count - 1 Then
                Dim mItem As ucStatusItem = Items(lstItems.SelectedIndex)
                Items.RemoveAt(lstItems.SelectedIndex)
                Items.Insert(lstItems.SelectedIndex + 1, mItem)
                ReloadConfigList()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            If btnAddSaveItem.Enabled Then
                If MsgBox("Save changes made to this status item.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    btnAddSaveItem.PerformClick()
                End If
            End If
            txtAlertThreshold.Text = "0"
            cbxItemType.SelectedIndex = 0
            btnAddSaveItem.Text = "Add"
            txtItemText.Text = ""
            ' Resetting the fields above enables Save through the change handlers. It stays off
            ' until the user edits something.
            btnAddSaveItem.Enabled = False
            gbxSettings.Visible = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cbxSelection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxSelection.SelectedIndexChanged
        Try
            ' The title is filled in from the selection only when adding or when it is blank, so a
            ' custom title on an existing item is kept.
            If btnAddSaveItem.Text = "Add" OrElse txtItemText.Text = "" Then
                Select Case cbxItemType.SelectedIndex
                    Case 0, 1
                        txtItemText.Text = objCache.GetValue(objCache.RSReportCategory.Tables(0).Select("ID=" & GetIDFromCombo(cbxSelection)), "TitleText")

                    Case 2
                        txtItemText.Text = Objdb.GetValue("select Title From StatusItems Where ID=" & GetIDFromCombo(cbxSelection), "-9999")
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveConfigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveConfigToolStripMenuItem.Click
        Try
            SaveItems()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtItemText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtItemText.TextChanged, cbxItemType.SelectedIndexChanged, cbxSelection.SelectedIndexChanged, txtAlertThreshold.TextChanged, cbxGaugeStyle.SelectedIndexChanged, cbxGaugeType.SelectedIndexChanged, cbxThresholdStyle.SelectedIndexChanged, txtWarnThreshold.TextChanged
        Try
            btnAddSaveItem.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        Try
            RefreshItems()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ChangeModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Controls(0).BackColor = Color.FromArgb(255, 4, 4, 4)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub KeepNumeric(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlertThreshold.KeyPress, txtWarnThreshold.KeyPress
        Try
            ' Only digits and control keys such as Backspace are accepted from the keyboard.
            If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
                e.Handled = True
            End If
        Catch
        End Try
    End Sub

    Private Sub BackGroundColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackGroundColorToolStripMenuItem.Click
        Try

            Dim ColorDialog As New ColorDialog
            If ColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The image is cleared so the chosen colour is visible. mBackColor is what
                ' SaveItems stores, not pnlMain.BackColor.
                pnlMain.BackgroundImage = Nothing
                pnlMain.BackColor = ColorDialog.Color
                mBackColor = ColorDialog.Color
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub BackGroundImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackGroundImageToolStripMenuItem.Click
        Try
            Dim OpenFileDialog As New OpenFileDialog

            If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Any format Image.FromFile reads is accepted. SaveItems re-encodes it as PNG.
                pnlMain.BackgroundImage = Image.FromFile(OpenFileDialog.FileName)

            Else
                ' Cancelling the dialog removes the current background image.
                pnlMain.BackgroundImage = Nothing

            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
