' Event data carrying a window name and an arbitrary value. The parameterless constructor leaves
' Name empty and Value Nothing, and both can still be set afterwards.
Imports Microsoft.VisualBasic

Public Class OpenWindowEventArgs
    Inherits EventArgs
    Dim m_Name As String = ""
    Dim m_Value As Object = Nothing

    Public Sub New()
        Me.m_Name = ""
        Me.m_Value = Nothing
    End Sub
    Public Sub New(ByVal name As String, ByVal value As Object)
        Me.m_Name = name
        Me.m_Value = value
    End Sub

    Property Name() As String
        Get
            Return Me.m_Name
        End Get
        Set(ByVal value As String)
            Me.m_Name = value
        End Set
    End Property

    Property Value() As Object
        Get
            Return Me.m_Value
        End Get
        Set(ByVal value As Object)
            Me.m_Value = value
        End Set
    End Property
End Class
