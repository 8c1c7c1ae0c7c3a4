' Holds the display state of one graph bar: a title, an identifier of type
' modEnums.ComplianceSeverities, and a fill percentage from which a bar height is derived. Setting
' BarFillPercent also sets BarHeight, so the height is never set apart from the fill. The
' constructor assigns through the properties, so the height is computed at creation too.
Imports IxbeDor

Namespace ViewModels
    Public Class PatchGraphBarViewModel
        Inherits ViewModelBase
        Private _barFillPercent As Integer
        Private _titleText As String
        Private _barHeight As Double
        Private _id As modEnums.ComplianceSeverities


        Property BarFillPercent As Integer
            Get
                Return _barFillPercent
            End Get
            Set(ByVal value As Integer)
                ' The division is floating-point, so a fill of 50 gives 50 / 100 * 220 = 110 and a
                ' fill of 100 gives the full 220; the input is not clamped.
                BarHeight = value / 100 * 220
                SetProperty(_barFillPercent, value, "BarFillPercent")
            End Set
        End Property

        Property TitleText As String
            Get
                Return _titleText
            End Get
            Set(ByVal value As String)
                SetProperty(_titleText, value, "TitleText")
            End Set
        End Property

        Property BarHeight As Double
            Get
                Return _barHeight
            End Get
            Set(ByVal value As Double)
                SetProperty(_barHeight, value, "BarHeight")
            End Set
        End Property

        Property ID As modEnums.ComplianceSeverities
            Get
                Return _id
            End Get
            Set(ByVal value As modEnums.ComplianceSeverities)
                SetProperty(_id, value, "ID")
            End Set
        End Property

        Public Sub New(ByVal barFillPercent As Integer, ByVal title As String, ByVal id As modEnums.ComplianceSeverities)
            Me.BarFillPercent = barFillPercent
            Me.TitleText = title
            Me.ID = id
        End Sub

    End Class
End Namespace
