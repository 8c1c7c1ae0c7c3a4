' Holds the fields and lifetime code of a Windows Forms window for editing one user's account,
' groups, clients, ticket settings and class permissions. The constructor records the user ID
' before the designer builds the controls. When the form is disposed, that same ID is first passed
' to every tab plugin's UserClose, and only then are the designer components released. The form
' also keeps a current ManagedUserClass and a per-integer map of ManagedUserClass entries.
Imports EvvaLin.classes.employee
Imports EvvaLin.Drawing
Imports EvvaLinCommon

Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds Nothing until some code assigns it, because it has no initializer.
    ''' </summary>
    Private Property _user As ManagedUserClass
    ''' <summary>
    ''' Created empty with each form instance, so code reading or adding entries never has to create
    ''' the dictionary first; each Integer key maps to at most one ManagedUserClass.
    ''' </summary>
    Private Property _userClassPermissions As Dictionary(Of Integer, ManagedUserClass) = New Dictionary(Of Integer, ManagedUserClass)

    ''' <summary>
    ''' The ID given to the constructor, or 0 when the caller passes none; Dispose hands this same
    ''' value to each plugin's UserClose.
    ''' </summary>
    Private m_UserID As Integer

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Nothing for an Integer parameter means 0, so New() gives m_UserID = 0 and New(42) gives 42.
    ''' </summary>
    Public Sub New(Optional ByVal userID As Integer = Nothing)
        MyBase.New()

        ' Stored before InitializeComponent, so the ID is already set while the designer code
        ' creates and wires the controls.
        m_UserID = userID

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' One Try wraps the whole loop, so an exception from the third plugin, for example, skips
        ' every plugin after it. The exception is discarded, and component disposal below still
        ' runs.
        Try
            ' Runs on every Dispose call, whether disposing is True or False. Each entry in the
            ' plugin collection is treated as an iTabs3. If the collection itself is Nothing, For
            ' Each throws, and the empty Catch absorbs the error.
            For Each loadedPlugin As EvvaLin.Interfaces.iTabs3 In modMain.objPlugin.TabPlugin
                loadedPlugin.UserClose(m_UserID)
            Next
        Catch ex As Exception

        End Try

        ' disposing is True only on an explicit Dispose call; the designer components are released
        ' only in that case.
        If disposing Then
            ' components stays Nothing when the designer added no component that needs it, so the
            ' check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called last and unconditionally, so the base Form releases its own resources after this
        ' class has cleaned up.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields let event handlers attach with Handles clauses, and let other code
    ''' in the same assembly reach the controls.
    ''' </summary>
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtConfirm As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirm As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlPermissions As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents pnlClients As System.Windows.Forms.Panel
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents barStatus As System.Windows.Forms.StatusBar
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents boxUserInfo As System.Windows.Forms.GroupBox
    Friend WithEvents boxUserPermissions As System.Windows.Forms.GroupBox
    Friend WithEvents boxClients As System.Windows.Forms.GroupBox
    Friend WithEvents chkWebAccess As System.Windows.Forms.CheckBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lblPrimary As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxMapiProfile As System.Windows.Forms.ComboBox
    Friend WithEvents gbxTickets As System.Windows.Forms.GroupBox
    Friend WithEvents cbxCommandLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lblCommandLevel As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents cbxTicketLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtOpenTickets As System.Windows.Forms.TextBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents txtNewTickets As System.Windows.Forms.TextBox
    Friend WithEvents lblNewTickets As System.Windows.Forms.Label
    Friend WithEvents chkLoginReport As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogoutReport As System.Windows.Forms.CheckBox
    Friend WithEvents chkManager As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlFlags As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbxAuditLevel As System.Windows.Forms.ComboBox
    Friend WithEvents chkTicketRouter As System.Windows.Forms.CheckBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents cbxRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents lblClients As System.Windows.Forms.Label
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents lbxGroups As System.Windows.Forms.ListBox
    Friend WithEvents lbxMemberGroups As System.Windows.Forms.ListBox
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents lstUserGroups As System.Windows.Forms.ListBox
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ContextMenu, the older Windows Forms menu class, not a ContextMenuStrip.
    ''' </summary>
    Friend WithEvents cmUserGroups As System.Windows.Forms.ContextMenu
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents pnlFlag_CmdLevel As System.Windows.Forms.Panel
    Friend WithEvents pnlFlags_Left As System.Windows.Forms.Panel
    Friend WithEvents pnlFlag_AuditLevel As System.Windows.Forms.Panel
    Friend WithEvents pnlFlags_Right As System.Windows.Forms.Panel
    Friend WithEvents chkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents chkTicketSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents chkLocalNet As System.Windows.Forms.CheckBox
    Friend WithEvents btnViewPermissions As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents lbxClients As System.Windows.Forms.ListBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Splitter6 As System.Windows.Forms.Splitter
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents btnAddClient As System.Windows.Forms.Button
    Friend WithEvents btnDelClient As System.Windows.Forms.Button
    Friend WithEvents Splitter7 As System.Windows.Forms.Splitter
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents lbxPrimaryClients As System.Windows.Forms.ListBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Splitter5 As System.Windows.Forms.Splitter
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents chkAllowStatusEdit As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowNavEdit As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxUserPermissions As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' An ElementHost from System.Windows.Forms.Integration hosts a WPF element inside this Windows
    ''' Forms window.
    ''' </summary>
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    ''' <summary>
    ''' Declared without WithEvents, so a Handles clause cannot bind to its events; handlers would
    ''' have to be attached with AddHandler.
    ''' </summary>
    Friend UserClassPermissionsTabControl1 As MireVia.UserClassPermissionsTabControl
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A second WPF host, separate from ElementHost1.
    ''' </summary>
    Friend WithEvents ElementHostButtons As System.Windows.Forms.Integration.ElementHost
    ''' <summary>
    ''' Like UserClassPermissionsTabControl1, this field lacks WithEvents, so its events need
    ''' AddHandler rather than Handles.
    ''' </summary>
    Friend UserPermissionsButtons1 As MireVia.UserPermissionsButtons
    ''' <summary>
    ''' Declared as a TabPage, unlike the other designer fields, which spell out
    ''' System.Windows.Forms.
    ''' </summary>
    Friend WithEvents UserImageControl As TabPage
#End Region
    ''' <summary>
    ''' Declared outside the designer region with no initializer, so it stays Nothing until some
    ''' code assigns it.
    ''' </summary>
    Private objDB As db
    ''' <summary>
    ''' A ToolTip field outside the designer region; it stays Nothing until assigned, so tooltips
    ''' cannot be set through it before then.
    ''' </summary>
    Private tTip As ToolTip
End Class
