' Sets up the wizard form by resetting two fields and storing the computer ID before the designer
' builds its controls, and Dispose releases the designer's component container before base
' cleanup.
Partial Public Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    Public Sub New(Optional ByVal ComputerID As Integer = 0)
        SQLAgent = False
        _GetLocalizedPerfNameFromRegistry = Nothing
        mComputerID = ComputerID
        InitializeComponent()
        ' Called after InitializeComponent, so the form's controls already exist when the form is
        ' passed in.
        modUtil.ModCombos(Me)
    End Sub

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
