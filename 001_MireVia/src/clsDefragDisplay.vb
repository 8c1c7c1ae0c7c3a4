''' <summary>
''' Paints a simulated drive map as a grid of 2x2-pixel blocks, coloured from the sizes and
''' fragmentation figures given to the constructor. The constructor stores the figures and calls
''' DrawGraph, and OnResize calls it again, so the bitmap always matches the control's size.
''' DrawGraph walks the blocks in row order. It lays out MFT (yellow) and page file (light green)
''' blocks in runs split by stretches of data, and scatters random white free blocks among the blue
''' data, with some data blocks shown red as fragmented. Because Rnd is used, each redraw differs.
''' </summary>
Public Class clsDefragDisplay
    Inherits PictureBox

#Region "Member Variables"
    Private m_DriveSize As Integer
    Private m_UsedSize As Integer
    Private m_PageSize As Integer
    Private m_MFTSize As Integer

    Private m_DriveFrag As Double
    Private m_PageFragments As Integer
    Private m_MFTFragments As Integer
    Private m_FreeFrag As Double
#End Region

    Public Sub New(DriveSize As Integer, UsedSize As Integer, PageSize As Integer, MFTSize As Integer, PageFrag As Integer, MFTFrag As Integer, DriveFrag As Double, FreeFrag As Double)

        m_DriveSize = DriveSize
        m_UsedSize = UsedSize
        m_PageSize = PageSize
        m_MFTSize = MFTSize

        m_DriveFrag = DriveFrag
        m_PageFragments = PageFrag
        m_MFTFragments = MFTFrag
        m_FreeFrag = FreeFrag

        DrawGraph()

    End Sub

    Private Sub DrawGraph()
        ' Bitmap rejects a zero or negative size, so a control with no area draws nothing and
        ' keeps its old image.
        If Width <= 0 Or Height <= 0 Then Exit Sub
        Dim BM As New Bitmap(Width, Height)
        Dim G As Graphics = Graphics.FromImage(BM)

        'Number of blocks (4 pixels per block)
        Dim TotalBlocks As Integer = CInt(Height \ 2 * (Width \ 2))

        'Show extent of Page and MFT files based on fragmentation of files.
        'Put Page and MFT file at START of the drive

        'MFT
        Dim MFTBlocks As Integer = CInt(TotalBlocks * (m_MFTSize / m_DriveSize))
        Dim InMFTBlock As Boolean = False
        ' Splits the MFT into fragments+1 runs: 500 blocks with 4 fragments gives 100, and drawing
        ' pauses each time the remaining count reaches 400, 300 and so on.
        Dim MFTCycleCount As Integer = Math.Max(1, MFTBlocks \ (m_MFTFragments + 1))

        'Page Size
        Dim PageBlocks As Integer = CInt(TotalBlocks * (m_PageSize / m_DriveSize))
        Dim InPageBlock As Boolean = False
        Dim PageCycleCount As Integer = Math.Max(1, PageBlocks \ (m_PageFragments + 1))

        Dim DataBlocks As Integer = CInt(TotalBlocks * ((m_UsedSize - (m_PageSize + m_MFTSize)) / m_DriveSize))

        ' After this many data blocks both run flags clear, so the next MFT or page run can
        ' resume.
        Dim UsedCycleCount As Integer = Math.Max(PageCycleCount, MFTCycleCount) * 4

        Dim DataFragBlocks As Integer = CInt(DataBlocks * m_DriveFrag)

        ' Caps the white gaps among the data at FreeFrag of the blocks left unassigned.
        Dim FreeBlocks As Integer = CInt((TotalBlocks - (DataBlocks + PageBlocks + MFTBlocks)) * m_FreeFrag)

        G.FillRectangle(Brushes.White, New Rectangle(0, 0, Width, Height))

        ' Seeding from the timer makes each redraw scatter the free and red blocks differently.
        Randomize(DateAndTime.Timer)

        For I As Integer = 0 To TotalBlocks - 1

            Dim D As Color

            If (MFTBlocks > 0 And Not InMFTBlock) Then
                D = Color.Yellow

                MFTBlocks = MFTBlocks - 1
                If MFTBlocks Mod MFTCycleCount = 0 Then InMFTBlock = True
            ElseIf (PageBlocks > 0 And Not InPageBlock) Then
                D = Color.LightGreen

                PageBlocks = PageBlocks - 1
                If PageBlocks Mod PageCycleCount = 0 Then InPageBlock = True
            ElseIf (Int((Rnd(1) * 100) + 1) < m_FreeFrag * 100 And FreeBlocks > 0) Then
                D = Color.White
                FreeBlocks = FreeBlocks - 1
            ElseIf (DataBlocks > 0) Then
                If (Int((Rnd(1) * 100) + 1) < m_DriveFrag * 100 And DataFragBlocks > 0) Then
                    DataFragBlocks = DataFragBlocks - 1
                    D = Color.Red
                Else
                    D = Color.Blue
                End If

                DataBlocks = DataBlocks - 1

                ' In a single-line If, both assignments after the colon belong to Then.
                If DataBlocks Mod UsedCycleCount = 0 Then InPageBlock = False : InMFTBlock = False
            Else
                D = Color.White
            End If

            Dim C As New SolidBrush(D)

            G.FillRectangle(C, CInt(I Mod (Width \ 2)) * 2, CInt(I \ (Width \ 2)) * 2, 2, 2)
            C.Dispose()
        Next

        G.Dispose()
        ' The old image is disposed only after the new one is assigned, so the control never holds
        ' a disposed bitmap.
        Dim OldImage As Image = Image
        Image = BM
        If OldImage IsNot Nothing Then OldImage.Dispose()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        DrawGraph()
    End Sub
End Class
