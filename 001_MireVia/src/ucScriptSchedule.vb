' Defines the designer-side part of a Windows Forms user control. It declares the child controls
' and some private integer and boolean state, and the constructor builds the controls. Disposing
' the control releases the component container.
Imports GeneralTools
Imports IxbeDor.FormTools
Imports IxbeDor.ImageTools
Imports IxbeDor.TextTools
Imports EvvaLin.Collections
Imports EvvaLin.Settings
Imports EvvaLin.Scripting.ExtensionMethods
Imports EvvaLin.Extensibility
Imports EvvaLin.Helpers



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucScriptSchedule
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents pnlScript As System.Windows.Forms.Panel
    Friend WithEvents cbxScriptID As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblminWarn As System.Windows.Forms.Label
    Friend WithEvents lblhourWarn As System.Windows.Forms.Label

    Private mItemID As Integer
    Private mStandAlone As Boolean
    Private mStyle As Integer
    Private mScriptID As Integer
    Private m_ID As Integer
    Private mClientScript As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base UserControl cleanup runs even if disposing the container
        ' throws.
        Try
            ' The container is released only on explicit disposal, not during finalization, and
            ' only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
