' Turns success, failure and not-attempted counts into two bar lengths on a 150-unit scale and a
' success percentage. The constructor and later refreshes both go through UpdateGraph, so all
' bound values are always recomputed together from one set of counts.
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports IxbeDor

Namespace ViewModels


    Public Class DeploymentGraphViewModel
        Inherits ViewModelBase

        Private _redLength As Integer
        Public Property RedLength As Integer
            Get
                Return _redLength
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_redLength, value, "RedLength")
            End Set
        End Property

        Private _greenLength As Integer
        Public Property GreenLength As Integer
            Get
                Return _greenLength
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_greenLength, value, "GreenLength")
            End Set
        End Property

        Private _filterDeploymentAction As Action(Of Integer)
        ''' <summary>
        ''' Stored without SetProperty, so replacing this action raises no change notification.
        ''' </summary>
        Public Property FilterDeploymentAction As Action(Of Integer)
            Get
                Return _filterDeploymentAction
            End Get
            Set(value As Action(Of Integer))
                _filterDeploymentAction = value
            End Set
        End Property

        Private _deploymentRate As Double
        Public Property DeploymentRate As Double
            Get
                Return _deploymentRate
            End Get
            Set(value As Double)
                SetProperty(Of Double)(_deploymentRate, value, "DeploymentRate")
            End Set
        End Property

        Private _total As Integer
        Public Property Total As Integer
            Get
                Return _total
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_total, value, "Total")
            End Set
        End Property

        Public Sub New(successCount As Integer, failCount As Integer, notAttemptedCount As Integer)
            UpdateGraph(successCount, failCount, notAttemptedCount)
        End Sub

        ''' <summary>
        ''' The three counts are summed into Total, which is the denominator for both bar lengths
        ''' and the rate.
        ''' </summary>
        Public Sub UpdateGraph(successCount As Integer, failCount As Integer, notAttemptedCount As Integer)
            Total = successCount + failCount + notAttemptedCount

            ' With a zero total the divisions are skipped and every output is reset to zero.
            If Total > 0 Then
                ' 150 being the length of the bar
                GreenLength = CInt(150 * (successCount / Total))
                ' RedLength is cumulative: it ends where the failed share stops after the green
                ' share. For 3 successes, 1 failure and 1 not attempted, Total is 5, GreenLength
                ' is CInt(90) = 90, RedLength is CInt(30) + 90 = 120 and DeploymentRate is 60.
                RedLength = CInt(150 * (failCount / Total)) + GreenLength
                DeploymentRate = (successCount / Total) * 100
            Else
                GreenLength = 0
                RedLength = 0
                DeploymentRate = 0.0
            End If
        End Sub
    End Class
End Namespace
