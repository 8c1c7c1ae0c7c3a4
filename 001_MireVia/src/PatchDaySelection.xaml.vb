''' <summary>
''' Interaction logic for PatchDaySelection.xaml
''' </summary>
Partial Public Class PatchDaySelection


End Class
