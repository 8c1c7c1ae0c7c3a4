''' <summary>
''' Editor of one device of the probe's known device library (devicelibrary): its name, parent
''' device, manufacturer (IANA number), device type and custom table. It reads the cache
''' frmProbeControlCenter.dsProbeData (DeviceLibrary, Manufacturers, DeviceCodes,
''' CustomProbeTables) and raises ChangesFinished with the device's Id after a save or delete.
''' </summary>
Public Class ucProbeDeviceInformation
    Inherits UserControl

    Public Event ChangesFinished(ByVal pDeviceID As String)

    Private ReadOnly txtDeviceName As New TextBox
    Private ReadOnly cbParent As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cbManufacturer As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cbDeviceType As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cbCustomTable As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly btnSave As New Button With {.Text = "Save"}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel"}
    Private ReadOnly pButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft, .Enabled = False}
    Private m_Device As DataRow
    Private m_NewDevice As Boolean
    Private m_Changed As Boolean
    Private m_Loading As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        SuspendLayout()
        Dim fields As New TableLayoutPanel With {.Dock = DockStyle.Top, .ColumnCount = 2, .Height = 146, .Padding = New Padding(4)}
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For Each pair As Tuple(Of String, Control) In {Tuple.Create("Device Name", CType(txtDeviceName, Control)), Tuple.Create("Parent Device", CType(cbParent, Control)),
                                                      Tuple.Create("Manufacturer", CType(cbManufacturer, Control)), Tuple.Create("Device Type", CType(cbDeviceType, Control)),
                                                      Tuple.Create("Custom Table", CType(cbCustomTable, Control))}
            fields.Controls.Add(New Label With {.Text = pair.Item1, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft})
            pair.Item2.Dock = DockStyle.Fill
            fields.Controls.Add(pair.Item2)
            If TypeOf pair.Item2 Is ComboBox Then
                AddHandler DirectCast(pair.Item2, ComboBox).SelectedIndexChanged, AddressOf Field_Changed
            Else
                AddHandler pair.Item2.TextChanged, AddressOf Field_Changed
            End If
        Next
        pButtons.Controls.AddRange(New Control() {btnCancel, btnSave})
        Controls.Add(fields)
        Controls.Add(pButtons)
        Size = New Size(487, 481)
        AddHandler btnSave.Click, AddressOf btnSave_Click
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
        ResumeLayout(False)
        ClearFields()
    End Sub

    Public ReadOnly Property HasDataChanged As Boolean
        Get
            Return m_Changed
        End Get
    End Property

    Private Shared Function Table(ByVal name As String) As DataTable
        If frmProbeControlCenter.dsProbeData Is Nothing OrElse Not frmProbeControlCenter.dsProbeData.Tables.Contains(name) Then Return Nothing
        Return frmProbeControlCenter.dsProbeData.Tables(name)
    End Function

    Private Shared Function ColumnText(ByVal row As DataRow, ByVal column As String) As String
        If row Is Nothing OrElse Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return ""
        Return row(column).ToString()
    End Function

    ''' <summary>
    ''' Refills the lists to choose from (parents, manufacturers, device types, custom tables).
    ''' </summary>
    Public Sub RefreshAllControls()
        m_Loading = True
        FillList(cbParent, Table("DeviceLibrary"), "DeviceName", "GUID")
        FillList(cbManufacturer, Table("Manufacturers"), "Name", "Number")
        FillList(cbDeviceType, Table("DeviceCodes"), "DeviceType", "DeviceCode")
        FillList(cbCustomTable, Table("CustomProbeTables"), Nothing, Nothing)
        m_Loading = False
    End Sub

    ''' <summary>
    ''' Items of a table's rows (text column, value column; the first column for both when
    ''' Nothing); a blank choice comes first.
    ''' </summary>
    Private Shared Sub FillList(ByVal list As ComboBox, ByVal source As DataTable, ByVal textColumn As String, ByVal valueColumn As String)
        list.Items.Clear()
        list.Items.Add(New frmProbeCollectionRule.comboboxObject("", ""))
        If source Is Nothing OrElse source.Columns.Count = 0 Then Exit Sub
        If textColumn Is Nothing OrElse Not source.Columns.Contains(textColumn) Then textColumn = source.Columns(0).ColumnName
        If valueColumn Is Nothing OrElse Not source.Columns.Contains(valueColumn) Then valueColumn = source.Columns(0).ColumnName
        For Each row As DataRow In source.Rows
            Dim text As String = ColumnText(row, textColumn)
            If text <> "" Then list.Items.Add(New frmProbeCollectionRule.comboboxObject(text, ColumnText(row, valueColumn)))
        Next
    End Sub

    Public Sub ClearFields()
        m_Loading = True
        m_Device = Nothing
        m_NewDevice = False
        txtDeviceName.Text = ""
        For Each list As ComboBox In {cbParent, cbManufacturer, cbDeviceType, cbCustomTable}
            list.SelectedIndex = -1
        Next
        m_Changed = False
        pButtons.Enabled = False
        Enabled = False
        m_Loading = False
    End Sub

    Private Function DeviceRow(ByVal deviceId As String) As DataRow
        Dim devices As DataTable = Table("DeviceLibrary")
        If devices Is Nothing Then Return Nothing
        For Each row As DataRow In devices.Rows
            If row("Id").ToString() = deviceId Then Return row
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows the device of that Id.
    ''' </summary>
    Public Sub SetFieldsForDevice(ByVal deviceId As String)
        If cbParent.Items.Count = 0 Then RefreshAllControls()
        Dim row As DataRow = DeviceRow(deviceId)
        If row Is Nothing Then
            ClearFields()
            Exit Sub
        End If
        m_Loading = True
        m_Device = row
        m_NewDevice = False
        txtDeviceName.Text = ColumnText(row, "DeviceName")
        frmProbeCollectionRule.setComboBox(cbParent, ColumnText(row, "ParentGuid"))
        frmProbeCollectionRule.setComboBox(cbManufacturer, ColumnText(row, "ManufacturerId"))
        frmProbeCollectionRule.setComboBox(cbDeviceType, ColumnText(row, "DeviceCode"))
        frmProbeCollectionRule.setComboBox(cbCustomTable, ColumnText(row, "CustomTable"))
        m_Changed = False
        pButtons.Enabled = False
        Enabled = True
        m_Loading = False
    End Sub

    ''' <summary>
    ''' Empties the fields for a new device, under the device of parentId when given.
    ''' </summary>
    Public Sub PrepareFieldsForNewDeviceEntry(Optional ByVal parentId As String = "")
        If cbParent.Items.Count = 0 Then RefreshAllControls()
        ClearFields()
        m_Loading = True
        m_NewDevice = True
        Enabled = True
        txtDeviceName.Text = "New Device"
        frmProbeCollectionRule.setComboBox(cbParent, ColumnText(DeviceRow(parentId), "GUID"))
        m_Loading = False
        m_Changed = True
        pButtons.Enabled = True
        txtDeviceName.Focus()
        txtDeviceName.SelectAll()
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As EventArgs)
        If m_Loading OrElse (m_Device Is Nothing AndAlso Not m_NewDevice) Then Exit Sub
        m_Changed = True
        pButtons.Enabled = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveChanges()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        If m_Device IsNot Nothing Then
            SetFieldsForDevice(m_Device("Id").ToString())
        Else
            ClearFields()
        End If
    End Sub

    ''' <summary>
    ''' Stores the device shown (a new one gets a new GUID); False (with a message) when it has no
    ''' name or the database refused it.
    ''' </summary>
    Public Function SaveChanges() As Boolean
        If m_Device Is Nothing AndAlso Not m_NewDevice Then Return True
        If txtDeviceName.Text.Trim() = "" Then
            MessageBox.Show("Please enter a name for this device.", "Device Name Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Dim parentGuid As String = ValueOf(cbParent)
        If m_Device IsNot Nothing AndAlso parentGuid = ColumnText(m_Device, "GUID") Then
            MessageBox.Show("A device cannot be its own parent.", "Parent Device", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery
            If m_NewDevice Then
                query.Query = "INSERT INTO devicelibrary (GUID, DeviceName, ParentGuid, ManufacturerId, DeviceCode, CustomTable) VALUES (UUID(), @name, @parent, @manufacturer, @code, @custom); SELECT LAST_INSERT_ID();"
            Else
                query.Query = "UPDATE devicelibrary SET DeviceName=@name, ParentGuid=@parent, ManufacturerId=@manufacturer, DeviceCode=@code, CustomTable=@custom WHERE Id=@id; SELECT @id;"
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_Device("Id").ToString()))
            End If
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", txtDeviceName.Text.Trim()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@parent", parentGuid))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@manufacturer", ValueOf(cbManufacturer)))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@code", ValueOf(cbDeviceType)))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@custom", ValueOf(cbCustomTable)))
            Dim savedId As String = frmProbeControlCenter.currentDBObject.ParameterizedScalar(query, "0")
            If CInt(Val(savedId)) <= 0 Then
                MessageBox.Show("The device could not be saved.", "Save Device", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            m_Changed = False
            m_NewDevice = False
            pButtons.Enabled = False
            CacheDevice(savedId)
            ' The control center refills the library from the cache and selects the device.
            RaiseEvent ChangesFinished(savedId)
            Return True
        Catch ex As Exception
            LogEvent("Error saving probe library device: " & ex.Message)
            MessageBox.Show("The device could not be saved: " & ex.Message, "Save Device", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    Private Shared Function ValueOf(ByVal list As ComboBox) As String
        Dim value As String = frmProbeCollectionRule.getStringValue(list)
        Return If(value = "-1", "", value)
    End Function

    ''' <summary>
    ''' After a confirmation, deletes the device of that Id ("" the one shown); a device with
    ''' child devices is kept.
    ''' </summary>
    Public Sub DeleteCurrentDevice(ByVal deviceId As String)
        Dim row As DataRow = If(deviceId = "", m_Device, DeviceRow(deviceId))
        If row Is Nothing Then
            MessageBox.Show("Please select a device to delete.", "Select Device", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim devices As DataTable = Table("DeviceLibrary")
        If devices IsNot Nothing AndAlso devices.Select("ParentGuid='" & ColumnText(row, "GUID").Replace("'", "''") & "'").Length > 0 Then
            MessageBox.Show("This device has child devices. Delete or move them first.", "Delete Device", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to delete the device """ & ColumnText(row, "DeviceName") & """?", "Delete Device?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "DELETE FROM devicelibrary WHERE Id=@id"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", row("Id").ToString()))
        If Not frmProbeControlCenter.currentDBObject.ParameterizedNonQuery(query) Then Exit Sub
        Dim deletedId As String = row("Id").ToString()
        ClearFields()
        row.Table.Rows.Remove(row)
        RaiseEvent ChangesFinished(deletedId)
    End Sub

    ''' <summary>
    ''' Puts the stored row of a device into the cache, replacing the one held before.
    ''' </summary>
    Private Sub CacheDevice(ByVal deviceId As String)
        Dim devices As DataTable = Table("DeviceLibrary")
        If devices Is Nothing Then Exit Sub
        Dim old As DataRow = DeviceRow(deviceId)
        If old IsNot Nothing Then devices.Rows.Remove(old)
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT * FROM devicelibrary WHERE Id=@id"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", CInt(Val(deviceId)).ToString()))
        Dim ds As DataSet = frmProbeControlCenter.currentDBObject.ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        For Each stored As DataRow In ds.Tables(0).Rows
            Dim cached As DataRow = devices.NewRow()
            For Each column As DataColumn In ds.Tables(0).Columns
                If devices.Columns.Contains(column.ColumnName) Then cached(column.ColumnName) = stored(column)
            Next
            devices.Rows.Add(cached)
        Next
    End Sub

End Class
