' Declares the controls of a multi-page setup wizard form and builds them in its constructor. The
' wizard has a tab control with nine numbered pages, and Back, Skip and Next buttons sit in a
' panel outside it. The pages hold several groups of fields: address and phone boxes under a txtC
' prefix, a matching set under a txtA prefix, user name, password, confirm and email boxes beside
' a user list, email settings with POP and SMTP test buttons, CSV separator fields, and combo
' boxes for zip, plugin and alert template choices. Every control is declared WithEvents, so
' handlers in other parts of this partial class can attach through Handles clauses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGetStarted
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-visual components in the standard Windows Forms designer pattern; like any
    ''' reference field it stays Nothing until code assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The wizard's pages are the TabPage fields below, and their numbers skip nothing from 1 to 10
    ''' except none are missing: TabPage1 through TabPage10 are all declared, though not in numeric
    ''' order.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Back, Skip and Next live in Panel1 rather than on a tab page by their declaration order
    ''' here, so whatever moves between pages reaches them through these Friend fields, not through
    ''' a page's control collection.
    ''' </summary>
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnSkip As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents lblConfig As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' Company-level contact fields: each pnl panel groups a label and text box, and the Splitter
    ''' fields sit between boxes that share a panel, such as city, state and zip in pnlCityInfo.
    ''' </summary>
    Friend WithEvents pnlContact As System.Windows.Forms.Panel
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents pnlCityInfo As System.Windows.Forms.Panel
    Friend WithEvents txtCZip As System.Windows.Forms.TextBox
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents lblZip As System.Windows.Forms.Label
    Friend WithEvents txtCState As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtCCity As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents pnlAddress1 As System.Windows.Forms.Panel
    Friend WithEvents txtCAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress1 As System.Windows.Forms.Label
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents Splitter6 As System.Windows.Forms.Splitter
    Friend WithEvents lblLName As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblFName As System.Windows.Forms.Label
    Friend WithEvents pnlCompany As System.Windows.Forms.Panel
    Friend WithEvents txtCCompany As System.Windows.Forms.TextBox
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtCCountry As System.Windows.Forms.TextBox
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' Second address and contact block; it repeats the city, state, zip, phone and fax fields of
    ''' the txtC group and adds cell and email boxes, so code that copies or checks one block should
    ''' be kept in step with the other.
    ''' </summary>
    Friend WithEvents pnlContact3 As System.Windows.Forms.Panel
    Friend WithEvents txtAEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents pnlContact1 As System.Windows.Forms.Panel
    Friend WithEvents txtACell As System.Windows.Forms.TextBox
    Friend WithEvents lblCell As System.Windows.Forms.Label
    Friend WithEvents txtAFax As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtAPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents pnlCityState As System.Windows.Forms.Panel
    Friend WithEvents txtAZip As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtAState As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtACity As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtAAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txtALastName As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtAFirstName As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' The user fields below feed lstUsers through btnAddUser; txtPassword and txtConfirm are
    ''' separate boxes, so any match check between them must be done by code, not by the controls.
    ''' </summary>
    Friend WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents btnAddUser As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtUEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents txtConfirm As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirm As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents Label57 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both test buttons sit on TabPage10's email settings next to txtCEmail, and chkDisableEmail
    ''' is declared alongside them for turning that part of setup off.
    ''' </summary>
    Friend WithEvents btnPOPTest As System.Windows.Forms.Button
    Friend WithEvents btnSMTPTest As System.Windows.Forms.Button
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents txtCEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkDisableEmail As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnLoadIcon As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    ''' <summary>
    ''' The three CSV text boxes take the field separator, enclosing character and line ending as
    ''' typed text; nothing in these declarations limits their length or content.
    ''' </summary>
    Friend WithEvents gbxCSV As System.Windows.Forms.GroupBox
    Friend WithEvents txtFLineEnd As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtFEnc As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtFSep As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    ''' <summary>
    ''' A single ToolTip instance serves the whole form; tips are set per control against this one
    ''' object.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents cbxZip As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    ''' <summary>
    ''' A LinkLabel raises LinkClicked rather than Click, so a handler for it must use that event.
    ''' </summary>
    Friend WithEvents llVelrirenHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents cbxPlugin As System.Windows.Forms.ComboBox
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    ''' <summary>
    ''' cboAlertTemplates uses a cbo prefix while the other combo boxes use cbx; code that finds
    ''' controls by name prefix would miss one group or the other.
    ''' </summary>
    Friend WithEvents cboAlertTemplates As System.Windows.Forms.ComboBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared with Dim at class level, so it is Private to this form; it starts as Nothing and
    ''' must be assigned before any member of it is used.
    ''' </summary>
    Dim objdb As db

    ''' <summary>
    ''' Parameterless constructor: InitializeComponent must run first, because until it does every
    ''' control field above is Nothing and any setup code touching them would throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
