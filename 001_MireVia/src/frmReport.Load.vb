' Loads the report picker form. It gives the form its icon and builds the report tree from the
' Reports table, grouped under folder nodes. When the server name does not start with "http", it
' also adds .rpt files from a network folder and a local Reports folder. Each combo filter is
' filled with "label, Chr(0), id" strings, and index 0 is always "Not Specified" with id 0.
Option Strict On

Imports MireVia.Reporting

Imports System.IO

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Private objDB As db
    Private ReportID As Integer

    Private Sub frmReport_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' GetHicon creates an unmanaged icon handle. Icon.FromHandle does not take ownership of
        ' it, so the handle is freed by hand after the icon has been cloned.
        Dim hIcon As IntPtr = CType(objFrmMain.imgListNav.Images(20), Bitmap).GetHicon
        Using tmpIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon)
            ' The clone is kept so the form's icon does not depend on the handle that DestroyIcon
            ' frees.
            Me.Icon = CType(tmpIcon.Clone(), System.Drawing.Icon)
        End Using
        LibWrap.DestroyIcon(hIcon)

        objDB = objdbfrm
        ModCombos(Me)
        getObjectBounds(Me)

        ' Ordering by folder name keeps each folder's rows together. The loop below opens a new
        ' folder node only when the name changes from the previous row.
        Dim ds As DataSet = objDB.ExecuteDataTable("Select Reports.Name,ReportFolders.Name as Folder,Reports.ReportID From Reports Left Join ReportFolders on Reportfolders.FolderID=Reports.FolderID Order BY ReportFolders.Name DESC")
        Dim Folder As String = ""
        Dim FolderNode As TreeNode = Nothing
        Dim Node As TreeNode
        ' Collects every file name already listed, such as "Sales.rpt" for the database report
        ' "Sales". Later folder scans skip any name it holds, and the comparison is
        ' case-sensitive.
        Dim FileList As New ArrayList
        XtraTabPageReportBranding.PageVisible = False

        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    FileList.Add(dr("Name").ToString & ".rpt")
                    If Not dr.IsNull("Folder") Then
                        If Folder <> dr("Folder").ToString Then
                            Folder = dr("Folder").ToString
                            FolderNode = tvReports.Nodes.Add(dr("Folder").ToString)
                        End If
                        If FolderNode IsNot Nothing Then
                            Node = FolderNode.Nodes.Add(dr("Name").ToString)
                            With Node
                                .Tag = dr("ReportID")
                                .ImageIndex = 2
                                .SelectedImageIndex = 2
                                ' Preselects the node whose ReportID matches the form's ReportID
                                ' field.
                                If CType(dr("ReportID"), Integer) = ReportID Then tvReports.SelectedNode = Node
                            End With
                        End If
                    Else
                        ' Rows without a folder go at the tree root instead of under a folder
                        ' node.
                        Node = tvReports.Nodes.Add(dr("Name").ToString)
                        With Node
                            ' A database report's Tag holds its ReportID. File-only reports get a
                            ' Tag of 0 further down.
                            .Tag = dr("ReportID")
                            .ImageIndex = 2
                            .SelectedImageIndex = 2
                            If CType(dr("ReportID"), Integer) = ReportID Then tvReports.SelectedNode = Node
                        End With

                    End If
                Next
                ds.Dispose()
            End If
        End If
        Try
            ' The empty Catch swallows the exception raised when ds is Nothing. It also covers the
            ' second Dispose after the one inside the If.
            ds.Dispose()
        Catch
        End Try
        ds = Nothing

        ' File scanning runs only when the server name does not start with "http".
        If objConfig.ServerName.StartsWith("http") = False Then
            If Directory.Exists(objConfig.Main("ElnoLin").ToString & "\Reports") Then
                ' Network files are added to FileList as they are found. A local file with the
                ' same name is then skipped.
                FolderNode = tvReports.Nodes.Insert(0, "Network Reports")

                For Each FilePath As String In Directory.GetFiles(objConfig.Main("ElnoLin").ToString & "\Reports")
                    If FileList.Contains(Path.GetFileName(FilePath)) Then Continue For
                    If Path.GetExtension(FilePath).ToLower() <> ".rpt" Then Continue For

                    Node = FolderNode.Nodes.Add(Path.GetFileNameWithoutExtension(FilePath))

                    With Node
                        .Tag = 0
                        .ImageIndex = 2
                        .SelectedImageIndex = 2
                    End With

                    FileList.Add(Path.GetFileName(FilePath))
                Next
            End If

            If Directory.Exists(Application.StartupPath & "\Reports") Then
                ' Inserting at index 0 after "Network Reports" puts "Local Reports" above it. Both
                ' file folders end up above the database folders.
                FolderNode = tvReports.Nodes.Insert(0, "Local Reports")

                For Each FilePath As String In Directory.GetFiles(Application.StartupPath & "\Reports")
                    If FileList.Contains(Path.GetFileName(FilePath)) Then Continue For
                    If Path.GetExtension(FilePath).ToLower() <> ".rpt" Then Continue For

                    Node = FolderNode.Nodes.Add(Path.GetFileNameWithoutExtension(FilePath))

                    With Node
                        .Tag = 0
                        .ImageIndex = 2
                        .SelectedImageIndex = 2
                    End With

                    FileList.Add(Path.GetFileName(FilePath))
                Next
            End If
        End If
        FileList.Clear()
        FileList = Nothing


        cbxClientID.Items.Clear()
        ' The Chr(0) separates the shown label from its id, so this default entry carries id 0.
        ' The database queries below build the same label-and-id form with CHAR(0).
        cbxClientID.Items.Add("Not Specified" & Chr(0) & "0")
        cbxClientID.Items.AddRange(objCache.ClientList.ToArray())
        cbxClientID.SelectedIndex = 0


        cbxStatus.Items.Clear()
        cbxStatus.Items.Add("Not Specified" & Chr(0) & "0")
        ' GetList is passed Chr(0) as its separator, which matches the item format of the other
        ' combos.
        cbxStatus.Items.AddRange(objCache.GetList(objCache.RSTicketStatus.Tables(0).Select(), "TicketStatus", "TicketStatusID", "", Chr(0)))
        cbxStatus.SelectedIndex = 0

        cbxMobile.Items.Clear()
        cbxMobile.Items.Add("Not Specified" & Chr(0) & "0")
        cbxMobile.Items.AddRange(objDB.GetValues("SELECT CONVERT(CONCAT(DeviceName, CHAR(0), mobileid) USING UTF8) " & _
                                                    "FROM v_mobiledevices " & _
                                                    "ORDER BY DeviceName").ToArray)
        cbxMobile.SelectedIndex = 0

        cbxPriority.Items.Clear()
        cbxPriority.Items.Add("Not Specified" & Chr(0) & "0")
        cbxPriority.Items.AddRange(objDB.GetValues("select CONVERT(CONCAT(Name, CHAR(0), Priority) USING UTF8) " & _
                                                    "from TicketPriority " & _
                                                    "Order by Priority").ToArray())
        cbxPriority.SelectedIndex = 0

        cbxGroupID.Items.Clear()
        cbxGroupID.Items.Add("Not Specified" & Chr(0) & "0")
        cbxGroupID.Items.AddRange(objDB.GetValues("SELECT CONVERT(CONCAT(FullName, CHAR(0), GroupID) USING utf8) " & _
                                                    "FROM MasterGroups " & _
                                                    "ORDER BY FullName").ToArray)
        cbxGroupID.SelectedIndex = 0

        cbxComputerType.Items.Clear()
        cbxComputerType.Items.Add("Not Specified" & Chr(0) & "0")
        ' Computer type choices are fixed here rather than read from the database: 1 for servers
        ' and 2 for workstations.
        cbxComputerType.Items.Add("Servers" & Chr(0) & "1")
        cbxComputerType.Items.Add("Workstations" & Chr(0) & "2")
        cbxComputerType.SelectedIndex = 0

        ' The ticket text box is stored in the button's Tag, so the button's handler can reach the
        ' text box through it.
        btnSearchTicketID.Tag = txtTicketID
        btnSearchTicketID.Image = imgListNav.Images(13)
        btnSearchTicketID.ImageAlign = ContentAlignment.MiddleCenter

    End Sub

End Class
