Namespace ComputerScreen.ViewModels
    ''' <summary>
    ''' A contact the computer can be assigned to (a row of contacts), as listed in the computer
    ''' details' contact drop-down; ContactID 0 is the "Not Selected" entry.
    ''' </summary>
    Public Class ComputerContactViewModel
        Public Property ContactID As Integer
        Public Property FirstName As String
        Public Property LastName As String
        Public Property Email As String
        Public Property PhoneNumber As String
        Public Property CellNumber As String
        Public Property FaxNumber As String

        ''' <summary>
        ''' The drop-down shows the items themselves: "First Last".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Join(" ", {FirstName, LastName}.Where(Function(part) Not String.IsNullOrWhiteSpace(part)))
        End Function
    End Class
End Namespace
