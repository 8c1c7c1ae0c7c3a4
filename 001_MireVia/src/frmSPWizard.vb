' A Windows Forms wizard dialog that stores the computer ID passed to its constructor and declares
' the controls it lays out: five tab pages, compression and location combo boxes, two sets of
' weekday checkboxes on separate panels, start and stop date pickers, a minutes text box with up
' and down buttons, and a summary text box. All controls are WithEvents fields, so handlers in
' other parts of the partial class can attach to them with Handles clauses. Dispose closes any
' advanced-options dialog the form still refers to, then disposes the designer component
' container, and then hands off to the base Form.
Partial Public Class frmSPWizard
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' This is set only by the constructor, after InitializeComponent returns, so it still holds 0
    ''' while the controls are being built.
    ''' </summary>
    Private m_ComputerID As Integer
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents lblBackupsPerDay As System.Windows.Forms.Label
    Friend WithEvents btnAdvancedOptions As System.Windows.Forms.Button
    Dim objdb As db
    ''' <summary>
    ''' This is Friend, so other code in the assembly can assign it. It stays Nothing until
    ''' something does, and Dispose checks for that before calling Close.
    ''' </summary>
    Friend _advancedOptionsDialog As frmSPAdvancedOptions = Nothing

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tabMain As System.Windows.Forms.TabPage
    Friend WithEvents TabDrives As System.Windows.Forms.TabPage
    Friend WithEvents TabWhere As System.Windows.Forms.TabPage
    Friend WithEvents TabWhen As System.Windows.Forms.TabPage
    Friend WithEvents TabSummary As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkSplit As System.Windows.Forms.CheckBox
    Friend WithEvents chkPassword As System.Windows.Forms.CheckBox
    Friend WithEvents cbxCompress As System.Windows.Forms.ComboBox
    Friend WithEvents chkExecute As System.Windows.Forms.CheckBox
    Friend WithEvents txtSummary As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cbxLocation As System.Windows.Forms.ComboBox
    Friend WithEvents pnlWeekly As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' The seven weekday checkboxes on pnlFullBackup, one per day from Sunday to Saturday.
    ''' </summary>
    Friend WithEvents chkfbSun As System.Windows.Forms.CheckBox
    Friend WithEvents pnlFullBackup As System.Windows.Forms.Panel
    Friend WithEvents chkfbMon As System.Windows.Forms.CheckBox
    Friend WithEvents chkfbTue As System.Windows.Forms.CheckBox
    Friend WithEvents chkfbWed As System.Windows.Forms.CheckBox
    Friend WithEvents chkfbThu As System.Windows.Forms.CheckBox
    Friend WithEvents chkfbFri As System.Windows.Forms.CheckBox
    Friend WithEvents chkfbSat As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This panel holds a second set of seven weekday checkboxes. Its Sunday box is named chkibSub
    ''' rather than following the pattern of the others.
    ''' </summary>
    Friend WithEvents pnlIncBAckup As System.Windows.Forms.Panel
    Friend WithEvents chkibSat As System.Windows.Forms.CheckBox
    Friend WithEvents chkibFri As System.Windows.Forms.CheckBox
    Friend WithEvents chkibThu As System.Windows.Forms.CheckBox
    Friend WithEvents chkibWed As System.Windows.Forms.CheckBox
    Friend WithEvents chkibTue As System.Windows.Forms.CheckBox
    Friend WithEvents chkibMon As System.Windows.Forms.CheckBox
    Friend WithEvents chkibSub As System.Windows.Forms.CheckBox
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents dtpFBStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents dtpinStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents dtpIncStop As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents txtMinutes As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUP As System.Windows.Forms.Button

    ''' <summary>
    ''' The ID is stored after InitializeComponent, so any event raised while the designer sets
    ''' control values sees m_ComputerID as 0, not PCID.
    ''' </summary>
    Public Sub New(ByVal PCID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_ComputerID = PCID
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed objects are touched only when disposing is True. On the finalizer path (False)
        ' they may already have been finalized, so only the base call runs.
        If disposing Then
            ' A dialog that is still referenced is closed along with the wizard, so it does not
            ' stay open after its owner is gone.
            If Not _advancedOptionsDialog Is Nothing Then
                _advancedOptionsDialog.Close()
            End If
            ' The components container can be Nothing when the designer created no non-visual
            ' components, so it is disposed only when present.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs on both paths, after the dialog and components are handled, so the base Form
        ' still releases its own handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
