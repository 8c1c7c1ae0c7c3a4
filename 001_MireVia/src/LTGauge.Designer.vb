Partial Class LTGauge
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        m_Disposing = disposing

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        If m_Timer IsNot Nothing Then
            m_Timer.Dispose()
        End If

        If m_XData IsNot Nothing Then
            m_XData.Dispose()
        End If

        If m_YData IsNot Nothing Then
            m_YData.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    <NonSerialized()> Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '
        'LTGauge
        '
        Me.Name = "LTGauge"
        Me.Size = New System.Drawing.Size(80, 16)

    End Sub

End Class
