''' <summary>
''' A user control for picking a small icon from one of three sources: an image in the main form's
''' navigation image list, a local image file, or a web site's favicon. The radio buttons choose
''' which source panel is shown. Each successful pick scales the picture to a square of m_ImageSize
''' pixels with GetThumbnailImage, stores it in m_Image and raises IconChanged. Assigning the Image
''' property goes through the same scaling, or clears the image when given Nothing. ImageSize
''' affects only images picked after it is set, so set it first.
''' </summary>
Public Class ucImageSelector

    ''' <summary>
    ''' Replace fills both %IMAGESIZE% placeholders with the same number, so a size of 32 gives "32
    ''' by 32 pixels".
    ''' </summary>
    Private Const cImageSizeToolTip As String = "Note: Image will be resized to %IMAGESIZE% by %IMAGESIZE% pixels"
    ''' <summary>
    ''' Side length of the square every picked image is scaled to; the aspect ratio is not kept.
    ''' </summary>
    Private m_ImageSize As Integer = 16
    Private m_Image As Image
    ''' <summary>
    ''' The new image is passed as sender and e is Nothing, so handlers must read sender.
    ''' </summary>
    Public Event IconChanged(sender As Object, e As EventArgs)


    Private Sub ucImageSelector_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The icon labels come from objFrmMain.imgListNav, so without a main form the system icon
        ' panel stays empty.
        If objFrmMain Is Nothing Then Exit Sub

        Dim ctrls As New List(Of Control)
        ' One 19 by 19 label per list image; Tag keeps the index so IconLabel_Click can fetch the
        ' same image again.
        For i As Integer = 0 To objFrmMain.imgListNav.Images.Count - 1
            Dim lbl As New Label
            lbl.Width = 19
            lbl.Height = 19
            lbl.Text = ""
            lbl.ImageIndex = i
            lbl.Tag = i
            lbl.ImageList = objFrmMain.imgListNav
            With lbl
                .Dock = DockStyle.Left
            End With
            AddHandler lbl.Click, AddressOf IconLabel_Click
            ctrls.Add(lbl)
        Next

        pnlSystemIcons.Controls.AddRange(ctrls.ToArray)
        ctrls = Nothing
    End Sub

    Private Sub IconLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim callback As System.Drawing.Image.GetThumbnailImageAbort = Nothing
        Dim ptr As IntPtr
        Try
            ' The label's Tag index picks the list image, which is scaled to the configured
            ' square. Any exception is swallowed, leaving m_Image unchanged and raising no event.
            m_Image = objFrmMain.imgListNav.Images(CInt(DirectCast(sender, Label).Tag)).GetThumbnailImage(m_ImageSize, m_ImageSize, callback, ptr)
            RaiseEvent IconChanged(m_Image, Nothing)
        Catch ex As Exception

        End Try
    End Sub


    Private Sub rad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSystem.Click, _
        radWeb.Click, _
radLocal.Click

        ' Choosing by control Name means renaming a radio button silently stops its panel from
        ' switching; each case shows one panel and hides the other two.
        Select Case DirectCast(sender, RadioButton).Name
            Case "radSystem"
                pnlIcons.Visible = True
                pnlWebImage.Visible = False
                pnlLocalImage.Visible = False
            Case "radWeb"
                pnlWebImage.Visible = True
                pnlIcons.Visible = False
                pnlLocalImage.Visible = False
            Case "radLocal"
                pnlLocalImage.Visible = True
                pnlIcons.Visible = False
                pnlWebImage.Visible = False
        End Select
    End Sub

    Private Sub cbxURL_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbxURL.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                ' btnURL is passed as sender because LoadImage ignores any sender that is not a
                ' Button named btnURL.
                LoadImage(btnURL, e)
        End Select
    End Sub

    Private Sub btnLocalImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocalImage.Click
        Dim ofd As New OpenFileDialog
        With ofd
            .Filter = "Image Files|*.jpg;*.gif;*.bmp;*.png;*.jpeg|All Files|*.*"
        End With

        If ofd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            ofd = Nothing
            Exit Sub
        End If

        If ofd.FileName.Length > 0 Then
            If IO.File.Exists(ofd.FileName) Then
                Dim img As Image = Nothing
                Dim fs As IO.FileStream = Nothing
                Try
                    ' Image.FromStream needs its stream to stay open for the image's lifetime, so
                    ' the picture is copied into a new Bitmap before the stream is closed in
                    ' Finally.
                    fs = New IO.FileStream(ofd.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Using src As Image = Image.FromStream(fs)
                        img = New Bitmap(src)
                    End Using
                Catch ex As Exception
                    ' A file that cannot be read or decoded ends with no image change and no
                    ' event.
                    img = Nothing
                Finally
                    If fs IsNot Nothing Then fs.Close()
                End Try

                If img IsNot Nothing Then
                    Dim callback As System.Drawing.Image.GetThumbnailImageAbort = Nothing
                    Dim ptr As IntPtr
                    m_Image = img.GetThumbnailImage(m_ImageSize, m_ImageSize, callback, ptr)
                    RaiseEvent IconChanged(m_Image, Nothing)
                End If
                img = Nothing
            End If
        End If
        ofd = Nothing
    End Sub

    Private Sub btnLoadImageFromURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnURL.Click
        LoadImage(sender, e)
    End Sub

    Private Sub LoadImage(ByVal sender As Object, ByVal e As EventArgs)
        If Not TypeOf sender Is Button Then Exit Sub

        If DirectCast(sender, Button).Name = "btnURL" Then
            If TypeOf DirectCast(sender, Button).Parent Is Panel Then
                ' The URL box is looked up by name in the button's parent panel; if it is missing
                ' or empty, nothing happens.
                If DirectCast(DirectCast(sender, Button).Parent, Panel).Controls("cbxURL") IsNot Nothing Then
                    If DirectCast(DirectCast(sender, Button).Parent, Panel).Controls("cbxURL").Text.Length = 0 Then Exit Sub
                    If Not DirectCast(DirectCast(sender, Button).Parent, Panel).Controls("cbxURL").Text.ToLower.StartsWith("http://") AndAlso Not DirectCast(DirectCast(sender, Button).Parent, Panel).Controls("cbxURL").Text.ToLower.StartsWith("https://") Then
                        DirectCast(DirectCast(sender, Button).Parent, Panel).Controls("cbxURL").Text = "http://" & DirectCast(DirectCast(sender, Button).Parent, Panel).Controls("cbxURL").Text
                    End If

                    Try
                        Dim reqWeb As System.Net.HttpWebRequest
                        reqWeb = System.Net.WebRequest.Create(DirectCast(DirectCast(sender, Button).Parent, Panel).Controls("cbxURL").Text.Trim.TrimEnd(New Char() {"/"c})) 'This trim removes any trailing / from the address
                        If reqWeb IsNot Nothing Then
                            Dim imgURI As String = "http://" & reqWeb.Address.DnsSafeHost & "/favicon.ico"
                            Dim img As Image = MireVia.modUtil.LoadImageFromUrl(imgURI)

                            ' If no image comes back from the favicon request, m_Image stays
                            ' unchanged and no event is raised.
                            If img IsNot Nothing Then
                                Dim callback As System.Drawing.Image.GetThumbnailImageAbort = Nothing
                                Dim ptr As IntPtr
                                m_Image = img.GetThumbnailImage(m_ImageSize, m_ImageSize, callback, ptr)

                                RaiseEvent IconChanged(m_Image, Nothing)
                            End If
                            img = Nothing
                        End If
                        reqWeb = Nothing
                    Catch err As Exception

                    End Try
                End If
            End If
        End If
    End Sub

    Public Property Image() As Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As Image)
            ' Assigning Nothing clears the image without scaling, and IconChanged is still raised
            ' with Nothing as sender.
            If value Is Nothing Then
                m_Image = value
            Else
                Dim callback As System.Drawing.Image.GetThumbnailImageAbort = Nothing
                Dim ptr As IntPtr
                m_Image = value.GetThumbnailImage(m_ImageSize, m_ImageSize, callback, ptr)
            End If
            RaiseEvent IconChanged(m_Image, Nothing)

        End Set
    End Property

    Public Property ImageSize() As Integer
        Get
            Return m_ImageSize
        End Get
        Set(ByVal value As Integer)
            m_ImageSize = value
            ' The resize hint label is refreshed so it shows the new size.
            lblImageResizeTip.Text = cImageSizeToolTip.Replace("%IMAGESIZE%", CStr(m_ImageSize))
        End Set
    End Property
End Class
