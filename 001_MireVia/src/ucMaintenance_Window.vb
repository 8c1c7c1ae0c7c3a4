' A user control for creating or editing one maintenance window's name and comment, identified by
' WindowID (0 means a new window). On load, or whenever WindowID is set, it fetches the stored
' record and fills the text boxes. Typing enables the buttons. Save writes the record and closes
' the hosting form with OK. Add Frames first saves when needed, then opens the time frames dialog
' for the stored ID. Cancel closes the form with Cancel.
Option Strict On
Option Explicit On
Public Class ucMaintenance_Window
    Private m_WindowID As Int32

    Public Property WindowID() As Int32
        Get
            Return m_WindowID
        End Get
        Set(ByVal value As Int32)
            m_WindowID = value
            ' The setter reloads at once, so assigning a new ID refreshes the fields.
            loadWindow()
        End Set
    End Property
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WindowID = 0
    End Sub
    Public Sub New(ByVal windowID As Int32)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WindowID = windowID
    End Sub

    Private Sub ucMaintenance_Window_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_WindowID = 0
    End Sub

    Private Sub ucMaintenance_Window_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadWindow()
    End Sub

    ''' <summary>
    ''' Starts with both buttons disabled, so they are only enabled again by typing or by a
    ''' successfully loaded record.
    ''' </summary>
    Private Sub loadWindow()
        toggleButtons(False)

        If m_WindowID > 0 Then
            Dim maintenanceWindow As String = getMaintenanceWindow(m_WindowID)

            If maintenanceWindow IsNot Nothing Then
                ' The record holds name and comment joined by Chr(0). For example, "Nightly" &
                ' Chr(0) & "db" gives name "Nightly" and comment "db". Without that separator the
                ' fields are left unchanged.
                If maintenanceWindow.Contains(Chr(0)) Then
                    Dim mWindow As String() = maintenanceWindow.Split(Chr(0))
                    txtName.Text = mWindow(0).ToString()
                    txtComment.Text = mWindow(1)
                    gbxMaintenanceWindow.Text = "Editing " & txtName.Text
                    ' Only Add Frames is re-enabled, so an unedited existing window can get frames
                    ' while Save stays off.
                    btnAddFrames.Enabled = True
                End If
            End If
            maintenanceWindow = Nothing
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtName.Text.Length > 0 Then
            ' Keeps the ID returned by the save, which for a new window replaces 0.
            m_WindowID = saveMaintenanceWindow(m_WindowID, txtName.Text, txtComment.Text)

            toggleButtons(False)

            Me.FindForm.DialogResult = DialogResult.OK
            Me.FindForm.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.FindForm.DialogResult = DialogResult.Cancel
        Me.FindForm.Close()
    End Sub

    Private Sub btnAddFrames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFrames.Click
        If txtName.Text.Length > 0 Then
            ' A new window (ID 0), or an existing one with unsaved edits, is saved here, so the
            ' time frames dialog gets a stored ID to attach frames to.
            If m_WindowID = 0 OrElse btnSave.Enabled Then
                m_WindowID = saveMaintenanceWindow(m_WindowID, txtName.Text, txtComment.Text)
            End If

            toggleButtons(False)

            Dim tFrames As Form = getMaintenanceTimeFramesForm(m_WindowID, txtName.Text)
            If tFrames IsNot Nothing Then
                ' GetHicon creates an unmanaged icon handle. It is destroyed in Finally only after
                ' the dialog that uses it is disposed.
                Dim hIcon As IntPtr = DirectCast(btnAddFrames.Image, Bitmap).GetHicon
                Try
                    tFrames.Icon = Icon.FromHandle(hIcon)
                    tFrames.ShowDialog()
                Finally
                    tFrames.Dispose()
                    LibWrap.DestroyIcon(hIcon)
                End Try
            End If
            tFrames = Nothing

            ' The host form closes with OK however the frames dialog was closed.
            Me.FindForm.DialogResult = DialogResult.OK
            Me.FindForm.Close()
        End If
    End Sub

    Private Sub ucMaintenance_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.KeyUp, txtComment.KeyUp
        toggleButtons(True)
    End Sub

    Private Sub toggleButtons(ByVal value As Boolean)
        btnSave.Enabled = value
        btnAddFrames.Enabled = value
        ' An empty name overrides the requested state and keeps both buttons disabled.
        If txtName.Text.Length <= 0 Then
            btnSave.Enabled = False
            btnAddFrames.Enabled = False
        End If
    End Sub
End Class
