''' <summary>
''' The sampled history of a network device's interfaces (bytes in and out by interface and time)
''' from h_probeinternal_sampledinterface, or, for the high-capacity counters,
''' h_probeinternal_hcsampledinterface; setting DeviceID loads it.
''' </summary>
Public Class ucInterfaceSampledDataHistoricalGraph
    Inherits System.Windows.Forms.UserControl

    Public Enum InterfaceHistoricalSampledDataGraphTypes
        NormalTable = 0
        HighCapacityTable = 1
    End Enum

    Friend WithEvents grdSamples As System.Windows.Forms.DataGridView
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton

    Private m_DeviceID As Integer

    Public Property GraphType As InterfaceHistoricalSampledDataGraphTypes = InterfaceHistoricalSampledDataGraphTypes.NormalTable
    Public Property DeviceName As String = ""
    Public Property LocationID As Integer

    Public Property DeviceID As Integer
        Get
            Return m_DeviceID
        End Get
        Set(value As Integer)
            m_DeviceID = value
            If value > 0 AndAlso Not Me.DesignMode Then LoadSamples()
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdSamples = New System.Windows.Forms.DataGridView()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.SuspendLayout()
        Me.tsTools.Items.Add(Me.btnRefresh)
        Me.btnRefresh.Text = "Refresh"
        Me.grdSamples.AllowUserToAddRows = False
        Me.grdSamples.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdSamples.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSamples.Name = "grdSamples"
        Me.grdSamples.ReadOnly = True
        Me.grdSamples.RowHeadersVisible = False
        Me.Controls.Add(Me.grdSamples)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "ucInterfaceSampledDataHistoricalGraph"
        Me.Size = New System.Drawing.Size(600, 400)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend Sub LoadSamples()
        Try
            Dim table As String = If(GraphType = InterfaceHistoricalSampledDataGraphTypes.HighCapacityTable, "h_probeinternal_hcsampledinterface", "h_probeinternal_sampledinterface")
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT InterfaceIndex AS `Interface`, LastUpdate AS `Time`, ifInOctects AS `In Bytes`, ifOutOctects AS `Out Bytes` FROM " & table & " WHERE DeviceID=@id ORDER BY LastUpdate DESC, InterfaceIndex LIMIT 5000"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_DeviceID.ToString()))
            Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
            grdSamples.DataSource = If(ds IsNot Nothing AndAlso ds.Tables.Count > 0, ds.Tables(0), Nothing)
        Catch ex As Exception
            LogEvent("Error at 'ucInterfaceSampledDataHistoricalGraph -> LoadSamples'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        If m_DeviceID > 0 Then LoadSamples()
    End Sub

End Class
