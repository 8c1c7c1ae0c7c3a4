' Declares the delegate signatures and a tree-position enumeration for the main form, plus a
' shared key handler that opens help when F1 is pressed. The delegates carry no state, and nothing
' in this part of the class invokes them. The enumeration fixes the integer positions 0 through 9.
Imports DevExpress.Data.Helpers
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Text
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports EvvaLin.Data
Imports LTServiceKeys.General
Imports EvvaLin.Main
Imports EvvaLin.DataEngine
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Being Shared, this handler reads only the key code and touches no form instance. F1 is the
    ''' only key acted on; every other key falls through the Select with no effect.
    ''' </summary>
    Private Shared Sub frmMain_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F1
                OpenHelp("ucMessages")
        End Select
    End Sub

    Public Delegate Sub ChangeNode_Delegate(tn As System.Windows.Forms.TreeNode, tx As String)
    Public Delegate Sub FlashNodeDelegate(tn As System.Windows.Forms.TreeNode)
    Public Delegate Sub OpenTicketWizard_Delegate(PhoneNumber As String, ComputerOrContactID As Integer)
    Public Delegate Sub OpenWindow2_Delegate(sender As Object, e As System.EventArgs)
    Public Delegate Sub OpenWindow_Agent_delegate(sender As Object, e As System.EventArgs, agentID As Integer)
    Public Delegate Sub OpenWindow_Config_Delegate(NodeKey As String)
    Public Delegate Sub OpenWindow_DAgent_delegate(sender As Object, e As System.EventArgs, agentID As Integer)
    Public Delegate Sub OpenWindow_DashBoardDeclare(sender As Object, e As System.EventArgs)
    Public Delegate Sub OpenWindow_Delegate(sender As Object, e As System.EventArgs, ClientID As Integer)
    Public Delegate Sub OpenWindow_SearchDelegate(sender As String)
    Public Delegate Sub OpenWindow_SimpleDelegate()
    ''' <summary>
    ''' This is the only delegate here that returns a value, so whoever invokes it gets back the
    ''' DialogResult of the button the user chose.
    ''' </summary>
    Public Delegate Function PopUpMessageDelegate(Message As String, Title As String, btns As System.Windows.Forms.MessageBoxButtons) As System.Windows.Forms.DialogResult
    Public Delegate Sub RunForm_Delegate(f As System.Windows.Forms.Form)
    ''' <summary>
    ''' SetWindowInfoDel takes the same Action, DataX and DataY parameters as this one, but for a
    ''' WPF System.Windows.Window instead of a Windows Forms Form.
    ''' </summary>
    Public Delegate Sub SetFormInfoDel(F As System.Windows.Forms.Form, Action As Integer, DataX As String, DataY As String)
    Public Delegate Sub SetHandleDelegate(Handle As IntPtr)
    Public Delegate Sub SetNodeDelegate(tn As System.Windows.Forms.TreeNode)
    Public Delegate Sub SetWindowInfoDel(W As System.Windows.Window, Action As Integer, DataX As String, DataY As String)
    Public Delegate Sub Set_TunnelButton_Delegate(f As System.Windows.Forms.Form, Status As String, Bytes As String, Channels As String, Count As Integer)

    ''' <summary>
    ''' The values run consecutively, so CInt(TreeIndex.Clients) gives 5. Reordering or inserting
    ''' members renumbers every member after that point.
    ''' </summary>
    Public Enum TreeIndex As Integer
        SystemTitle = 0
        Operations = 1
        Admin = 2
        Scripts = 3
        Contacts = 4
        Clients = 5
        Groups = 6
        Alerts = 7
        ScheduledScripts = 8
        Searches = 9
    End Enum

    ''' <summary>
    ''' The add and del delegates come in pairs with identical signatures. The P2P pair takes a
    ''' clsTunnel where the plain tunnel pair takes a Form.
    ''' </summary>
    Public Delegate Sub add_P2PTunnelButton_Delegate(f As clsTunnel, p As System.Windows.Forms.Panel)
    Public Delegate Sub add_TaskButton_Delegate(o As Object, p As System.Windows.Forms.Panel)
    Public Delegate Sub add_TunnelButton_Delegate(f As System.Windows.Forms.Form, p As System.Windows.Forms.Panel)
    Public Delegate Sub del_P2PTunnelButton_Delegate(f As clsTunnel, p As System.Windows.Forms.Panel)
    Public Delegate Sub del_TaskButton_Delegate(o As Object, p As System.Windows.Forms.Panel)
    Public Delegate Sub del_TunnelButton_Delegate(f As System.Windows.Forms.Form, p As System.Windows.Forms.Panel)
    Public Delegate Sub myMethodDelegate()

End Class
