' Shows Crystal report files either through a web report page or in a local viewer window, and
' runs the export, print and email actions for that window. RunReport is the entry point. When the
' configured server name starts with "http", it records an audit entry and opens a link to the
' remote report page. Otherwise it finds the .rpt file, builds a viewer form through ViewReport
' (or the plugin's ViewReport) and shows it, printing it or queuing it as a PDF email straight
' away if asked. The loaded ReportDocument travels in the form's Tag, and RunReport, ButtonHandler
' and Reports_Close all read it back from there. Emails are not sent here: the PDF is exported to
' a temporary file and its bytes are inserted as a row of the OutGoingEmails table.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Module modReports

    ''' <summary>
    ''' Print and Email take effect only when no DialogParent is given and the main form exists; if
    ''' both are True, Print wins because they are tested with If/ElseIf.
    ''' </summary>
    Friend Sub RunReport(ByVal Reportname As String, ByVal selectionformula As String, ByVal Title As String, Optional ByVal DialogParent As Form = Nothing, Optional ByVal Sort As String = "", Optional Print As Boolean = False, Optional Email As Boolean = False)
        If objConfig.ServerName.ToLower.StartsWith("http") Then
            ' On the web path the first nine characters are dropped here and the last four below,
            ' so a name such as "\Reports\Sales.rpt" becomes "Sales.rpt" and is sent as ReportName
            ' "Sales".
            Reportname = Reportname.Substring(9)
            g_Audit.AuditAction(Reportname & " " & selectionformula, 107, 1, objdbCMD, "")
            ' Every query value is URL-encoded separately, so spaces or ampersands in the title or
            ' selection formula cannot split the query string.
            objFrmMain.OpenWindow_Link(objConfig.ServerName & "/Evvalin/Report.aspx?Username=" & System.Web.HttpUtility.UrlEncode(objConfig.WebUsername) & "&Password=" & System.Web.HttpUtility.UrlEncode(objConfig.WebPassword) & "&ReportName=" & System.Web.HttpUtility.UrlEncode(Reportname.Substring(0, Reportname.Length - 4)) & "&Title=" & System.Web.HttpUtility.UrlEncode(Title) & "&Selection=" & System.Web.HttpUtility.UrlEncode(selectionformula), Nothing, False)
        Else
            ' Both branches write the same audit text; only the third argument differs, 1 for the
            ' web path and 0 for the local one.
            g_Audit.AuditAction(Reportname & " " & selectionformula, 107, 0, objdbCMD, "")
            ' Folder and name are joined by plain concatenation, so the name must start with a
            ' path separator. The startup folder is checked before ElnoLin.
            If IO.File.Exists(Application.StartupPath & Reportname) Then
                ' From here on Reportname holds the full path, which ViewReport, the mail body and
                ' the attachment name all receive.
                Reportname = Application.StartupPath & Reportname
            ElseIf IO.File.Exists(objConfig.Main("ElnoLin").ToString & Reportname) Then
                Reportname = objConfig.Main("ElnoLin").ToString & Reportname
            Else
                MsgBox("Could not find the report(" & Reportname & ") in " & objConfig.Main("ElnoLin").ToString & " or " & Application.StartupPath, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
                Exit Sub
            End If
            Try
                Dim objCrystal As Form = Nothing
                ' The plugin is called without the Sort argument. Any exception it throws is
                ' swallowed, so objCrystal stays Nothing and the "Failed to Load Report" message
                ' is shown instead.
                If objPlugin.Reports Is Nothing Then
                    objCrystal = ViewReport(Reportname, selectionformula, , Title, Sort)
                Else
                    Try
                        objCrystal = objPlugin.Reports.ViewReport(Reportname, selectionformula, "", Title)
                    Catch
                    End Try
                End If
                If Not objCrystal Is Nothing Then
                    ' Restores the bounds that Reports_Close saved the last time a report window
                    ' was closed.
                    Settings.getObjectBounds(objCrystal)

                    ' Reports_Close disposes the form's controls and the ReportDocument in its
                    ' Tag, so nothing may use the Tag after the form is closed.
                    AddHandler objCrystal.Closing, AddressOf Reports_Close
                    If DialogParent Is Nothing Then

                        If objFrmMain Is Nothing Then
                            ' With no main form there is no message loop yet, so Application.Run
                            ' starts one and blocks until this viewer closes; Print and Email are
                            ' not applied on this path.
                            Application.Run(objCrystal)
                        Else
                            ' When the "Reports" window setting is on, the viewer becomes an MDI
                            ' child. Saved coordinates beyond the main window's size are reset to
                            ' 20, so a Left of 1500 inside a main form 1200 wide becomes 20.
                            If CBool(objConfig.Windows("Reports")) And Not objFrmMain Is Nothing Then

                                If objCrystal.Left > objFrmMain.Width Then objCrystal.Left = 20
                                If objCrystal.Top > objFrmMain.Height Then objCrystal.Top = 20
                                ' If the main form cannot host MDI children, the exception is
                                ' ignored and the viewer shows as a top-level window.
                                Try
                                    objCrystal.MdiParent = objFrmMain
                                Catch
                                End Try
                            End If
                            objCrystal.Show()
                            ' The viewer is shown before printing so that it can own the print
                            ' dialog. The print code below relies on the form's Tag holding a
                            ' ReportDocument, and that includes forms that come back from the
                            ' plugin.
                            If Print Then
                                Dim objPrint As New PrintDialog
                                objPrint.AllowPrintToFile = False
                                objPrint.PrinterSettings = New Printing.PrinterSettings
                                objPrint.PrinterSettings.PrinterName = objConfig.Printer
                                ' A page range of 0 to 0 is passed to PrintToPrinter, which prints
                                ' the whole report; the fallback below uses the same range.
                                objPrint.PrinterSettings.FromPage = 0
                                objPrint.PrinterSettings.ToPage = 0
                                ' Cancelling returns with the viewer still open, so the user can
                                ' keep reading the report.
                                If objPrint.ShowDialog(objCrystal) = DialogResult.Cancel Then Exit Sub
                                With CType(objCrystal.Tag, ReportDocument)
                                    Try
                                        ' The printer chosen in the dialog is tried first. On any
                                        ' failure the event is logged and one copy is sent with an
                                        ' empty printer name, which selects the default printer.
                                        .PrintOptions.PrinterName = objPrint.PrinterSettings.PrinterName
                                        .PrintToPrinter(CInt(objPrint.PrinterSettings.Copies), False, objPrint.PrinterSettings.FromPage, objPrint.PrinterSettings.ToPage)
                                    Catch
                                        LogEvent("Printing Error, Default Printer Sending")
                                        .PrintOptions.PrinterName = ""
                                        .PrintToPrinter(1, False, 0, 0)
                                    End Try

                                End With
                                objPrint.Dispose()
                                objPrint = Nothing
                                ' The viewer is closed only after printing finishes, because
                                ' closing fires Reports_Close, which disposes the ReportDocument
                                ' being printed.
                                objCrystal.Close()
                                objCrystal.Dispose()
                                objCrystal = Nothing
                            ElseIf Email Then
                                Dim objMail As New frmMailDialog
                                ' The resolved full path of the report is placed in the mail body
                                ' as its initial text.
                                objMail.Editor.Text = Reportname
                                If objMail.ShowDialog(objCrystal) = DialogResult.Cancel Then Exit Sub
                                With CType(objCrystal.Tag, ReportDocument)
                                    .ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                                    .ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                                    Dim DFD As New DiskFileDestinationOptions
                                    ' GetTempFileName creates an empty file with a unique name;
                                    ' the export writes the PDF into it, and the Finally block
                                    ' deletes it whether the export or the insert succeeds or
                                    ' fails.
                                    Dim PageName = IO.Path.GetTempFileName
                                    Try

                                    DFD.DiskFileName = PageName

                                    .ExportOptions.DestinationOptions = DFD

                                    Dim WordOpts As New PdfRtfWordFormatOptions
                                    WordOpts.UsePageRange = False
                                    .Export()
                                    WordOpts = Nothing
                                    DFD = Nothing

                                    Threading.Thread.Sleep(1000)
                                    Dim Data As Byte() = GetFileasByte(PageName)

                                    ' The sender comes from the configured username, the
                                    ' recipients, subject and body come from the dialog, and the
                                    ' PDF bytes are bound to the ?alfa placeholder rather than
                                    ' joined into the SQL text. Each CheckString call adds one
                                    ' value to the list, and "?alfa)" closes it.
                                    Dim sql As String = "Insert Into OutGoingEmails (`From`,`To`,`CC`,`Subject`,`Body`,`AttachName`,`Attachment`) Values("
                                    sql &= CheckString(objConfig.Username, ",", True)
                                    sql &= CheckString(objMail.lblTo.Text, ",", True)
                                    sql &= CheckString(objMail.lblCC.Text, ",", True)
                                    sql &= CheckString(objMail.lblSubject.Text, ",", True)
                                    sql &= CheckString(objMail.Editor.Text, ",", True)
                                    ' The attachment is named after the report file, so
                                    ' "C:\App\Reports\Sales.rpt" gives "Sales.pdf".
                                    sql &= CheckString(IO.Path.GetFileNameWithoutExtension(Reportname) & ".pdf", ",", True)
                                    sql &= "?alfa)"
                                    objdbCMD.CommandExecute(sql, "?alfa", Data)
                                    sql = Nothing
                                    Data = Nothing
                                    Threading.Thread.Sleep(1000)
                                    Finally
                                        IO.File.Delete(PageName)
                                    End Try

                                End With
                                objMail.Dispose()
                                objMail = Nothing
                                objCrystal.Close()
                                objCrystal.Dispose()
                                objCrystal = Nothing
                            End If
                        End If
                    Else
                        ' A modal viewer blocks until it closes; Print and Email are not applied
                        ' on this branch.
                        objCrystal.ShowDialog(DialogParent)
                    End If
                Else
                    MsgBox("Failed to Load Report")
                End If
            Catch ex As Exception
                ' Assembly-load failures are recognised by their message text and shown to the
                ' user; every other error is passed to the logger.
                If ex.Message.IndexOf("Could not load file or assembly") > -1 Then
                    MsgBox("Crystal Reports 2008 DLLs are not installed, Try reinstalling the Control Center and Rebooting the Computer.", MsgBoxStyle.Critical, "Failed to Load Crystal")
                Else

                    g_Logger.LogEventHandler("Run Report", ex)
                End If
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Serves as the shared Click handler for the five toolbar buttons that ViewReport adds. The
    ''' action is chosen by the button's ImageIndex matched against ExportFormat, not by the button
    ''' variable's name. The report comes from the Tag of the form that contains the button.
    ''' </summary>
    Public Sub ButtonHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objButton As Button = CType(sender, Button)
            Dim objReport As ReportDocument = CType(objButton.FindForm.Tag, ReportDocument)
            Select Case objButton.ImageIndex
                Case ExportFormat.Print
                    ' EXPORT TO PRINTER
                    Dim objPrint As New PrintDialog
                    objPrint.AllowPrintToFile = False
                    objPrint.PrinterSettings = New Printing.PrinterSettings
                    objPrint.PrinterSettings.PrinterName = objConfig.Printer
                    objPrint.PrinterSettings.FromPage = 0
                    objPrint.PrinterSettings.ToPage = 0
                    ' Cancel returns before anything is sent to a printer; the print steps that
                    ' follow mirror RunReport's, fallback to the default printer included.
                    If objPrint.ShowDialog(objButton.FindForm) = DialogResult.Cancel Then Exit Sub
                    With objReport
                        Try
                            .PrintOptions.PrinterName = objPrint.PrinterSettings.PrinterName
                            .PrintToPrinter(CInt(objPrint.PrinterSettings.Copies), False, objPrint.PrinterSettings.FromPage, objPrint.PrinterSettings.ToPage)
                        Catch
                            LogEvent("Printing Error, Default Printer Sending")
                            .PrintOptions.PrinterName = ""
                            .PrintToPrinter(1, False, 0, 0)
                        End Try
                    End With
                    objPrint.Dispose()
                ' Unlike RunReport's email path, the body starts empty and the attachment takes
                ' the window caption, so a caption "Daily Sales" gives "Daily Sales.pdf".
                Case ExportFormat.Email
                    ' EXPORT TO EMAIL
                    Dim objMail As New frmMailDialog
                    If objMail.ShowDialog(objButton.FindForm) = DialogResult.Cancel Then Exit Sub
                    With objReport
                        .ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                        Dim DFD As New DiskFileDestinationOptions
                        Dim PageName = IO.Path.GetTempFileName
                        Try

                        DFD.DiskFileName = PageName

                        .ExportOptions.DestinationOptions = DFD

                        Dim WordOpts As New PdfRtfWordFormatOptions
                        WordOpts.UsePageRange = False
                        .Export()
                        WordOpts = Nothing
                        DFD = Nothing

                        Threading.Thread.Sleep(1000)
                        Dim Data As Byte() = GetFileasByte(PageName)

                        Dim sql As String = "Insert Into OutGoingEmails (`From`,`To`,`CC`,`Subject`,`Body`,`AttachName`,`Attachment`) Values("
                        sql &= CheckString(objConfig.Username, ",", True)
                        sql &= CheckString(objMail.lblTo.Text, ",", True)
                        sql &= CheckString(objMail.lblCC.Text, ",", True)
                        sql &= CheckString(objMail.lblSubject.Text, ",", True)
                        sql &= CheckString(objMail.Editor.Text, ",", True)
                        sql &= CheckString(objButton.FindForm.Text & ".pdf", ",", True)
                        sql &= "?alfa)"
                        objdbCMD.CommandExecute(sql, "?alfa", Data)
                        sql = Nothing
                        Data = Nothing
                        Threading.Thread.Sleep(1000)
                        Finally
                            IO.File.Delete(PageName)
                        End Try

                    End With
                    objMail.Dispose()
                ' The Excel, Word and PDF cases each let the user pick a target file and export
                ' straight to it. Cancelling the save dialog exits before Export runs, and no
                ' temporary file is involved.
                Case ExportFormat.Excel
                    ' EXPORT TO Excel
                    With objReport
                        .ExportOptions.ExportFormatType = ExportFormatType.Excel
                        .ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                        Dim DFD As New DiskFileDestinationOptions
                        Dim objDialog As New SaveFileDialog
                        objDialog.Filter = "Microsoft Excel|*.xls"
                        If objDialog.ShowDialog(objButton.FindForm) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
                        DFD.DiskFileName = objDialog.FileName
                        .ExportOptions.DestinationOptions = DFD

                        Dim WordOpts As New PdfRtfWordFormatOptions
                        WordOpts.UsePageRange = False
                        .Export()
                        objDialog.Dispose()
                    End With
                Case ExportFormat.Word
                    ' EXPORT TO Word
                    With objReport
                        .ExportOptions.ExportFormatType = ExportFormatType.WordForWindows
                        .ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                        Dim DFD As New DiskFileDestinationOptions
                        Dim objDialog As New SaveFileDialog
                        objDialog.Filter = "Microsoft Word|*.doc"
                        If objDialog.ShowDialog(objButton.FindForm) = DialogResult.Cancel Then Exit Sub
                        DFD.DiskFileName = objDialog.FileName
                        .ExportOptions.DestinationOptions = DFD

                        Dim WordOpts As New PdfRtfWordFormatOptions
                        WordOpts.UsePageRange = False
                        .Export()
                        objDialog.Dispose()
                    End With
                Case ExportFormat.PDF
                    With objReport
                        .ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                        Dim DFD As New DiskFileDestinationOptions
                        Dim objDialog As New SaveFileDialog
                        objDialog.Filter = "Adobe Acrobat|*.pdf"
                        If objDialog.ShowDialog(objButton.FindForm) = DialogResult.Cancel Then Exit Sub
                        DFD.DiskFileName = objDialog.FileName
                        .ExportOptions.DestinationOptions = DFD

                        Dim WordOpts As New PdfRtfWordFormatOptions
                        WordOpts.UsePageRange = False
                        .Export()
                        objDialog.Dispose()
                    End With
            End Select
        Catch ex As Exception
            ' GetBaseException returns the exception itself when there is no inner exception, so
            ' the base message can repeat the top-level one.
            Dim sErr As String = "Report Error: " & ex.Message
            If Not ex.GetBaseException Is Nothing Then
                sErr &= "Base Exception: " & ex.GetBaseException.Message & vbCrLf
            End If
            If Not ex.InnerException Is Nothing Then
                sErr &= "Inner Exception: " & ex.InnerException.Message & vbCrLf
            End If
            LogEvent(sErr)
        End Try
    End Sub
#Region "/* View Report */"
    ''' <summary>
    ''' Builds a viewer form around a loaded ReportDocument and returns it with the document in Tag.
    ''' The return value is Nothing only if creating the form itself fails. If a later step throws,
    ''' the message is shown and the partly built form is still returned, without a Tag.
    ''' </summary>
    Public Function ViewReport(ByVal sReportName As String, Optional ByVal sSelectionFormula As String = "", Optional ByVal param As String = "", Optional ByVal Title As String = "", Optional ByVal Sort As String = "") As Form
        ViewReport = Nothing
        ' DoEvents processes pending window messages, which lets the loading window paint before
        ' the slow report load; the window is closed at the end on both the success path and the
        ' error path.
        Dim objLoad As New frmLoadItem
        objLoad.Show()
        objLoad.BringToFront()
        Application.DoEvents()
        Try
            ViewReport = New Form
            Dim oViewer As New CrystalDecisions.Windows.Forms.CrystalReportViewer
            ViewReport.SuspendLayout()
            oViewer.ActiveViewIndex = -1
            oViewer.Location = New System.Drawing.Point(8, 16)
            oViewer.Name = "rptViewer"
            oViewer.ReportSource = Nothing
            oViewer.Size = New System.Drawing.Size(500, 400)
            oViewer.TabIndex = 0
            oViewer.Dock = DockStyle.Fill
            oViewer.ShowExportButton = False
            oViewer.ShowPrintButton = False
            ViewReport.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            ViewReport.ClientSize = New System.Drawing.Size(520, 450)
            ViewReport.Controls.Add(oViewer)
            ViewReport.Name = "Reports"
            ' Ordinary reports take their caption from the file name, so "C:\R\Daily_Sales.rpt"
            ' becomes "Daily Sales"; names ending in "custom.rpt" use the Title argument instead.
            If Not sReportName.ToLower.EndsWith("custom.rpt") Then
                ViewReport.Text = sReportName.Substring(sReportName.LastIndexOf("\") + 1).Replace(".rpt", "").Replace("_", " ")
            Else
                ViewReport.Text = Title
            End If
            Dim pnlReport As New Panel
            Dim Height As Integer = 24
            pnlReport.Height = Height
            ViewReport.Controls.Add(pnlReport)

            Dim btnPrint As New Button

            btnPrint.ImageList = objFrmMain.imgListExtensions
            btnPrint.ImageIndex = ExportFormat.PDF

            pnlReport.Controls.Add(btnPrint)
            btnPrint.Dock = DockStyle.Left
            btnPrint.Width = Height
            btnPrint.ImageAlign = ContentAlignment.TopLeft
            AddHandler btnPrint.Click, AddressOf ButtonHandler

            Dim tSplit As New Label
            tSplit.Width = 2
            pnlReport.Controls.Add(tSplit)
            tSplit.Dock = DockStyle.Left

            Dim btnPDF As New Button

            btnPDF.ImageList = objFrmMain.imgListExtensions
            btnPDF.ImageIndex = ExportFormat.Excel

            pnlReport.Controls.Add(btnPDF)
            btnPDF.Dock = DockStyle.Left
            btnPDF.Width = Height
            btnPDF.ImageAlign = ContentAlignment.TopLeft
            AddHandler btnPDF.Click, AddressOf ButtonHandler

            tSplit = New Label
            tSplit.Width = 2
            pnlReport.Controls.Add(tSplit)
            tSplit.Dock = DockStyle.Left

            Dim btnWord As New Button

            btnWord.ImageList = objFrmMain.imgListExtensions
            btnWord.ImageIndex = ExportFormat.Word

            pnlReport.Controls.Add(btnWord)
            btnWord.Dock = DockStyle.Left
            btnWord.Width = Height
            btnWord.ImageAlign = ContentAlignment.TopLeft
            AddHandler btnWord.Click, AddressOf ButtonHandler

            tSplit = New Label
            tSplit.Width = 2
            pnlReport.Controls.Add(tSplit)
            tSplit.Dock = DockStyle.Left

            Dim btnEmail As New Button

            btnEmail.ImageList = objFrmMain.imgListExtensions
            btnEmail.ImageIndex = ExportFormat.Email

            pnlReport.Controls.Add(btnEmail)
            btnEmail.Dock = DockStyle.Left
            btnEmail.Width = Height
            btnEmail.ImageAlign = ContentAlignment.TopLeft
            AddHandler btnEmail.Click, AddressOf ButtonHandler

            tSplit = New Label
            tSplit.Width = 2
            pnlReport.Controls.Add(tSplit)
            tSplit.Dock = DockStyle.Left

            Dim btnPrinter As New Button

            btnPrinter.ImageList = objFrmMain.imgListExtensions
            btnPrinter.ImageIndex = ExportFormat.Print

            pnlReport.Controls.Add(btnPrinter)
            btnPrinter.Dock = DockStyle.Left
            btnPrinter.Width = Height
            btnPrinter.ImageAlign = ContentAlignment.TopLeft
            AddHandler btnPrinter.Click, AddressOf ButtonHandler

            ViewReport.Controls.Add(pnlReport)
            ' The toolbar panel sits at x 270 across the top of the viewer. Five buttons 24 wide
            ' plus four 2-pixel separators take 128 pixels, which fits within the panel's 150.
            pnlReport.Width = 150
            pnlReport.Top = 0
            pnlReport.Left = 270
            pnlReport.BringToFront()

            ViewReport.ResumeLayout(False)
            Dim appAsm As Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly()
            Dim Name As String = appAsm.GetName.Name.ToString
            ' The icon is read from a manifest resource named after the entry assembly plus
            ' ".EvvaLin.ico"; if that resource is missing, the constructor throws and the Catch
            ' below reports it.
            ViewReport.Icon = New Icon(appAsm.GetManifestResourceStream(Name & ".EvvaLin.ico"))
            Dim myReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim myTableLogOnInfo As New TableLogOnInfo
            Dim myParam As New ParameterDiscreteValue
            Dim reportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            myReportDocument.Load(sReportName)
            Try
                myReportDocument.PrintOptions.PrinterName = objConfig.Printer
            Catch
            End Try
            Dim i As Integer
            Dim x As Integer
            'Check if first Parameter is Time Period and change it to a invalid Parameter
            Dim l As ParameterValues
            i = CType(myReportDocument.DataDefinition.ParameterFields, CrystalDecisions.CrystalReports.Engine.FieldDefinitions).Count
            ' A report whose only parameter name contains a dot is treated as having no
            ' parameters, so the param string is ignored for it.
            If i = 1 AndAlso InStr(myReportDocument.DataDefinition.ParameterFields(0).ParameterFieldName, ".", CompareMethod.Text) > 0 Then
                i = 0
            End If
            ' The param string is parsed as "name=value" pairs joined by "&", so
            ' "Region=North&Type=A" sets two parameters. Pieces without "=" are skipped, and in
            ' "a=b=c" only "b" becomes the value. One ParameterDiscreteValue instance is reused
            ' for every pair.
            If i > 0 And Not Trim(param) = "" Then
                Dim pairs As String() = param.Split(CType("&", Char))
                For i = 0 To UBound(pairs)
                    If InStr(pairs(i), "=", CompareMethod.Binary) > 0 Then
                        Dim pair As String() = pairs(i).Split(CType("=", Char))
                        myParam.Value = pair(1)
                        l = myReportDocument.DataDefinition.ParameterFields(pair(0)).CurrentValues
                        l.Add(myParam)
                        myReportDocument.DataDefinition.ParameterFields(pair(0)).ApplyCurrentValues(l)
                    End If
                Next
            End If
            ' Ordinary reports log on with the configured credentials to server and database
            ' "evvalin". Custom reports keep the first table's logon and point it at
            ' EvvalinData.xsd and EvvalinData.xml in the application folder.
            If Not sReportName.ToLower.EndsWith("custom.rpt") Then
                myTableLogOnInfo.ConnectionInfo.UserID = objConfig.Username.Trim
                myTableLogOnInfo.ConnectionInfo.Password = objConfig.Password.Trim
                myTableLogOnInfo.ConnectionInfo.ServerName = "evvalin"
                myTableLogOnInfo.ConnectionInfo.DatabaseName = "evvalin"
            Else
                myTableLogOnInfo = myReportDocument.Database.Tables(0).LogOnInfo
                myTableLogOnInfo.ConnectionInfo.Attributes.Collection.Add(New NameValuePair2("Local Schema File", My.Application.Info.DirectoryPath & "\" & "EvvalinData.xsd"))
                myTableLogOnInfo.ConnectionInfo.Attributes.Collection.Add(New NameValuePair2("Local XML File", My.Application.Info.DirectoryPath & "\" & "EvvalinData.xml"))
            End If
            ' Subreports get the same logon only for ordinary reports, and their tables located at
            ' "Command" are left untouched.
            For x = 0 To myReportDocument.ReportDefinition.Sections.Count - 1
                For i = 0 To myReportDocument.ReportDefinition.Sections(x).ReportObjects.Count - 1
                    Select Case myReportDocument.ReportDefinition.Sections(x).ReportObjects(i).Kind
                        Case CrystalDecisions.Shared.ReportObjectKind.SubreportObject
                            If Not sReportName.ToLower.EndsWith("custom.rpt") Then
                                With CType(myReportDocument.ReportDefinition.Sections(x).ReportObjects(i), CrystalDecisions.CrystalReports.Engine.SubreportObject)
                                    Dim subReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument = .OpenSubreport(.SubreportName)
                                    Dim z As Integer
                                    For z = 0 To subReportDocument.Database.Tables.Count - 1
                                        If Not subReportDocument.Database.Tables(z).Location = "Command" Then
                                            subReportDocument.Database.Tables(z).ApplyLogOnInfo(myTableLogOnInfo)
                                        End If
                                    Next
                                End With
                            End If
                    End Select
                Next
            Next
            For i = 0 To myReportDocument.Database.Tables.Count - 1
                myReportDocument.Database.Tables(i).ApplyLogOnInfo(myTableLogOnInfo)
            Next
            Dim Merge As Boolean = False
            Try
                ' A caller's formula that filters on computers, clients or locations is dropped
                ' when the report has no table by that name, so "{clients.ClientID} = 5" is
                ' ignored for a report without a clients table.
                If sSelectionFormula.IndexOf("{computers.ComputerID}") > -1 AndAlso Not CheckTable(myReportDocument.Database.Tables, "computers") Then sSelectionFormula = ""
                If sSelectionFormula.IndexOf("{clients.ClientID}") > -1 AndAlso Not CheckTable(myReportDocument.Database.Tables, "clients") Then sSelectionFormula = ""
                If sSelectionFormula.IndexOf("{locations.LocationID}") > -1 AndAlso Not CheckTable(myReportDocument.Database.Tables, "locations") Then sSelectionFormula = ""

                ' A caller's formula is ANDed with any formula the report already has, giving
                ' "(existing) AND (caller)". An error here is swallowed, and the report opens with
                ' its own formula.
                If sSelectionFormula.Length > 0 Then
                    If myReportDocument.RecordSelectionFormula.Length > 0 Then
                        myReportDocument.RecordSelectionFormula = "(" & myReportDocument.RecordSelectionFormula & ") AND (" & sSelectionFormula & ")"
                    Else
                        myReportDocument.RecordSelectionFormula = sSelectionFormula
                    End If
                End If
            Catch
            End Try
            ' Sort is a comma-separated list of "tableIndex:fieldIndex:direction" items. For
            ' example, "0:2:1,1:0:0" fills the report's first two existing sort slots, and items
            ' without ":" are skipped. The direction digits are converted to SortDirection. A bad
            ' index here is not caught locally and leaves the form without a Tag.
            If Sort.IndexOf(":") > -1 Then
                Dim tSort() As String = Sort.Split(CType(",", Char))
                Dim tTable As Table
                Dim tField As FieldDefinition
                Dim item As String
                Dim ii As Integer = 0
                Dim t() As String
                For Each item In tSort
                    If item.IndexOf(":") > -1 Then
                        t = item.Split(CType(":", Char))
                        tTable = myReportDocument.Database.Tables(CInt(t(0)))
                        tField = tTable.Fields(CInt(t(1)))
                        myReportDocument.DataDefinition.SortFields(ii).Field = tField
                        myReportDocument.DataDefinition.SortFields(ii).SortDirection = CType(t(2), SortDirection)
                        ii += 1
                    End If
                Next
            End If
            oViewer.ReportSource = Nothing
            oViewer.ReportSource = myReportDocument
            ' Tag is the only link from the form back to its document; RunReport's print and
            ' email, ButtonHandler and Reports_Close all depend on it.
            ViewReport.Tag = myReportDocument
            oViewer.Show()
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        objLoad.Close()
        objLoad.Dispose()
        objLoad = Nothing
    End Function
#End Region
#Region "/* Events */"
    ''' <summary>
    ''' Runs on the viewer's Closing event. It saves the window bounds for the next viewer, then
    ''' disposes the child controls and the ReportDocument held in Tag; any error during that
    ''' cleanup is ignored.
    ''' </summary>
    Private Sub Reports_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Settings.setObjectBounds(CType(sender, Form))
        Try
            ' The loop runs backwards because disposing a control removes it from Controls, and a
            ' forward loop would skip every other control.
            For i As Integer = CType(sender, Form).Controls.Count - 1 To 0 Step -1
                CType(sender, Form).Controls(i).Dispose()
            Next
            Dim objReport As ReportDocument = TryCast(CType(sender, Form).Tag, ReportDocument)
            If Not objReport Is Nothing Then
                objReport.Close()
                objReport.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "/* Features */"
    ''' <summary>
    ''' Compares table names without regard to case, so "Computers" matches "computers". If
    ''' enumerating the tables throws, the empty Catch falls through and the function returns False.
    ''' </summary>
    Public Function CheckTable(ByVal tb As Tables, ByVal TableName As String) As Boolean
        Try
            Dim myTable As Table
            For Each myTable In tb
                If myTable.Name.ToLower = TableName.ToLower Then
                    Return True
                End If
            Next
            Return False
        Catch
        End Try
    End Function
#End Region
End Module
