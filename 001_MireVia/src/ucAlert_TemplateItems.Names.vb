''' <summary>
''' The actions of an alert template row as the list shows them.
''' </summary>
Partial Public Class ucAlert_TemplateItems

    ''' <summary>
    ''' The names of the action bits set in actions (as the template item editor names them,
    ''' plug-in names included), comma-separated; "None" when no bit is set.
    ''' </summary>
    Private Shared Function GetAlertActionsNames(ByVal actions As Integer) As String
        Dim names As New List(Of String)
        For Each alertName As modUtil.SimpleDataHolder In ucAlert_TemplateItem.GetListOfAlertNames()
            If (actions And CLng(alertName.Id)) <> 0 Then names.Add(alertName.Text)
        Next
        If names.Count = 0 Then Return "None"
        Return String.Join(", ", names)
    End Function

End Class
