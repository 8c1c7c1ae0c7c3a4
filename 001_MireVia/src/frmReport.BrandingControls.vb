' Declares part of the report form: Friend fields for its WinForms and DevExpress controls, and
' one handler that runs when the form closes. Because the class is Partial, these fields merge
' with every other declaration of frmReport into one type. Each field starts as Nothing until a
' control is assigned to it. WithEvents lets any method with a matching Handles clause attach to
' whatever instance the field currently holds. On close, the form is passed to
' Settings.setObjectBounds first and then to modMain.g_OpenWindows.Close, and that order holds on
' every close.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These text boxes and buttons come in pairs that share a suffix (Color1, Color2, Logo).
    ''' Assigning a new control to one of these fields moves any Handles-bound handlers from the old
    ''' instance to the new one.
    ''' </summary>
    Friend WithEvents txtColor2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdColor2 As System.Windows.Forms.Button
    Friend WithEvents txtLogo As System.Windows.Forms.TextBox
    Friend WithEvents cmdLogo As System.Windows.Forms.Button
    Friend WithEvents txtColor1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdColor1 As System.Windows.Forms.Button
    Friend WithEvents pbReportPic As System.Windows.Forms.PictureBox
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The dialogs are components, not visible controls, so they take no place on the form. Being
    ''' WithEvents fields, they can still have handlers bound to them.
    ''' </summary>
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtFooter As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtReportTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtMainText As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label

    ''' <summary>
    ''' Declaring the three XtraTabPage fields alone does not show them. A page appears only once it
    ''' sits in the tab control's page collection.
    ''' </summary>
    Friend WithEvents xtraTabReportManager As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents xtraTabPage_Reports As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xtraTabPage_ReportSchedule As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xtraTabPage_ReportBranding As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' LabListView is a type from the program's own MireVia namespace, not from WinForms or
    ''' DevExpress.
    ''' </summary>
    Friend WithEvents lablistviewReportSchedule As MireVia.LabListView
    Friend WithEvents labelReportBrandingDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLogoFileLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ButtonFileSelect As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' In a DevExpress LayoutControl, each LayoutControlItem hosts one control inside a group.
    ''' EmptySpaceItem and SplitterItem only fill or divide space, so they hold no control.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents DocumentManager1 As DevExpress.XtraBars.Docking2010.DocumentManager
    Friend WithEvents TabbedView1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutReportList As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterItem1 As DevExpress.XtraLayout.SplitterItem
    ''' <summary>
    ''' These are DevExpress CheckEdit editors. Code reading their state uses the Checked property,
    ''' the same as a WinForms check box.
    ''' </summary>
    Friend WithEvents checkUseResizeImage As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents checkEnableSSL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents buttonEditLogoPath As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents txtPropertiesReportLogoPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents pictureReportLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents pictureDefaultLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The sort area uses three numbered rows, each a panel holding a combo box and a direction
    ''' button. The matching digit ties cbxSortN to btnSortDirN, so code that walks the rows depends
    ''' on keeping those suffixes aligned.
    ''' </summary>
    Friend WithEvents GroupBoxSort As System.Windows.Forms.GroupBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents btnSortDir3 As System.Windows.Forms.Button
    Friend WithEvents cbxSort3 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btnSortDir2 As System.Windows.Forms.Button
    Friend WithEvents cbxSort2 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents btnSortDir1 As System.Windows.Forms.Button
    Friend WithEvents cbxSort1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' rbCustomSort and rbDefaultSort form the choice between the default order and the three-row
    ''' custom sort.
    ''' </summary>
    Friend WithEvents rbCustomSort As System.Windows.Forms.RadioButton
    Friend WithEvents rbDefaultSort As System.Windows.Forms.RadioButton
    Friend WithEvents pnlComputerType As System.Windows.Forms.Panel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cbxComputerType As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents XtraTabControlRecordSelections As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPageRecordSelection As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPageAdvanced As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPageReportBranding As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

    ''' <summary>
    ''' FormClosing runs before the form is gone and could be cancelled through e.Cancel. This
    ''' handler never sets it, so the close always goes ahead.
    ''' </summary>
    Private Sub frmReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form is handed over while it still exists, before it is removed from the open-window
        ' list.
        Settings.setObjectBounds(Me)
        ' The second argument is passed as Nothing. This call comes after the bounds call, so any
        ' handling of the form's removal sees state already saved.
        modMain.g_OpenWindows.Close(Me, Nothing)
    End Sub

End Class
