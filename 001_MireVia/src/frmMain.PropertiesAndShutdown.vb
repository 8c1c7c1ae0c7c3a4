' Shuts down the main form and gives it lazily built services and shared objects. Repository,
' unit-of-work factory, permissions factory and the new-computer-screen flag are each created or
' parsed on first read and then reused. On close, the form persists tree, filter, menu, navigation
' and window layout state, closes companion windows, stops timers and logs the stop. The WPF
' application is then shut down unless a log-off is in progress. WndProc raises ccClosing when
' message &H10 arrives.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports MireVia.HelperClasses
Imports System.Windows
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports EvvaLin.Interfaces.Controllers
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Localization.Localizers
Imports MireVia.BusinessLogic.Permissions
Imports MireVia.BusinessLogic.Transition
Imports MireVia.BusinessLogic.Transition.Factories
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports MireVia.BusinessLogic.Panels
Imports DevExpress.XtraTreeList
Imports MireVia.BusinessLogic.Scripts
Imports Sophos.Integration.WebControllers.Sophos
Imports EvvaLinCommon
Imports EvvaLin.Localization.Constants
Imports Dashboards2.Controls
Imports MySql.Data.MySqlClient
Imports MireVia.BusinessLogic.RegisteredApps
Imports MireVia.DataAccessLayer
Imports MireVia.DataAccessLayer.RegisteredApps
Imports EvvaLin.Data.Interfaces
Imports MireVia.BusinessLogic.Extensibility
Imports EvvaLin.Framework.Modules
Imports DevExpress.XtraBars.Docking2010.Views
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Modules.Userspace
Imports EvvaLinCommon.Permissions
Imports EvvaLinConsoleUserContext = MireVia.BusinessLogic.Extensibility.EvvaLinConsoleUserContext
Imports EvvaLin.DataTransferObjects.Common

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Properties"

	''' <summary>
	''' Declared WithEvents so handlers elsewhere can attach to these menu items with Handles
	''' clauses.
	''' </summary>
	Private WithEvents mnuTreeMain As ContextMenu
	Private WithEvents mnuAdmin As MenuItem
	Private WithEvents mnuApps As MenuItem
	Private WithEvents mnuTemplates As MenuItem
	Private WithEvents mnuScripts As MenuItem
	Private WithEvents mnuCMDs As MenuItem
	Private WithEvents mnuContacts As MenuItem
	Private WithEvents mnuUsers As MenuItem
	Private WithEvents mnuSchedules As MenuItem
	Private WithEvents mnuServerPass As MenuItem
	Private WithEvents mnuPCDelete As MenuItem
	Private WithEvents mnuLocationList As MenuItem
	Private WithEvents mnuRequestSS As MenuItem
	Private WithEvents mnuBlank01 As MenuItem
	Private WithEvents mnuBlank02 As MenuItem
	Private WithEvents mnuBlank03 As MenuItem
	''' <summary>
	''' Built from objConfig and objCache on first read, then reused by this form instance, so both
	''' must be set before the first access.
	''' </summary>
	Private ReadOnly Property ManagedServiceRepository() As IManagedServiceRepository
		Get
			If m_ManagedServiceRepository Is Nothing Then
				m_ManagedServiceRepository = New ManagedServiceRepository(objConfig, objCache)
			End If
			Return m_ManagedServiceRepository
		End Get
	End Property

	''' <summary>
	''' Shared, so one factory serves every frmMain instance; the CType on objConfig throws on first
	''' access if the config does not implement IEvvaLinConnectionSettings.
	''' </summary>
	Private Shared ReadOnly Property UnitOfWorkFactory() As IUnitOfWorkFactory
		Get
			If _unitOfWorkFactory Is Nothing Then
				_unitOfWorkFactory = New EvvaLin.Data.UnitOfWorkFactory(New Logger, New CacheProvider, New EvvaLinConnection.EvvaLinConnectionFactory, CType(objConfig, EvvaLinCommon.IEvvaLinConnectionSettings), Nothing)
			End If
			Return _unitOfWorkFactory
		End Get
	End Property


	Private Shared ReadOnly Property PermissionsFactory As IPermissionsFactory
		Get
			If _permissionsFactory Is Nothing Then
				_permissionsFactory = New PermissionsFactory()
			End If
			Return _permissionsFactory
		End Get
	End Property

	''' <summary>
	''' Boolean.Parse accepts only true or false, ignoring case, and throws on any other value;
	''' after the first read the nullable always holds a value.
	''' </summary>
	Private ReadOnly Property UseNewComputerScreen() As Boolean?
		Get
			If (Not _useNewComputerScreen.HasValue) Then
				_useNewComputerScreen = Boolean.Parse(objConfig.Prop("UseNewComputerScreen", "false"))
			End If
			Return _useNewComputerScreen
		End Get
	End Property
#End Region

	''' <summary>
	''' The ByRef parameters only return the form's cache, config and permissions to the caller; the
	''' values passed in are overwritten without being read.
	''' </summary>
	Public Sub Cache(ByRef OCache As clsCache, ByRef OConfig As clsConfig, ByRef OPerf As EvvaLinCommon.PermissionsManager)
		OCache = objCache
		OConfig = objConfig
		OPerf = g_Permissions
	End Sub

	''' <summary>
	''' A fresh ToolTip is assigned before the setting is checked, so with ShowToolTips off tTip is
	''' left empty and no tips appear; any exception is swallowed.
	''' </summary>
	Private Sub refreshToolTips()
		Try
			With Me
				tTip = New System.Windows.Forms.ToolTip
				If objConfig.Windows("ShowToolTips") Then
					tTip.RemoveAll()
				Else
					Exit Sub
				End If
				tTip.InitialDelay = 100
				tTip.ShowAlways = True
				tTip.ReshowDelay = 500
				tTip.AutoPopDelay = 5000
				tTip.IsBalloon = False
				tTip.UseFading = True
				tTip.UseAnimation = True
				tTip.ToolTipTitle = Me.Text
				tTip.ToolTipIcon = ToolTipIcon.Info

				tTip.SetToolTip(.txtSearch, Justify("Keyword search for most any data in the system. Enter search and press Enter", 30))
			End With
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' One outer Try covers every step, so the first step that throws skips all the saves and
	''' cleanup after it.
	''' </summary>
	Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Try

			CleanupTunnels()

            objConfig.setExpandedNodes(treeMain)
			' The key is per user, e.g. UserID 7 gives "LTUser_7_LimitToPrimaryClients".
			objConfig.SaveProp("LTUser_" & g_Permissions.User.UserID & "_LimitToPrimaryClients", OnlyPrimaryClients.ToString, objdbCMD)

			' Menus are saved only when the panel's first control is a ucDevXNavigationMenu whose
			' items or expansion changed.
			If navMain.Panel_CustomMenus.Controls.Count > 0 AndAlso TypeOf navMain.Panel_CustomMenus.Controls(0) Is ucDevXNavigationMenu Then
				If CType(navMain.Panel_CustomMenus.Controls(0), ucDevXNavigationMenu).ItemsChanged OrElse CType(navMain.Panel_CustomMenus.Controls(0), ucDevXNavigationMenu).ExpandedMenuChanged Then
					CType(navMain.Panel_CustomMenus.Controls(0), ucDevXNavigationMenu).SaveMenus(Not CloseMEDown)
				End If
			End If

			' An inner Try, so a failure closing the console or news feed still lets timers stop
			' and layout save.
			Try
				objFrmConsole.Close()

                If objFrmLTNewsFeed IsNot Nothing Then
                    objFrmLTNewsFeed.Close()
                End If
            Catch ex As Exception

			End Try
			' Timers stop so their ticks do not run against the closing form.
			tmMail.Enabled = False
			tmRefresh.Enabled = False

			If tTip IsNot Nothing Then
				tTip.Dispose()
			End If

			If g_GlobalMIBDataTable IsNot Nothing Then
				g_GlobalMIBDataTable.Dispose()
			End If

			objConfig.Windows("Navigation_Visible") = pnlNav.Visible
			RegTech.SetValue("ShowIDs", bShowIDs)

			setObjectBounds(Me)
			setObjectBounds(pnlNav)
			setObjectBounds(objFrmConsole)

			g_Logger.LogEvent("EvvaLin Stopped by " & objConfig.Username, EventLogEntryType.Information, 2, False)
			' g_bExit is set before CloseAll, so windows closing in that call can already read it.
			g_bExit = True
			g_OpenWindows.CloseAll()
		Catch
		End Try

		' This stays outside the Try, so the WPF application is shut down even when any save or
		' cleanup step above throws; after Log off it stays for the sign-in that follows.
		If Not g_bLogOut Then System.Windows.Application.Current.Shutdown()
	End Sub

	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		'Listen for operating system messages
		Select Case m.Msg
            ' ccClosing is set before MyBase.WndProc runs, so close handlers raised during base
            ' processing already see it.
            Case &H10
                ccClosing = True
        End Select

        MyBase.WndProc(m)

    End Sub

End Class
