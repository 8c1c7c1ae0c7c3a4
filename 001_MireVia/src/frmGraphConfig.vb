''' <summary>
''' Set-up of a graph (ucGraph): what it shows (a monitor's data, a computer's statistics, a
''' network device interface or a trend sensor), the time unit and the two series colours. The
''' lists cascade: client, location, then computer / monitor or network device. Items are
''' "name" &amp; Chr(0) &amp; "id", as FindInCombo / GetIDFromCombo read them.
''' </summary>
Public Class frmGraphConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A colour sample; a click picks another colour.
    ''' </summary>
    Public Class ColorSwatch
        Inherits System.Windows.Forms.Label

        Public Property FillColor As Color
            Get
                Return Me.BackColor
            End Get
            Set(value As Color)
                Me.BackColor = value
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
            MyBase.OnClick(e)
            Using dlg As New ColorDialog With {.Color = FillColor}
                If dlg.ShowDialog(Me.FindForm()) = DialogResult.OK Then FillColor = dlg.Color
            End Using
        End Sub
    End Class

    Friend WithEvents cbxType As System.Windows.Forms.ComboBox
    Friend WithEvents cbxDateUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cbxClients As System.Windows.Forms.ComboBox
    Friend WithEvents cbxLocations As System.Windows.Forms.ComboBox
    Friend WithEvents cbxComputers As System.Windows.Forms.ComboBox
    Friend WithEvents cbxMonitor As System.Windows.Forms.ComboBox
    Friend WithEvents cbxData As System.Windows.Forms.ComboBox
    Friend WithEvents cbxDevice As System.Windows.Forms.ComboBox
    Friend WithEvents cbxInterface As System.Windows.Forms.ComboBox
    Friend WithEvents cbxTrends As System.Windows.Forms.ComboBox
    Friend WithEvents lColor1 As ColorSwatch
    Friend WithEvents lColor2 As ColorSwatch
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    ''' <summary>
    ''' True while the caller fills the lists: changes then do not reload the dependent lists.
    ''' </summary>
    Public Property Loading As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        cbxType.Items.AddRange(New Object() {"Monitor", "Computer", "Network Device", "Trend"})
        cbxDateUnit.Items.AddRange([Enum].GetNames(GetType(DevExpress.XtraCharts.DateTimeMeasurementUnit)))
        cbxData.Items.AddRange(New Object() {"Network Stats", "Computer Stats", "Drive Stats"})
        FillCombo(cbxClients, "SELECT Name, ClientID FROM clients ORDER BY Name", Nothing)
        FillCombo(cbxTrends, "SELECT Name, SensID FROM sensorchecks ORDER BY Name", Nothing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbxType = New System.Windows.Forms.ComboBox()
        Me.cbxDateUnit = New System.Windows.Forms.ComboBox()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.cbxLocations = New System.Windows.Forms.ComboBox()
        Me.cbxComputers = New System.Windows.Forms.ComboBox()
        Me.cbxMonitor = New System.Windows.Forms.ComboBox()
        Me.cbxData = New System.Windows.Forms.ComboBox()
        Me.cbxDevice = New System.Windows.Forms.ComboBox()
        Me.cbxInterface = New System.Windows.Forms.ComboBox()
        Me.cbxTrends = New System.Windows.Forms.ComboBox()
        Me.lColor1 = New ColorSwatch()
        Me.lColor2 = New ColorSwatch()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Dim rows As System.Windows.Forms.Control() = {Me.cbxType, Me.cbxDateUnit, Me.cbxClients, Me.cbxLocations, Me.cbxComputers, Me.cbxMonitor, Me.cbxData, Me.cbxDevice, Me.cbxInterface, Me.cbxTrends}
        Dim captions As String() = {"Graph", "Time Unit", "Client", "Location", "Computer", "Monitor", "Data", "Network Device", "Interface", "Trend"}
        For i As Integer = 0 To rows.Length - 1
            Dim caption As New System.Windows.Forms.Label With {.Text = captions(i), .Location = New System.Drawing.Point(12, 15 + i * 27), .Size = New System.Drawing.Size(90, 20)}
            Me.Controls.Add(caption)
            CType(rows(i), System.Windows.Forms.ComboBox).DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            rows(i).Location = New System.Drawing.Point(110, 12 + i * 27)
            rows(i).Size = New System.Drawing.Size(280, 21)
            Me.Controls.Add(rows(i))
        Next
        Me.cbxType.Name = "cbxType"
        Me.cbxDateUnit.Name = "cbxDateUnit"
        Me.cbxClients.Name = "cbxClients"
        Me.cbxLocations.Name = "cbxLocations"
        Me.cbxComputers.Name = "cbxComputers"
        Me.cbxMonitor.Name = "cbxMonitor"
        Me.cbxData.Name = "cbxData"
        Me.cbxDevice.Name = "cbxDevice"
        Me.cbxInterface.Name = "cbxInterface"
        Me.cbxTrends.Name = "cbxTrends"
        Me.lColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lColor1.Location = New System.Drawing.Point(110, 285)
        Me.lColor1.Name = "lColor1"
        Me.lColor1.Size = New System.Drawing.Size(40, 20)
        Me.lColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lColor2.Location = New System.Drawing.Point(160, 285)
        Me.lColor2.Name = "lColor2"
        Me.lColor2.Size = New System.Drawing.Size(40, 20)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(234, 315)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(315, 315)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(402, 351)
        Me.Controls.Add(New System.Windows.Forms.Label With {.Text = "Colours", .Location = New System.Drawing.Point(12, 287), .Size = New System.Drawing.Size(90, 20)})
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lColor1, Me.lColor2, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmGraphConfig"
        Me.Text = "Graph Setup"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Fills a list with "name" &amp; Chr(0) &amp; "id" items; @id in the SQL is the parent's id.
    ''' </summary>
    Private Sub FillCombo(ByVal combo As ComboBox, ByVal sql As String, ByVal parentID As Integer?)
        combo.Items.Clear()
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        If parentID.HasValue Then query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", parentID.Value.ToString()))
        Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        For Each row As DataRow In ds.Tables(0).Rows
            combo.Items.Add(row(0).ToString() & ChrW(0) & row(1).ToString())
        Next
    End Sub

    Private Sub cbxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxType.SelectedIndexChanged
        ' Only the lists the chosen graph type reads are enabled.
        Dim t As Integer = cbxType.SelectedIndex + 1
        cbxClients.Enabled = t <= 3
        cbxLocations.Enabled = t <= 3
        cbxComputers.Enabled = t = 1 OrElse t = 2
        cbxMonitor.Enabled = t = 1
        cbxData.Enabled = t = 2
        cbxDevice.Enabled = t = 3
        cbxInterface.Enabled = t = 3
        cbxTrends.Enabled = t = 4
    End Sub

    Private Sub cbxClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxClients.SelectedIndexChanged
        If Loading Then Exit Sub
        FillCombo(cbxLocations, "SELECT Name, LocationID FROM locations WHERE ClientID=@id ORDER BY Name", GetIDFromCombo(cbxClients))
    End Sub

    Private Sub cbxLocations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxLocations.SelectedIndexChanged
        If Loading Then Exit Sub
        FillCombo(cbxComputers, "SELECT Name, ComputerID FROM computers WHERE LocationID=@id ORDER BY Name", GetIDFromCombo(cbxLocations))
        FillCombo(cbxDevice, "SELECT Name, DeviceID FROM networkdevices WHERE LocationID=@id ORDER BY Name", GetIDFromCombo(cbxLocations))
    End Sub

    Private Sub cbxComputers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxComputers.SelectedIndexChanged
        If Loading Then Exit Sub
        FillCombo(cbxMonitor, "SELECT Agents.Name, Agents.AgentID FROM agents JOIN datacollectors USING (AgentID) WHERE Agents.ComputerID=@id ORDER BY Agents.Name", GetIDFromCombo(cbxComputers))
    End Sub

    Private Sub cbxDevice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDevice.SelectedIndexChanged
        If Loading Then Exit Sub
        cbxInterface.Items.Clear()
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT Interfaces FROM networkdevices WHERE DeviceID=@id"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", GetIDFromCombo(cbxDevice).ToString()))
        Dim count As Integer = CInt(Val(objdbfrm.ParameterizedScalar(query, "0")))
        For i As Integer = 1 To count
            cbxInterface.Items.Add("Interface " & i)
        Next
    End Sub

End Class
