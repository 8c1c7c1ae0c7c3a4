Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Web
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports OfficeOpenXml
Partial Public Class frmDataMine
    Inherits Form

#Region "Declarations"
    ''' <summary>
    ''' WithEvents lets any Handles clause in this class bind to the control held in the field.
    ''' Assigning a different control moves those handlers to it, and assigning Nothing detaches
    ''' them.
    ''' </summary>
    Friend WithEvents cbxSubject As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these controls, not just
    ''' this form, so an outside assignment also moves the WithEvents handlers.
    ''' </summary>
    Friend WithEvents cbxStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cbxOwner As System.Windows.Forms.ComboBox
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents lblReport As System.Windows.Forms.Label
    ''' <summary>
    ''' The unqualified CheckBox, ComboBox, TabPage and Panel resolve through the
    ''' System.Windows.Forms import, so they are the same types as the fully qualified fields above.
    ''' </summary>
    Friend WithEvents chkLimit As CheckBox
    ''' <summary>
    ''' A TabPage shows its child controls only after it is added to a TabControl's TabPages
    ''' collection.
    ''' </summary>
    Friend WithEvents tabDrives As TabPage
    Friend WithEvents tabClients As TabPage
    ''' <summary>
    ''' A Panel is a container, so controls placed inside it move, hide and get disabled along with
    ''' it.
    ''' </summary>
    Friend WithEvents Panel28 As Panel
    Friend WithEvents Panel31 As Panel
    Friend WithEvents Label18 As Label
    Friend WithEvents Panel32 As Panel
    Friend WithEvents Panel34 As Panel
    ''' <summary>
    ''' A ComboBox defaults to the DropDown style, which allows free typing, so SelectedItem can be
    ''' Nothing while Text still holds a value.
    ''' </summary>
    Friend WithEvents cbxFree As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Panel35 As Panel
    Friend WithEvents cbxSize As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Panel36 As Panel
    ''' <summary>
    ''' A TextBox's Text property is always a string, so numeric input has to be parsed, and blank
    ''' or non-numeric text handled, by whatever reads it.
    ''' </summary>
    Friend WithEvents txtTicketID As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents btnDriveSearch As Button
    Friend WithEvents cbxModel As ComboBox
    Friend WithEvents Panel27 As Panel
    Friend WithEvents cbxFrag As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Panel29 As Panel
    Friend WithEvents cbxMFT As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Panel30 As Panel
    Friend WithEvents btnClientSearch As Button
    Friend WithEvents Panel33 As Panel
    Friend WithEvents Panel38 As Panel
    Friend WithEvents Label19 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents Panel37 As Panel
    Friend WithEvents txtAddress As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Panel39 As Panel
    Friend WithEvents txtCity As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Panel40 As Panel
    Friend WithEvents txtState As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Panel41 As Panel
    Friend WithEvents txtZip As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Panel42 As Panel
    Friend WithEvents txtSupportmin As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Panel46 As Panel
    Friend WithEvents txtFax As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Panel47 As Panel
    Friend WithEvents txtPhone As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents chkInHouse As CheckBox
    Friend WithEvents cbxWhat As ComboBox
    Friend WithEvents pnlSupportMins As Panel
    ''' <summary>
    ''' ContextMenu and MenuItem are the older Windows Forms menu types, not ContextMenuStrip.
    ''' Handlers for these items use MenuItem events such as Click and Popup.
    ''' </summary>
    Friend WithEvents mnuTickets As ContextMenu
    ''' <summary>
    ''' A MenuItem appears only once it is added to a ContextMenu's MenuItems collection, and its
    ''' Click event fires only while it is enabled.
    ''' </summary>
    Friend WithEvents MenuItem1 As MenuItem
    Friend WithEvents MenuItem2 As MenuItem
    Friend WithEvents MenuItem3 As MenuItem
    Friend WithEvents MenuItem7 As MenuItem
    Friend WithEvents Panel44 As Panel
    ''' <summary>
    ''' A DateTimePicker Value is a DateTime that carries a time of day and defaults to the current
    ''' moment, so date-only comparisons need that time part removed.
    ''' </summary>
    Friend WithEvents dtTo As DateTimePicker
    Friend WithEvents Label26 As Label
    Friend WithEvents Panel45 As Panel
    Friend WithEvents dtFrom As DateTimePicker
    Friend WithEvents Label27 As Label
    Friend WithEvents chkDateLimit As CheckBox
    ''' <summary>
    ''' A ContextMenu appears when it is assigned to a control's ContextMenu property and the user
    ''' right-clicks, or when Show is called with a control and a point.
    ''' </summary>
    Friend WithEvents mnuGroups As ContextMenu
    Friend WithEvents Keyword As TabPage
    Friend WithEvents txtKeyword As TextBox
    Friend WithEvents cmdGlobalSearch As Button
    Friend WithEvents cboCategory As ComboBox
    Friend WithEvents mnuKeyword As ContextMenu
    Friend WithEvents MenuItem4 As MenuItem
    Friend WithEvents MenuItem13 As MenuItem
    Friend WithEvents MenuItem14 As MenuItem
    Friend WithEvents MenuItem15 As MenuItem
#End Region

End Class
