' Holds one patch row of a list: title, hotfix and OS identifiers, a compliance number, and four
' outcome counts (failed, success, pushed, not attempted). Three read-only width properties turn
' the counts into nested segments of a 265-wide bar. CompliancePercentage turns the compliance
' number into display text. The constructor fills every value except Visibility.
Imports System.Windows
Imports IxbeDor

Namespace ViewModels
    Public Class PatchListViewItemViewModel
        Inherits ViewModelBase

        Private _HotfixID As String
        Private _OS As String
        Private _patchTitleText As String
        Private _complianceNumber As Double
        Private _compliancePercentage As String
        Private _failedCount As Integer
        Private _successCount As Integer
        Private _pushedCount As Integer
        Private _notAttemptedCount As Integer
        Private _visibility As Visibility

        ''' <summary>
        ''' HotfixID and OS write straight to their fields rather than through SetProperty, unlike
        ''' the other settable properties here.
        ''' </summary>
        Property HotfixID As String
            Get
                Return _HotfixID
            End Get
            Set(value As String)
                _HotfixID = value
            End Set
        End Property

        Property OS As String
            Get
                Return _OS
            End Get
            Set(value As String)
                _OS = value
            End Set
        End Property

        Property PatchTitleText As String
            Get
                Return _patchTitleText
            End Get
            Set(value As String)
                SetProperty(_patchTitleText, value, "PatchTitleText")
            End Set
        End Property

        Property ComplianceNumber As Double
            Get
                Return _complianceNumber
            End Get
            Set(value As Double)
                SetProperty(_complianceNumber, value, "ComplianceNumber")
            End Set
        End Property

        ''' <summary>
        ''' The text is not computed from the counts: it is "NA" only when all four counts are zero,
        ''' and otherwise ComplianceNumber passed through CStr, such as 87.5 becoming "87.5".
        ''' </summary>
        ReadOnly Property CompliancePercentage As String
            Get
                If (PushedCount + FailedCount + SuccessCount + NotAttemptedCount) = 0 Then

                    Return "NA"
                Else
                    Return CStr(ComplianceNumber)

                End If
            End Get
        End Property


        Property FailedCount As Integer
            Get
                Return _failedCount
            End Get
            Set(value As Integer)
                SetProperty(_failedCount, value, "FailedCount")
            End Set
        End Property

        Property SuccessCount As Integer
            Get
                Return _successCount
            End Get
            Set(value As Integer)
                SetProperty(_successCount, value, "SuccessCount")
            End Set
        End Property

        Property PushedCount As Integer
            Get
                Return _pushedCount
            End Get
            Set(value As Integer)
                SetProperty(_pushedCount, value, "PushedCount")
            End Set
        End Property

        Property NotAttemptedCount As Integer
            Get
                Return _notAttemptedCount
            End Get
            Set(value As Integer)
                SetProperty(_notAttemptedCount, value, "NotAttemptedCount")
            End Set
        End Property


        ''' <summary>
        ''' The constructor never sets this, so it keeps the enum's default value,
        ''' Visibility.Visible.
        ''' </summary>
        Property Visibility As Visibility
            Get
                Return _visibility
            End Get
            Set(ByVal value As Visibility)
                SetProperty(_visibility, value, "Visibility")
            End Set
        End Property

        ''' <summary>
        ''' The widths are cumulative shares of the 265 total: success, then success plus failed,
        ''' then those plus pushed. With failed 2, success 3, pushed 1 and not attempted 4 (total
        ''' 10), this gives 5 / 10 * 265 = 132.5. The result is never less than SuccessWidth and
        ''' never more than PushedWidth.
        ''' </summary>
        ReadOnly Property FailedWidth As Double
            Get
                ' With a zero total, the floating-point division would give NaN, so a zero width
                ' is returned instead.
                If (PushedCount + FailedCount + SuccessCount + NotAttemptedCount) = 0 Then
                    Return 0
                Else
                    Return ((FailedCount + SuccessCount) / (PushedCount + FailedCount + SuccessCount + NotAttemptedCount)) * 265
                End If

            End Get
        End Property

        ReadOnly Property SuccessWidth As Double
            Get
                If (PushedCount + FailedCount + SuccessCount + NotAttemptedCount) = 0 Then
                    Return 0
                Else
                    ' With the same example counts, this gives 3 / 10 * 265 = 79.5. That is the
                    ' innermost segment.
                    Return ((SuccessCount) / (PushedCount + FailedCount + SuccessCount + NotAttemptedCount)) * 265

                End If


            End Get

        End Property

        ReadOnly Property PushedWidth As Double
            Get
                If (PushedCount + FailedCount + SuccessCount + NotAttemptedCount) = 0 Then
                    Return 0
                Else
                    ' With the same example counts, this gives 6 / 10 * 265 = 159. Only the
                    ' not-attempted count lies outside this width, so it reaches 265 when that
                    ' count is zero.
                    Return ((PushedCount + FailedCount + SuccessCount) / (PushedCount + FailedCount + SuccessCount + NotAttemptedCount)) * 265
                End If
            End Get

        End Property

        ''' <summary>
        ''' The count parameters come in the order failed, pushed, not attempted, success, which
        ''' differs from the order of the properties. Callers must match this order, because all
        ''' four are plain Integers and a swap would not be caught.
        ''' </summary>
        Public Sub New(ByVal titleText As String, ByVal failedCount As Integer, ByVal pushedCount As Integer, ByVal notAttemptedCount As Integer, ByVal successCount As Integer, ByVal compliance As Double, ByVal hotfixID As String, ByVal os As String)
            Me.PatchTitleText = titleText
            Me.FailedCount = failedCount
            Me.PushedCount = pushedCount
            Me.NotAttemptedCount = notAttemptedCount
            Me.SuccessCount = successCount
            Me.ComplianceNumber = compliance
            Me.HotfixID = hotfixID
            Me.OS = os
        End Sub

    End Class
End Namespace
