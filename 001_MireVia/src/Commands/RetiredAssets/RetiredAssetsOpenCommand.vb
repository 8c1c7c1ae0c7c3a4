' Opens a frmAsset window for a retired asset given as an Integer id or a RetiredAssetsModel. A
' window that is already open is brought to the front instead, because windows are found in
' g_OpenWindows under a key built from the asset id.
Imports IxbeDor.Classes.ClassUtility

Namespace Commands.RetiredAssets

    Public Class RetiredAssetsOpenCommand
        Inherits CommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            _dal = dal
        End Sub

        ReadOnly _dal As IControlCenterDAL

        Public Overrides ReadOnly Property CommandName As String = "Open Retired Assets Window"
        Public Overrides ReadOnly Property CommandKey As Guid = IxbeDor.Classes.Constants.RetiredAssetsOpenCommandGuid

        ''' <summary>
        ''' Nothing and every other type return False. The id's value is not checked until Execute
        ''' runs.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            If TypeOf parameter Is Integer Then Return True
            If TypeOf parameter Is ControlCenter.ViewModels.Dataviews.RetiredAssetsModel Then Return True
            Return False
        End Function

        Public Overrides Sub Execute(ByVal parameter As Object)
            Dim assetId As Integer = 0

            If TypeOf parameter Is Integer Then
                assetId = CInt(parameter)
            ElseIf TypeOf parameter Is ControlCenter.ViewModels.Dataviews.RetiredAssetsModel Then
                assetId = CType(parameter, ControlCenter.ViewModels.Dataviews.RetiredAssetsModel).AssetId
            End If
            ' An id of 0 or less stops here, and so does an unrecognised parameter type, because
            ' it leaves assetId at 0.
            If assetId < 1 Then Return

            ' For example, asset 12 gives the key "RetiredAssets\Asset-12".
            Dim strWindowKey As String = $"RetiredAssets\Asset-{assetId.ToString()}"
            If g_OpenWindows.List.ContainsKey(strWindowKey) Then
                'We already have this Asset open, bring it to front
                Dim objForm = CType(g_OpenWindows.List.Item(strWindowKey), frmAsset)
                BringFormToFront(objForm)
            Else
                Dim objForm = New frmAsset(assetId)
                ' Here the window is set up before it is registered, and the audit records the
                ' key, the form text and the asset id.
                SetupWindow(objForm, strWindowKey, True, True, False)
                g_OpenWindows.List.Add(strWindowKey, objForm)
                _dal.AuditAction($"{strWindowKey} - {objForm.Text}", EnumAuditType.itGUI_Opened_Window, assetId, "")
            End If
        End Sub
    End Class

End Namespace
