''' <summary>
''' The tool tips of the forms: one look for all, on or off by the user's ShowToolTips setting.
''' </summary>
Module modToolTips

    Public Enum ToolTipType
        [Default] = 0
        Balloon = 1
    End Enum

    Public Sub SetupToolTip(tTip As ToolTip, title As String, type As ToolTipType)
        If tTip Is Nothing Then Return
        tTip.ToolTipTitle = If(title, "")
        tTip.IsBalloon = (type = ToolTipType.Balloon)
        tTip.ToolTipIcon = ToolTipIcon.Info
        tTip.AutoPopDelay = 15000
        tTip.InitialDelay = 500
        tTip.ReshowDelay = 100
        tTip.ShowAlways = True
        tTip.Active = objConfig Is Nothing OrElse CBool(objConfig.Windows("ShowToolTips"))
    End Sub
End Module
