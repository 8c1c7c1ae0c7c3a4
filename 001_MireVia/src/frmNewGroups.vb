''' <summary>
''' Selection dialog that fills a list with cached clients or saved searches, with its layout chosen
''' by the mode number passed to the constructor. Load fills the list, then hides or shrinks panels
''' to suit the mode. Save and Cancel set DialogResult before closing. Closing saves the window
''' bounds and passes the event to g_OpenWindows, and the hotkeys reuse the buttons.
''' </summary>
Public Class frmNewGroups
  ''' <summary>
  ''' Mode 1 lists clients, while modes 2 and 3 list searches; any other value leaves the list empty
  ''' and the layout unchanged.
  ''' </summary>
  Dim SearchType As Integer
  Dim GroupID As Integer
  Dim objdb As db

  Public Sub New(ByVal mGroupID As Integer, ByVal mSearchType As Integer)
    MyBase.New()
    Me.InitializeComponent()
    GroupID = mGroupID
    SearchType = mSearchType
  End Sub

  Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.Cursor = Cursors.AppStarting
    objdb = objdbfrm
    Settings.getObjectBounds(Me)
    If SearchType = 1 Then
      lstSelections.Items.AddRange(objCache.ClientList.ToArray)
      pnl3.Visible = False
      Me.Text = "Select Clients"
      gbxOptions.Height = 68
    ElseIf SearchType = 2 Then
      lstSelections.Items.AddRange(objCache.SearchList.ToArray)
      pnl1.Visible = False
      pnl2.Visible = False
      gbxOptions.Height = 44
      ' Mode 2 hides two of the three panels and shortens the form by 24 pixels to match the
      ' smaller options box.
      Me.Height -= 24
      Me.Text = "Select Searches"
    ElseIf SearchType = 3 Then
      lstSelections.Items.AddRange(objCache.SearchList.ToArray)
      gbxOptions.Visible = False
      ' Hiding the box does not change its Height, so the form shrinks by the box's full height.
      Me.Height -= gbxOptions.Height
      Me.Text = "Select Searches"
    End If
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub frmNewGroups_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    SearchType = Nothing
    GroupID = Nothing
    objdb = Nothing
    Settings.setObjectBounds(Me)
    Call g_OpenWindows.Close(sender, e)
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub MEKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    ' Any exception from a hotkey action is reported to the user here.
    Try
      Select Case e.KeyCode
        Case Keys.F6
          ' F6 clicks Save, so the dialog closes with OK just as a mouse click would.
          btnSave.PerformClick()
        Case Keys.F1
          modUtil.OpenHelp(Me.Name)
        Case Keys.F7
          If Not g_SpellCheck Is Nothing Then
            Call g_SpellCheck.SpellCheck(Me)
          End If
        Case Keys.F8
          Me.Close()
        Case Keys.F12
          modUtil.Search(Me)
      End Select
    Catch ex As Exception
      MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

End Class
