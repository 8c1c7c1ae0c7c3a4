' Holds the designer-managed half of the device monitor wizard form. It has the disposal override,
' the WinForms and DevExpress wizard controls declared WithEvents so that Handles clauses can bind
' their events, and the private fields that carry the wizard's working state. The control fields
' are Friend, so any code in the same assembly can reach them; of the state fields, only GroupMode
' is public.
Imports System.Net.Sockets
Imports DevExpress.XtraWizard
Imports MireVia.modDisplayTimeouts
Imports EvvaLinCommon

Imports Action = MireVia.modEnums.Actions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NewDeviceMonitorWizard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed, and its window handle
        ' released, even if disposing the component container throws.
        Try
            ' The container is released only on explicit disposal (disposing True), because during
            ' finalization other managed objects may already be collected. The Nothing check
            ' covers a form that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field moves its event handlers when it is reassigned: handlers are detached
    ''' from the old control and attached to the new one.
    ''' </summary>
    Friend WithEvents SubjectFailureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MessageFailureTextbox As System.Windows.Forms.TextBox
    Friend WithEvents CustomReplacementReminderLabel As System.Windows.Forms.Label
    Friend WithEvents NameAndSummaryPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MonitorNameLabel As System.Windows.Forms.Label
    Friend WithEvents MonitorNameTextbox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SummaryMonitorTypeLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryPortLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryDataToSendLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCompareWithLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCheckIntervalLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryGroupLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertTemplateLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertSubjectSuccessLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertMessageSuccessLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertSubjectFailureLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertMessageFailureLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryComareMethodLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryMonitorTypeValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryPortValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryDataToSendValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCompareMethodValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCompareWithValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryMonitorIntervalValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryGroupValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertTemplateValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertSubjectSuccessValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertMessageSuccessValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertSubjectFailureValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryAlertMessageFailureValueLabel As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents NamespaceLabel As System.Windows.Forms.Label
    Friend WithEvents NamespaceTextbox As System.Windows.Forms.TextBox
    Friend WithEvents SummaryCompareStateNormalLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCompareStateWarningLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCompareStateErrorLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCompareStateNormalValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCompareStateWarningValueLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryCompareStateErrorValueLabel As System.Windows.Forms.Label

    Private _NewMonitor As GroupMonitor
    ''' <summary>
    ''' The delegate type is spelled System.Action because the Imports alias makes a bare Action
    ''' mean modEnums.Actions in this file, so Action(Of GroupMonitor) would not name the delegate.
    ''' </summary>
    Private _Callback As System.Action(Of GroupMonitor)
    Public GroupMode As GroupModeType
    ''' <summary>
    ''' The file's Action alias applies here, so this field holds a modEnums.Actions value, not a
    ''' delegate.
    ''' </summary>
    Private __CheckType As Action
    Private _getOidFunc As Func(Of String)
    Private _db As IEvvaLinConnection
    Private _TicketCategories As List(Of modUtil.SimpleDataHolder)
    Private _ReportCategories As List(Of modUtil.SimpleDataHolder)
    ''' <summary>
    ''' Both Boolean flags start as False when the form is constructed, until code sets them.
    ''' </summary>
    Private _loading As Boolean
    Private _Complete As Boolean
    Private _SNMPdata As DataTable
    Private groupID As Integer
End Class
