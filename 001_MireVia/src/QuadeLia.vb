' A user control that pairs a graph with a stacked legend and a header label. Each added value
' goes to the graph, and a legend row is built from the item the graph returns. Clear empties both
' together, and the header text drives whether the header shows.
Imports System.Drawing.Drawing2D
Public Class QuadeLia
    Public Event ChartDoubleClick(sender As Object, e As System.EventArgs)
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub AddValue(value As Integer, color As System.Drawing.Color, name As String)
        ' The legend takes its caption and colour from the returned item rather than the
        ' arguments, so it matches what the graph stored.
        Dim G As DalteVo.GraphData = Me.LtGraph.AddValue(value, color, name)
        Dim L As New Legend
        With L
            .Caption = G.Name
            .FillColor = G.Color
            .ForeColor = Drawing.Color.Black
            L.Dock = DockStyle.Top
            L.Height = 15
            Me.pnlLegend.Controls.Add(L)
            ' Top-docked controls are laid out from the back, so bringing each new row to the
            ' front places it below the earlier rows, in insertion order.
            L.BringToFront()
        End With
        L = Nothing
        G = Nothing
    End Sub

    Public Sub Clear()
        Me.LtGraph.Clear()
        ' Both must be cleared, or legend rows would outlive their graph values.
        Me.pnlLegend.Controls.Clear()
    End Sub

    Public Property Header As String
        Get
            Return Me.lblHeader.Text
        End Get
        Set(value As String)
            Me.lblHeader.Text = value
        End Set
    End Property

    Public Property HeaderVisible() As Boolean
        Get
            Return Me.lblHeader.Visible
        End Get
        Set(value As Boolean)
            Me.lblHeader.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Any text change overrides HeaderVisible: empty text hides the label, and non-empty text
    ''' shows it again.
    ''' </summary>
    Private Sub lblHeader_TextChanged(sender As Object, e As System.EventArgs) Handles lblHeader.TextChanged
        If DirectCast(sender, Label).Text.Length > 0 Then
            DirectCast(sender, Label).Visible = True
        Else
            DirectCast(sender, Label).Visible = False
        End If
    End Sub

End Class
