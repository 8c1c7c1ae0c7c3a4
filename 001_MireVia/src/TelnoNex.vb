''' <summary>
''' The colours TelnoNex writes text and highlights in.
''' </summary>
Public Enum RtfColorCodes
    Black
    White
    Red
    Green
    Blue
    Yellow
    Gray
End Enum

''' <summary>
''' Rich text box of the message and chat screens: appends plain text or RTF in its text and
''' highlight colours.
''' </summary>
Public Class TelnoNex
    Inherits System.Windows.Forms.RichTextBox

    Private m_HighlightColor As RtfColorCodes = RtfColorCodes.White
    Private m_TextColor As RtfColorCodes = RtfColorCodes.Black

    Public Property HiglightColor As RtfColorCodes
        Get
            Return m_HighlightColor
        End Get
        Set(value As RtfColorCodes)
            m_HighlightColor = value
        End Set
    End Property

    Public Property TextColor As RtfColorCodes
        Get
            Return m_TextColor
        End Get
        Set(value As RtfColorCodes)
            m_TextColor = value
        End Set
    End Property

    Private Shared Function ToColor(ByVal code As RtfColorCodes) As Color
        Return Color.FromName(code.ToString)
    End Function

    ''' <summary>
    ''' Appends plain text at the end in the text and highlight colours.
    ''' </summary>
    Public Sub AppendTextAsRtf(ByVal text As String)
        Me.SelectionStart = Me.TextLength
        Me.SelectionLength = 0
        Me.SelectionColor = ToColor(m_TextColor)
        Me.SelectionBackColor = ToColor(m_HighlightColor)
        Me.SelectedText = text
    End Sub

    ''' <summary>
    ''' Appends an RTF document at the end; text that is not RTF is appended as plain text.
    ''' </summary>
    Public Sub AppendRtf(ByVal rtf As String)
        If rtf Is Nothing Then Return
        Me.SelectionStart = Me.TextLength
        Me.SelectionLength = 0
        If rtf.TrimStart.StartsWith("{\rtf") Then
            Me.SelectedRtf = rtf
        Else
            AppendTextAsRtf(rtf)
        End If
    End Sub

End Class
