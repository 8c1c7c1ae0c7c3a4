' Declares a Windows Forms dialog as a partial class, with its labels, combo boxes, check boxes,
' list boxes, panels, context menus, menu items and a template selector control, plus private
' state for record IDs, a database object, a tooltip and two ID lists. The constructor calls
' InitializeComponent first, then stores the computer and agent IDs it is given and passes the
' form to modUtil.ModCombos. Dispose releases the designer's component container before handing
' off to the base Form.
Imports EvvaLin.Agents
Imports EvvaLin.Classes.Concurrent
Imports EvvaLin.Common
Imports EvvaLin.Data
Imports EvvaLin.DataTrans
Imports EvvaLin.Extensions
Imports EvvaLin.Interfaces

Partial Public Class frmDAgents
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents, so any Handles clause on it stays bound to
    ''' whatever instance is currently assigned to the field; assigning a new control to one of
    ''' these fields moves the handlers to the new instance.
    ''' </summary>
    Friend WithEvents boxAlertInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblDataIN As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its prefix, this field is a ComboBox, not a TextBox, so code using it gets ComboBox
    ''' members such as Items and SelectedIndex.
    ''' </summary>
    Friend WithEvents txtDataIN As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataOUT As System.Windows.Forms.Label
    Friend WithEvents txtDataOUT As System.Windows.Forms.TextBox
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblAlertStyle As System.Windows.Forms.Label
    Friend WithEvents cbxAlertStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblComparor As System.Windows.Forms.Label
    Friend WithEvents cbxComparor As System.Windows.Forms.ComboBox
    Friend WithEvents lblComputer As System.Windows.Forms.Label
    Friend WithEvents cbxComputers As System.Windows.Forms.ComboBox
    Friend WithEvents lblWhat As System.Windows.Forms.Label
    Friend WithEvents lblWhere As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxLocations As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxClients As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIDField As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents cbxInterval As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents gbxDaysOfWeek As System.Windows.Forms.GroupBox
    Friend WithEvents chkDay2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay7 As System.Windows.Forms.CheckBox
    Friend WithEvents gbxConditions As System.Windows.Forms.GroupBox
    Friend WithEvents chkNot As System.Windows.Forms.CheckBox
    Friend WithEvents chkEventLog24 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnline As System.Windows.Forms.CheckBox
    Friend WithEvents lstAutoFixDisable As System.Windows.Forms.ListBox
    Friend WithEvents lstAgentsDisable As System.Windows.Forms.ListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmxAutofix As System.Windows.Forms.ContextMenu
    Friend WithEvents cmxAgents As System.Windows.Forms.ContextMenu
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents dtpNextRunTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblAgentDisable As System.Windows.Forms.Label
    Friend WithEvents lblAutofixDisable As System.Windows.Forms.Label
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents cmxGroups As System.Windows.Forms.ContextMenu
    Friend WithEvents lstGroups As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Like txtDataIN, txtWhat and txtWhere are ComboBoxes even though their names suggest text
    ''' boxes.
    ''' </summary>
    Friend WithEvents txtWhat As System.Windows.Forms.ComboBox
    Friend WithEvents txtWhere As System.Windows.Forms.ComboBox
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents mnuMessage As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' The one control whose type is a project type rather than a standard Windows Forms control.
    ''' </summary>
    Friend WithEvents AlertTemplateSelector As ucAlertTemplateSelector
    Friend WithEvents txtAlertMessage As System.Windows.Forms.TextBox
    Friend WithEvents lblAlertMessage As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel

    ''' <summary>
    ''' A non-generic Hashtable, so values read from it come back as Object and must be cast by the
    ''' caller.
    ''' </summary>
    Private AgentRecord As Hashtable
    ''' <summary>
    ''' An Integer rather than a Boolean, so it can hold more than two states; it starts at 0 for
    ''' each new form.
    ''' </summary>
    Private Changed As Integer = 0
    ''' <summary>
    ''' The IDs below default to 0 unless set; only m_ComputerID and m_AgentID are assigned in the
    ''' constructor.
    ''' </summary>
    Private m_ComputerID As Integer
    Private m_ClientID As Integer
    Private m_LocationID As Integer
    Private m_GroupID As String = ""
    Private m_AgentID As Integer
    Private m_ContactID As Integer
    ''' <summary>
    ''' Has no initializer, so it is Nothing until assigned, unlike m_GroupID, which starts as an
    ''' empty string.
    ''' </summary>
    Private m_Groups As String
    Private objDB As db
    Private tTip As ToolTip
    ''' <summary>
    ''' Starts False for each new form instance.
    ''' </summary>
    Private mLoading As Boolean = False
    ''' <summary>
    ''' Both ArrayLists are created with the form, so code can add to them without a null check;
    ''' each form instance gets its own pair.
    ''' </summary>
    Private tempAgentDisableIDList As New ArrayList()
    Private tempAutoFixDisableIDList As New ArrayList()
    ''' <summary>
    ''' Both flags start False for every new form instance.
    ''' </summary>
    Private exclusionsViewed As Boolean = False
    Private monitorTargetsViewed As Boolean = False

    ''' <summary>
    ''' Both parameters are optional and default to 0, so New() with no arguments leaves
    ''' m_ComputerID and m_AgentID at 0.
    ''' </summary>
    Sub New(Optional computerID As Integer = 0, Optional agentID As Integer = 0)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_ComputerID = computerID
        ' Set after InitializeComponent, so code that InitializeComponent triggers still sees
        ' these IDs at 0.
        m_AgentID = agentID
        ' Runs last, after the controls are created and the IDs are stored, so it receives a form
        ' whose control fields are already assigned.
        modUtil.ModCombos(Me)

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the designer container only on an explicit Dispose (disposing True) and only if
        ' it was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called whether or not the container existed, so the base Form always gets its own
        ' cleanup.
        MyBase.Dispose(disposing)
    End Sub

End Class
