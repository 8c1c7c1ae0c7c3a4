Partial Public Class PatchStatusItem
End Class
