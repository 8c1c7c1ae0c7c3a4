<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewLocalizationResourceDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents OkDialogButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents DirectionsLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ValueEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ValueLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CreateNewLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CancelButtonLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents KeyCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CategoryLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents KeyLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ErrorLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ErrorLabelLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NoteEdit As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents DescriptionEdit As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents DescriptionLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NoteLayoutControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormLocalizer As EvvaLin.Interfaces.Localization.FormLocalizer
End Class
