''' <summary>
''' Shows load progress on a bar with a background that cycles through five images. Each valid
''' ProgressChanged call sets the bar and moves to the next image. Any other call hides the bar and
''' returns to the first image. DoEvents then lets the form repaint while the caller keeps working.
''' </summary>
Public NotInheritable Class frmLoadItem

#Region " Local Members "
    ''' <summary>
    ''' Index of the next background image to show. It wraps from 5 back to 0, so only images 0 to 4
    ''' are used.
    ''' </summary>
    Private m_ImageIndex As Integer = 0
    Private m_RND As New Random(Now.Millisecond)
#End Region

#Region " Public Methods "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region " Events "
    Private Sub tmrMain_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMain.Tick

    End Sub
#End Region

#Region " Friend Methods "
    Friend Sub ProgressChanged(ByVal value As Integer, ByVal maximum As Integer)
        ' A zero or negative maximum, or a value above it, counts as no progress, so for example
        ' (3, 0) or (7, 5) hides the bar and resets the image.
        If maximum > 0 AndAlso value <= maximum Then
            pbMain.Visible = True
            pbMain.Maximum = maximum
            pbMain.Value = value
            If Me.m_ImageIndex > 4 Then Me.m_ImageIndex = 0
            Dim oldImage As System.Drawing.Image = Me.BackgroundImage
            Me.BackgroundImage = Me.imgsMain.Images(Me.m_ImageIndex)
            If oldImage IsNot Nothing Then oldImage.Dispose()
            Me.m_ImageIndex += 1
        Else
            pbMain.Visible = False
            pbMain.Maximum = 0
            pbMain.Value = 0
            ' Reset the background image.
            Me.m_ImageIndex = 0
            Dim oldImage As System.Drawing.Image = Me.BackgroundImage
            Me.BackgroundImage = Me.imgsMain.Images(Me.m_ImageIndex)
            If oldImage IsNot Nothing Then oldImage.Dispose()
        End If
        ' Allow the UI to update.
        Application.DoEvents()
    End Sub
#End Region

End Class
