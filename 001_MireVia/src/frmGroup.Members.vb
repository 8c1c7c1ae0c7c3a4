' Members of the group window that other code reads.
Partial Public Class frmGroup

    ''' <summary>The group this window shows.</summary>
    Public ReadOnly Property GroupID As Integer
        Get
            Return m_GroupID
        End Get
    End Property

End Class
