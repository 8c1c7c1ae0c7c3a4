Namespace ComputerScreen.ViewModels
    ''' <summary>
    ''' One S.M.A.R.T. attribute of a hard drive (a row of smartattributes with its name from
    ''' smartattributenames), as the hardware tile lists them per drive.
    ''' </summary>
    Public Class SmartViewModel
        Public Property Name As String
        Public Property Description As String
        Public Property Value As Integer
        Public Property Worst As Integer
        Public Property Threshold As Integer
        ''' <summary>
        ''' The attribute's raw value.
        ''' </summary>
        Public Property Data As Integer
    End Class
End Namespace
