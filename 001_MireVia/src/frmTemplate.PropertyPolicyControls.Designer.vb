Partial Class frmTemplate
    Inherits System.Windows.Forms.Form
    Implements System.ComponentModel.INotifyPropertyChanged

    Friend WithEvents chkProxyServer As System.Windows.Forms.CheckBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Panel69 As System.Windows.Forms.Panel
    Friend WithEvents chkPatchReboot As System.Windows.Forms.CheckBox
    Friend WithEvents Panel70 As System.Windows.Forms.Panel
    Friend WithEvents cbxPatchReboot As System.Windows.Forms.ComboBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TabPageProperties As System.Windows.Forms.TabPage
    Friend WithEvents TextBoxPropertyValue As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents ButtonClearProperty As System.Windows.Forms.Button
    Friend WithEvents ButtonAddProperty As System.Windows.Forms.Button
    Friend WithEvents lstProperties As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ComboBoxPropertyNames As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuStripProperties As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeletePropertyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelPropertyDescription As System.Windows.Forms.Label
    Friend WithEvents ButtonManageProperties As System.Windows.Forms.Button
    Friend WithEvents TabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents AvPolicyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DeleteAvPolicyButton As System.Windows.Forms.Button
    Friend WithEvents EditAvPolicyButton As System.Windows.Forms.Button
    Friend WithEvents NewAvPolicyButton As System.Windows.Forms.Button
    Friend WithEvents EditAvPolicyLabel As System.Windows.Forms.Label
    Friend WithEvents EffectiveTemplatePolicyLabel As System.Windows.Forms.Label
    Friend WithEvents Panel71 As System.Windows.Forms.Panel
    Friend WithEvents DefaultEvvaLinLanguagePackLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultEvvaLinLanguagePackCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DefaultEvvaLinLanguagePackEnabledCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Panel72 As System.Windows.Forms.Panel
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents HeartbeatSettingsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents HeartbeatTurnOnCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HeartbeatIntervalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
End Class
