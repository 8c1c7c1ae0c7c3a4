''' <summary>
''' A progress dialog that shows a title, a progress bar limited to 0 to 100, and a details line,
''' and lets the user stop the running work. The caller passes a state object to the constructor.
''' When the user confirms through the cancel button or by closing the window, the form raises
''' ProcessCanceled with that object. Disabling the progress bar records that cancellation already
''' happened, so closing the window afterward does not ask a second time.
''' </summary>
Public Class frmProgressDialog

    ' Properties

    'Layout 
    '  Title Label          +------------------------------------------------------+
    '                       |Title Label                                           |
    '                       +------------------------------------------------------+
    '  ProgressBarControl   +-----------------------------------------------+ +-+  |
    '                       |Progress Bar Control                           | |-|  |
    '                       +-----------------------------------------------+ +-+  |
    '                       +------------------------------------------------------+
    '                       |Details Label                                         |
    '                       +------------------------------------------------------+
    Private _ProgressStateObject As Object = Nothing
    Public Property ProgressValue() As Int32
        Get
            Return pbarProgress.Value
        End Get
        Set(value As Int32)
            ' Out-of-range values are clamped instead of throwing, so 130 becomes 100 and -5
            ' becomes 0.
            pbarProgress.Value = If(value < 0, 0, If(value > 100, 100, value))
        End Set
    End Property
    Public Property ProgressStyle() As ProgressBarStyle
        Get
            Return pbarProgress.Style
        End Get
        Set(ByVal value As ProgressBarStyle)
            pbarProgress.Style = value
        End Set
    End Property

    ' Events
    Public Event ProcessCanceled(ByRef o As Object, ByRef e As System.EventArgs)

    ''' <summary>
    ''' Starts with empty details, zero progress and Blocks style.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        lblDetails.Text = String.Empty
        pbarProgress.Value = 0
        ProgressStyle = ProgressBarStyle.Blocks
    End Sub

    ''' <summary>
    ''' The state object is kept only so it can be handed back as the first argument of
    ''' ProcessCanceled.
    ''' </summary>
    Public Sub New(ByVal argProgressTitle As String, ByRef argProgressStateObj As Object)
        Me.New()
        lblTitle.Text = argProgressTitle
        _ProgressStateObject = argProgressStateObj
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Dim result As DialogResult = MessageBox.Show("Are you sure you want to end the current process?", "Cancel Process", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            ' Disabling the bar marks the process as canceled, and FormClosing checks this.
            pbarProgress.Enabled = False
            RaiseEvent ProcessCanceled(_ProgressStateObject, New System.EventArgs)
        End If
    End Sub

    Private Sub frmProgressDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Once canceled, the form closes without a second prompt.
        If pbarProgress.Enabled Then
            Dim result As DialogResult = MessageBox.Show("Are you sure you want to end the current process?", "Cancel Process", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.Yes Then
                pbarProgress.Enabled = False
                RaiseEvent ProcessCanceled(_ProgressStateObject, New System.EventArgs)
            Else
                ' A No answer and a Cancel answer both keep the dialog open.
                e.Cancel = True
            End If
        End If
    End Sub
End Class
