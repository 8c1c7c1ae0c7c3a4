' Turns deployment outcome counts into pie chart data and a success percentage. The constructor
' makes each PiePiece into a name/value pair for PointCollections. It also copies the values named
' Failed, Installed and Not Attempted into the three count properties. DeploymentPercent reads
' those counts to build its text, and when they sum to zero it also hides the percent sign and
' shows the empty-chart placeholder. Clicks on a section are passed on through the PiePieceClicked
' event.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports IxbeDor

Namespace ViewModels
Public Class PieChartViewModel
    Inherits ViewModelBase

#Region "Properties"
    Private _pointCollections As ObservableCollection(Of KeyValuePair(Of String, Integer))
    Public Property PointCollections() As ObservableCollection(Of KeyValuePair(Of String, Integer))
        Set(ByVal value As ObservableCollection(Of KeyValuePair(Of String, Integer)))
            SetProperty(_pointCollections, value, "PointCollections")
        End Set
        Get
            Return _pointCollections
        End Get
    End Property

    Private _failedCount As Integer
    Public Property FailedCount() As Integer
        Set(ByVal value As Integer)
            SetProperty(_failedCount, value, "FailedCount")
        End Set
        Get
            Return _failedCount
        End Get
    End Property

    Private _successCount As Integer
    Public Property SuccessCount() As Integer
        Set(ByVal value As Integer)
            SetProperty(_successCount, value, "SuccessCount")
        End Set
        Get
            Return _successCount
        End Get
    End Property

    Private _notAttemptedCount As Integer
    Public Property NotAttemptedCount() As Integer
        Set(ByVal value As Integer)
            SetProperty(_notAttemptedCount, value, "NotAttemptedCount")
        End Set
        Get
            Return _notAttemptedCount
        End Get
    End Property

    ''' <summary>
    ''' Stays at the enum default, Visible, until DeploymentPercent finds no counts.
    ''' </summary>
    Private _percentSignVisibility As Visibility
    Public Property PercentSignVisibility() As Visibility
        Set(ByVal value As Visibility)
            SetProperty(_percentSignVisibility, value, "PercentSignVisibility")
        End Set
        Get
            Return _percentSignVisibility
        End Get
    End Property

    ''' <summary>
    ''' Starts Collapsed so the chart shows; only DeploymentPercent switches it to Visible.
    ''' </summary>
    Private _emptyChartVisibility As Visibility = Visibility.Collapsed
    Public Property EmptyChartVisibility() As Visibility
        Set(ByVal value As Visibility)
            SetProperty(_emptyChartVisibility, value, "EmptyChartVisibility")
        End Set
        Get
            Return _emptyChartVisibility
        End Get
    End Property

    Public ReadOnly Property DeploymentPercent() As String
        Get
            If Not NotAttemptedCount + FailedCount + SuccessCount = 0 Then
                ' VB's / yields a Double, so 3 installed out of 4 in total gives 75 rather than an
                ' integer quotient of 0.
                Dim percent As Double = SuccessCount / (NotAttemptedCount + FailedCount + SuccessCount) * 100
                ' Keeps an incomplete run from showing 100: 199 of 200 is 99.5, which Math.Round
                ' takes to 100, so it is reported as 99.
                If percent > 99 AndAlso percent < 100 Then Return "99"
                Return Math.Round(percent).ToString
            Else
                ' Reading the property has side effects: with no counts it changes both visibility
                ' properties, and the text becomes --.
                PercentSignVisibility = Visibility.Collapsed
                EmptyChartVisibility = Visibility.Visible
                Return "--"
            End If
           
        End Get
    End Property

    Public Class PiePiece
        Public Property Name() As String

        Public Property Value() As Integer
    End Class

#End Region

#Region "Constructor"
    Public Sub New(pieces As List(Of PiePiece))
        ' With no list, PointCollections stays Nothing and every count stays zero, so
        ' DeploymentPercent yields --.
        If pieces Is Nothing Then
            Exit Sub
        End If

        Dim newCollection As New ObservableCollection(Of KeyValuePair(Of String, Integer))

        For Each piece As PiePiece In pieces
            newCollection.Add(New KeyValuePair(Of String, Integer)(piece.Name, piece.Value))

            ' Every piece goes into the chart, but only these three names feed the counts; a
            ' repeated name overwrites the earlier value.
            If piece.Name = "Failed" Then
                FailedCount = piece.Value
            ElseIf piece.Name = "Installed" Then
                SuccessCount = piece.Value
            ElseIf piece.Name = "Not Attempted" Then
                NotAttemptedCount = piece.Value
            End If
        Next

        ' With exactly three pieces, a zero-valued entry is put at index 2, making four, so A,B,C
        ' becomes A,B,DEPRICATED,C.
        If newCollection.Count = 3 Then
            newCollection.Insert(2, New KeyValuePair(Of String, Integer)("DEPRICATED", 0))
        End If

        PointCollections = newCollection
    End Sub
#End Region

#Region "Chart Click"
    Public Sub ChartClickCommand(ByVal section As String)
        RaiseEvent PiePieceClicked(section)
    End Sub

    Public Event PiePieceClicked(section As String)
#End Region

End Class
End Namespace
