Partial Class frmGroup
    Inherits System.Windows.Forms.Form

    Friend WithEvents RemoteMonitorsListView As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tpgMain As System.Windows.Forms.TabPage
    Friend WithEvents TopTabControl As System.Windows.Forms.TabControl
    Friend WithEvents rbNone As RadioButton
    Friend WithEvents chkSync As CheckBox
    Friend WithEvents rbLocations As RadioButton
    Friend WithEvents rbClients As RadioButton
    Friend WithEvents Label9 As Label
    Friend WithEvents cbxControl As ComboBox
    Friend WithEvents LinkingGroupBox As GroupBox
    Friend WithEvents chkLimitComputersToSearches As CheckBox
    Friend WithEvents RunComputerJoinButton As Button
    Friend WithEvents cbxTemplate As ComboBox
    Friend WithEvents cbxAutoJoinSearch As ComboBox
    Friend WithEvents chkMaster As CheckBox
    Friend WithEvents btnNew As Button
    Friend WithEvents btnEditTemp As Button
    Friend WithEvents bntApplyTemp As Button
    Friend WithEvents TemplatesGroupBox As GroupBox
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupInfoGroupBox As GroupBox
    Friend WithEvents btnSave As Button
    Friend WithEvents MenuItem3 As MenuItem
    Friend WithEvents MenuItem2 As MenuItem
    Friend WithEvents MenuItem1 As MenuItem
    Friend WithEvents UserGroupsContextMenu As ContextMenu

End Class
