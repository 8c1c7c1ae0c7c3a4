' Partial declaration of a Windows Forms user control, holding its designer-created toolbar
' buttons, menu items and a debug tab page, plus private fields for loading state, tree node
' selection and a context menu. Dispose releases the designer's component container before handing
' off to the base control, so owned components are freed along with the control.
Imports System.Runtime.InteropServices
Imports EvvaLinCommon
Imports EvvaLinCommon.BasicFuncs
Imports EvvaLinCommon.DatabaseFuncs
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Imports Interfaces
Imports EvvaLinClient.SharedFuncs
Imports System.Net.Sockets

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucScriptManager
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets any handler with a Handles clause attach automatically when
    ''' the field is assigned, and detach from the previous instance when it is reassigned.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScriptFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnNewScript As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnOpenScript As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNewScriptFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents ScheduleTheScriptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResetFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpNewDebug As System.Windows.Forms.TabPage
    Friend WithEvents UcScriptDebug1 As ucScriptDebug

    ''' <summary>
    ''' Boolean fields start as False until set.
    ''' </summary>
    Private m_ShowIDs As Boolean
    Private m_isLoading As Boolean

    ''' <summary>
    ''' These node references start as Nothing, so code reading them must allow for no node having
    ''' been stored yet.
    ''' </summary>
    Private m_checkedNode As TreeNode
    Private m_copiedNode As TreeNode

    Private m_mnuScripts As ContextMenuStrip

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base Dispose runs even if disposing the components throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True) and only
            ' if it was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
