' Declares the controls and private state of a Windows Forms report manager window, and disposes
' its component container when the form is disposed. The window combines a report tree,
' record-selection filter panels, six advanced filter rows, a three-level sort group, branding
' inputs for colors, logo, title and footer, and a schedule list. These are spread over DevExpress
' tab pages and layout controls. Every control field is declared WithEvents, so any method of this
' partial class can handle its events with a Handles clause. Debug builds also import
' System.ServiceProcess.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports MireVia.Interfaces

#If DEBUG Then
Imports System.ServiceProcess
#End If
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the component container
        ' throws, so the form's own cleanup is never skipped.
        Try
            ' disposing is False when the call comes from finalization, and then the managed
            ' container is left alone. The Nothing check covers a container that was never
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal runs last, so the container's components are released before the form
            ' tears down its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field below holds Nothing until a control instance is assigned to it, and any
    ''' Handles clause bound to it takes effect on that assignment.
    ''' </summary>
    Friend WithEvents tvReports As System.Windows.Forms.TreeView
    Friend WithEvents FieldsPanel As System.Windows.Forms.Panel
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnEmailReport As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnScheduleReport As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPrintReport As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each record-selection filter uses the same pattern: a panel holding one ComboBox and its
    ''' caption Label. The same layout repeats for group, computer, location, client, mobile,
    ''' status, requestor, priority and, further down, computer type. Moving or hiding a panel
    ''' therefore affects the combo and its caption together.
    ''' </summary>
    Friend WithEvents pnlGroup As System.Windows.Forms.Panel
    Friend WithEvents cbxGroupID As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlComputer As System.Windows.Forms.Panel
    Friend WithEvents cbxComputerID As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlLocation As System.Windows.Forms.Panel
    Friend WithEvents cbxLocationID As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlClient As System.Windows.Forms.Panel
    Friend WithEvents cbxClientID As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlMobile As System.Windows.Forms.Panel
    Friend WithEvents cbxMobile As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pnlTicketStatus As System.Windows.Forms.Panel
    Friend WithEvents cbxStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pnlTicketRequestor As System.Windows.Forms.Panel
    Friend WithEvents cbxRequestor As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' The ticket ID filter breaks the pattern, pairing a TextBox with a search Button instead of a
    ''' ComboBox.
    ''' </summary>
    Friend WithEvents pnlTicketID As System.Windows.Forms.Panel
    ''' <summary>
    ''' Declared Private rather than Friend, so unlike most controls here it cannot be reached from
    ''' other classes in the assembly.
    ''' </summary>
    Private WithEvents txtTicketID As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Private WithEvents btnSearchTicketID As System.Windows.Forms.Button
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    ''' <summary>
    ''' There are six advanced rows, each a panel with a ComboBox, a CheckBox and a caption Label.
    ''' Controls pair by numeric suffix, so chkAdv3 and cbxAdv3 sit in pnlAdv3. They are declared in
    ''' the order 1, then 6 down to 2.
    ''' </summary>
    Friend WithEvents pnlAdv1 As System.Windows.Forms.Panel
    Friend WithEvents cbxAdv1 As System.Windows.Forms.ComboBox
    Friend WithEvents chkAdv1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlAdv6 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cbxAdv6 As System.Windows.Forms.ComboBox
    Friend WithEvents chkAdv6 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAdv5 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cbxAdv5 As System.Windows.Forms.ComboBox
    Friend WithEvents chkAdv5 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAdv4 As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cbxAdv4 As System.Windows.Forms.ComboBox
    Friend WithEvents chkAdv4 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAdv3 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cbxAdv3 As System.Windows.Forms.ComboBox
    Friend WithEvents chkAdv3 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAdv2 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cbxAdv2 As System.Windows.Forms.ComboBox
    Friend WithEvents chkAdv2 As System.Windows.Forms.CheckBox
    Friend WithEvents imgListNav As System.Windows.Forms.ImageList
    Friend WithEvents pnlTicketPriority As System.Windows.Forms.Panel
    Friend WithEvents cbxPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    ''' <summary>
    ''' The branding colors use five label, TextBox and Button triples, matched by the suffix 1 to
    ''' 5. txtLogo and cmdLogo follow the same text-plus-button shape for the logo.
    ''' </summary>
    Friend WithEvents lblColor5 As System.Windows.Forms.Label
    Friend WithEvents lblColor4 As System.Windows.Forms.Label
    Friend WithEvents lblColor3 As System.Windows.Forms.Label
    Friend WithEvents lblColor1 As System.Windows.Forms.Label
    Friend WithEvents lblColor2 As System.Windows.Forms.Label
    Friend WithEvents txtColor5 As System.Windows.Forms.TextBox
    Friend WithEvents cmdColor5 As System.Windows.Forms.Button
    Friend WithEvents txtColor4 As System.Windows.Forms.TextBox
    Friend WithEvents cmdColor4 As System.Windows.Forms.Button
    Friend WithEvents txtColor3 As System.Windows.Forms.TextBox
    Friend WithEvents cmdColor3 As System.Windows.Forms.Button
    Friend WithEvents txtColor2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdColor2 As System.Windows.Forms.Button
    Friend WithEvents txtLogo As System.Windows.Forms.TextBox
    Friend WithEvents cmdLogo As System.Windows.Forms.Button
    Friend WithEvents txtColor1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdColor1 As System.Windows.Forms.Button
    Friend WithEvents pbReportPic As System.Windows.Forms.PictureBox
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The form holds one shared ColorDialog and one shared OpenFileDialog, so settings left on a
    ''' dialog by one use remain for the next.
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
    ''' This DevExpress tab control has three pages: reports, schedule and branding. A second tab
    ''' control further down carries record-selection, advanced and branding pages, so two separate
    ''' branding pages exist on different tab controls.
    ''' </summary>
    Friend WithEvents xtraTabReportManager As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents xtraTabPage_Reports As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xtraTabPage_ReportSchedule As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xtraTabPage_ReportBranding As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lablistviewReportSchedule As LabListView
    Friend WithEvents labelReportBrandingDescription As DevExpress.XtraEditors.LabelControl

    Friend WithEvents txtLogoFileLocation As DevExpress.XtraEditors.TextEdit

    Friend WithEvents ButtonFileSelect As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' LayoutControl1 and LayoutReportList are independent DevExpress layout controls. Each
    ''' LayoutControlItem or EmptySpaceItem only positions content within the group of the layout
    ''' control it belongs to.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' The DocumentManager with a TabbedView presents hosted content as tabbed documents.
    ''' </summary>
    Friend WithEvents DocumentManager1 As DevExpress.XtraBars.Docking2010.DocumentManager
    Friend WithEvents TabbedView1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutReportList As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' In a DevExpress layout, a SplitterItem lets the user drag to resize the items on either side
    ''' of it.
    ''' </summary>
    Friend WithEvents SplitterItem1 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents checkUseResizeImage As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents checkEnableSSL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents buttonEditLogoPath As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents txtPropertiesReportLogoPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents pictureReportLogo As PictureBox
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents pictureDefaultLogo As PictureBox
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' From here on, types such as GroupBox, Panel and Button appear without a namespace. This file
    ''' imports no System.Windows.Forms namespace, so they resolve through a project-level import.
    ''' </summary>
    Friend WithEvents GroupBoxSort As GroupBox
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel11 As Panel
    Friend WithEvents btnSortDir3 As Button
    Friend WithEvents cbxSort3 As ComboBox
    Friend WithEvents Panel10 As Panel
    Friend WithEvents btnSortDir2 As Button
    Friend WithEvents cbxSort2 As ComboBox
    Friend WithEvents Panel9 As Panel
    ''' <summary>
    ''' The sort settings are three ComboBox and direction Button pairs numbered 1 to 3, together
    ''' with radio buttons for default or custom sort.
    ''' </summary>
    Friend WithEvents btnSortDir1 As Button
    Friend WithEvents cbxSort1 As ComboBox
    Friend WithEvents rbCustomSort As RadioButton
    Friend WithEvents rbDefaultSort As RadioButton
    Friend WithEvents pnlComputerType As Panel
    Friend WithEvents Label33 As Label
    Friend WithEvents cbxComputerType As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents XtraTabControlRecordSelections As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPageRecordSelection As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPageAdvanced As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPageReportBranding As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Panel2 As Panel

    ''' <summary>
    ''' Unlike the controls, this field is not WithEvents, so its events cannot be handled through a
    ''' Handles clause.
    ''' </summary>
    Private objDB As db

    ''' <summary>
    ''' Until these fields are assigned, ReportID and ClientID hold 0, DisableCheckboxEvents holds
    ''' False and Selection holds Nothing. Code reading them must treat these defaults as the unset
    ''' state.
    ''' </summary>
    Private ReportID As Integer
    Private ClientID As Integer
    Private DisableCheckboxEvents As Boolean
    Private Selection As String

End Class
