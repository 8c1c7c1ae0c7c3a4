' A partial form class declares the form's WithEvents controls and its per-form state, and its
' constructor ties the form to shared objects in modMain, creates empty lookup tables, sets
' toolbar images and lets each tab plugin add a page for the current computer. InitializeComponent
' must run first because every later step touches controls it creates. m_intComputerID has to be
' set before the plugin loop, since each plugin receives it through ComputerInit. Dispose tells
' the same plugins the computer is closing through ComputerClose before the designer components
' are released.
Option Strict Off
Option Explicit On

Imports EvvaLin.Data
Imports EvvaLin.Extensions
Imports System.Data.SqlClient
Imports EvvaLin.CommonCode
Imports IxbeDor
Imports EvvaLin.Progress
Imports System.Collections.Generic
Imports System.ServiceProcess
Imports EvvaLin.My.Resources
Imports System.Windows
Imports System.Drawing

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    Friend WithEvents ltgMemory As LTGauge
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents ltgBandwidth As LTGauge
    Friend WithEvents lblHistorySpacer As System.Windows.Forms.Label
    Friend WithEvents pnpPowerProfile As System.Windows.Forms.Panel
    Friend WithEvents cbxPowerProfile As System.Windows.Forms.ComboBox
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents pnlVistaScore As System.Windows.Forms.Panel
    Friend WithEvents txtVistaScore As System.Windows.Forms.TextBox
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label149 As System.Windows.Forms.Label
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader41 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel94 As System.Windows.Forms.Panel
    Friend WithEvents txtMAC As System.Windows.Forms.TextBox
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader42 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents colService_RunLevels As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel95 As System.Windows.Forms.Panel
    Friend WithEvents LastHeartbeatTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeaderSnmpTrapEvaluationOrder As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader43 As System.Windows.Forms.ColumnHeader
#Region "Global Variables"

    ''' <summary>
    ''' Wraps RDisplay in a parameterless MethodInvoker, the delegate type that Control.Invoke and
    ''' BeginInvoke accept, so callers can run the refresh on the form's thread.
    ''' </summary>
    Public CallRefresh As New System.Windows.Forms.MethodInvoker(AddressOf RDisplay)
    Private PageNo As Integer = 1
    Private PageCount As Integer = 1
    Private m_Refreshing As Boolean = False 'ScreenShot Util

    ''' <summary>
    ''' Units differ across these interval fields: the update and FastTalk values are in seconds,
    ''' while the screenshot value is in milliseconds, so 5000 here equals the 5 seconds above;
    ''' passing one where the other is expected would be off by a factor of 1000.
    ''' </summary>
    Private m_intUpdateInterval As Integer = 5 'Seconds
    Private m_intSSinterval As Integer = 5000 'MiliSeconds
    Private m_intCommandInterval As Integer = 10000
    Private m_FastTalkInterval As Integer = 5 'Seconds
    Private Loaded As Boolean = False
    Private logclick As Integer = -1

    Friend WithEvents tabClients As System.Windows.Forms.TabControl
    Friend WithEvents boxSound As System.Windows.Forms.GroupBox
    Friend WithEvents boxTapes As System.Windows.Forms.GroupBox
    Friend WithEvents boxUSB As System.Windows.Forms.GroupBox
    Friend WithEvents boxSCSI As System.Windows.Forms.GroupBox
    Friend WithEvents boxVideo As System.Windows.Forms.GroupBox
    Friend WithEvents tabDrives As System.Windows.Forms.TabPage
    Friend WithEvents lstDrives As System.Windows.Forms.ListView
    Friend WithEvents lstPrinters As System.Windows.Forms.ListView
    Friend WithEvents tabProcesses As System.Windows.Forms.TabPage
    Friend WithEvents lstProcesses As System.Windows.Forms.ListView
    Friend WithEvents tabSpyware As System.Windows.Forms.TabPage
    Friend WithEvents tabSoftware As System.Windows.Forms.TabPage
    Friend WithEvents tabNetwork As System.Windows.Forms.TabPage
    Friend WithEvents boxNIC As System.Windows.Forms.GroupBox
    Friend WithEvents tabLogs As System.Windows.Forms.TabPage
    Friend WithEvents colDrives_DriveID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDrives_Letter As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDrives_Size As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDrives_Free As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDrives_FileSystem As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDrivesModel As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrinters_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrinters_PortName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrinters_Resolution As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrinters_PaperTypes As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colProcID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPriority As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCreationDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colProcPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents hlpMireVia As System.Windows.Forms.HelpProvider
    Friend WithEvents tabWelcome As System.Windows.Forms.TabPage
    Private mFillingSelfProbeTab As Boolean = False
    Friend WithEvents pbxScreenShot As System.Windows.Forms.PictureBox
    Friend WithEvents barStatus As System.Windows.Forms.StatusBar
    Private mFilledDatabasePortion As Boolean = False
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents pnlDriveInfo As System.Windows.Forms.Panel
    Friend WithEvents tabPrinters As System.Windows.Forms.TabPage
    Friend WithEvents barCommon As System.Windows.Forms.Panel
    Friend WithEvents ButtonProbeAdvancedFeatures As System.Windows.Forms.Button
#End Region

    ' ReSharper disable MemberCanBePrivate.Global
    ' ReSharper disable UnusedMember.Global
    Public Sub New(Optional ByVal computerID As Integer = 0)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' A zero argument, which is also the default, leaves m_intComputerID at whatever value it
        ' already holds, so zero cannot select a computer through this constructor.
        If computerID <> 0 Then
            m_intComputerID = computerID
        End If


        ' This runs outside any Try, so modMain.objFrmMain must already exist when this form is
        ' built, or construction fails here.
        lstUploadDir.SmallImageList = modMain.objFrmMain.imgListExtensions

        ' Tag is set before SelectedIndex, so any handler raised by the index change already finds
        ' Tag holding 0.
        cbxSSNo.Tag = 0
        cbxSSNo.SelectedIndex = 0
        ' Add any initialization after the InitializeComponent() call.
        objDB = modMain.objdbfrm
        objDBTimer = modMain.objdbtmr

        computersHash = New Hashtable
        startupHash = New Hashtable
        m_printerAttribs = New Hashtable
        m_videoDetails = New Hashtable

        m_nicDetails = New Hashtable
        m_nicIPs = New Hashtable
        m_nicGateways = New Hashtable

        usersHash = New Hashtable
        m_DriveSmartStatus = New Hashtable

        ' Unlike the tables above, m_LastCommands is created only when it is Nothing, so a list
        ' that already exists is kept rather than cleared.
        If m_LastCommands Is Nothing Then m_LastCommands = New ArrayList

        ' With KeyPreview on, the form receives key events before the focused control does.
        KeyPreview = True

        Try
            ' Both address boxes get a new context menu, which replaces the text box's default
            ' one, but only the router address box gets the menu item; any failure here is
            ' swallowed and construction goes on.
            txtRouterAddress.ContextMenu = New ContextMenu
            txtLocalAddress.ContextMenu = New ContextMenu
            Dim mitem = New MenuItem("Open Network Device", New EventHandler(AddressOf NEtdeviceClick), Shortcut.None)
            txtRouterAddress.ContextMenu.MenuItems.Add(mitem)
        Catch : End Try

        Try
            ' Images(index) throws when an ImageIndex is outside the list, for example -1; the
            ' outer Catch then skips every remaining step in this block, including the plugin tabs
            ' and the LabVNC check.
            btnEvvalin.Image = imgListMenu.Images(btnEvvalin.ImageIndex)
            btnFasTalk.Image = imgFastTalk.Images(btnFasTalk.ImageIndex)
            btnRedirectors.Image = imgListMenu.Images(btnRedirectors.ImageIndex)
            btnRefresh.Image = imgButtons.Images(btnRefresh.ImageIndex)
            btnShowHistory.Image = imgButtons.Images(btnShowHistory.ImageIndex)
            btnNetwork.Image = imgListMenu.Images(btnNetwork.ImageIndex)
            btnBegin.Image = imgButtons.Images(btnBegin.ImageIndex)

            barCommon.Visible = True
            mnuRedirect = New ContextMenu
            ' Each tab plugin is asked for a page for this computer; a Nothing result adds no
            ' page, and a plugin that throws is logged while the loop moves on to the next plugin.
            For Each oTab As EvvaLin.Interfaces.ITabs In modMain.objPlugin.TabPlugin
                Try
                    Dim t As TabPage = oTab.ComputerInit(m_intComputerID)
                    If t IsNot Nothing Then
                        tabClients.TabPages.Add(t)
                    End If
                Catch ex As Exception
                    modUtil.LogEvent(String.Format("Error loading computer tab for {0}: {1}", oTab.Name, ex.Message))
                End Try
            Next

            'Hide LabVNC if not available
            If "0".Equals(objDB.GetValue("SELECT COUNT(*) FROM redirectors WHERE `name` = 'LabVNC';", "0")) _
                AndAlso barCommon.Controls.Contains(btnLabVnc) Then
                barCommon.Controls.Remove(splitBar_LabVNC)
                barCommon.Controls.Remove(btnLabVnc)
            End If

        Catch ex As Exception

        Finally

        End Try
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Errors from the plugin list itself are swallowed here, so cleanup of the components
        ' below is still reached.
        Try
            ' This runs whether or not disposing is True, so plugins are told the computer closed
            ' on every Dispose path. Each plugin's error is logged and the next plugin is still
            ' told, and the base Dispose below still runs.
            For Each oTab As EvvaLin.Interfaces.ITabs In modMain.objPlugin.TabPlugin
                Try
                    oTab.ComputerClose(m_intComputerID)
                Catch ex As Exception
                    modUtil.LogEvent(String.Format("Error closing computer tab for {0}: {1}", oTab.Name, ex.Message))
                End Try
            Next
        Catch ex As Exception

        End Try
        ' disposing is True only on an explicit Dispose call, so the designer's components are
        ' released on that path alone, while the plugin notice above runs on both paths.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs last and on every path, after the plugins and components have been
        ' handled.
        MyBase.Dispose(disposing)
    End Sub
End Class
