''' <summary>
''' The news button of the main tool bar: shows how many news items the user has not read yet.
''' </summary>
Public Class ucLTNewsButton
    Inherits System.Windows.Forms.ToolStripButton

    Private m_UnviewedCount As Integer

    Public Sub New()
        MyBase.New()
        Me.Text = "News"
        Me.DisplayStyle = ToolStripItemDisplayStyle.Text
    End Sub

    ''' <summary>
    ''' The number of unread items; above 0 it is shown on the button in bold.
    ''' </summary>
    Public Property UnviewedCount As Integer
        Get
            Return m_UnviewedCount
        End Get
        Set(value As Integer)
            m_UnviewedCount = Math.Max(0, value)
            Me.Text = If(m_UnviewedCount > 0, "News (" & m_UnviewedCount & ")", "News")
            Me.ToolTipText = If(m_UnviewedCount > 0, m_UnviewedCount & " unread news item(s)", "News")
            If Me.Font IsNot Nothing Then Me.Font = New Font(Me.Font, If(m_UnviewedCount > 0, FontStyle.Bold, FontStyle.Regular))
        End Set
    End Property

End Class
