''' <summary>
''' The report branding of the report window: the logo, its file
''' location and options of the Report Branding tab, and the title, texts, colours and logo of
''' the older branding page, kept as system properties (objConfig.SaveProp) and shown again when
''' the window opens.
''' </summary>
Partial Public Class frmReport

    Private m_LoadingBranding As Boolean

    Private Sub frmReport_LoadBranding(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        m_LoadingBranding = True
        Try
            txtPropertiesReportLogoPath.Text = CStr(objConfig.Prop("ReportLogoPath", ""))
            txtLogoFileLocation.Text = CStr(objConfig.Prop("ReportLogoFileLocation", ""))
            checkUseResizeImage.Checked = CBool(objConfig.Prop("ReportLogoResize", "False"))
            checkEnableSSL.Checked = CBool(objConfig.Prop("ReportLogoSSL", "False"))
            ShowLogo(pictureReportLogo, txtPropertiesReportLogoPath.Text)

            txtReportTitle.Text = CStr(objConfig.Prop("ReportTitle", ""))
            txtMainText.Text = CStr(objConfig.Prop("ReportMainText", ""))
            txtFooter.Text = CStr(objConfig.Prop("ReportFooter", ""))
            txtLogo.Text = CStr(objConfig.Prop("ReportLogo", ""))
            ShowLogo(pbLogo, txtLogo.Text)
            Dim boxes As TextBox() = {txtColor1, txtColor2, txtColor3, txtColor4, txtColor5}
            For i As Integer = 0 To boxes.Length - 1
                Dim colour As String = CStr(objConfig.Prop("ReportColor" & (i + 1), ""))
                boxes(i).Text = colour
                If colour.Length = 6 Then
                    Try
                        boxes(i).BackColor = Color.FromArgb(Convert.ToInt32(colour, 16) Or &HFF000000)
                    Catch
                    End Try
                End If
            Next
        Catch ex As Exception
            LogEvent("Error at 'frmReport -> LoadBranding'.  Message: " & ex.Message)
        Finally
            m_LoadingBranding = False
        End Try
    End Sub

    Private Shared Sub ShowLogo(ByVal picture As PictureBox, ByVal path As String)
        If path = "" OrElse Not IO.File.Exists(path) Then Exit Sub
        Try
            picture.Image = Image.FromFile(path)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Stores the logo of the Report Branding tab and where reports find its file.
    ''' </summary>
    Private Sub buttonEditLogoPath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonEditLogoPath.Click
        objConfig.SaveProp("ReportLogoPath", txtPropertiesReportLogoPath.Text, objDB)
        objConfig.SaveProp("ReportLogoFileLocation", txtLogoFileLocation.Text, objDB)
        MessageBox.Show("The report logo was saved.", "Report Branding", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The logo options take effect as they are ticked.
    ''' </summary>
    Private Sub checkUseResizeImage_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkUseResizeImage.CheckedChanged
        If m_LoadingBranding Then Exit Sub
        objConfig.SaveProp("ReportLogoResize", checkUseResizeImage.Checked.ToString(), objDB)
    End Sub

    Private Sub checkEnableSSL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkEnableSSL.CheckedChanged
        If m_LoadingBranding Then Exit Sub
        objConfig.SaveProp("ReportLogoSSL", checkEnableSSL.Checked.ToString(), objDB)
    End Sub

    ''' <summary>
    ''' Stores the title, texts, colours and logo of the branding page.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        objConfig.SaveProp("ReportTitle", txtReportTitle.Text, objDB)
        objConfig.SaveProp("ReportMainText", txtMainText.Text, objDB)
        objConfig.SaveProp("ReportFooter", txtFooter.Text, objDB)
        objConfig.SaveProp("ReportLogo", txtLogo.Text, objDB)
        Dim boxes As TextBox() = {txtColor1, txtColor2, txtColor3, txtColor4, txtColor5}
        For i As Integer = 0 To boxes.Length - 1
            objConfig.SaveProp("ReportColor" & (i + 1), boxes(i).Text, objDB)
        Next
        MessageBox.Show("The report branding was saved.", "Report Branding", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
