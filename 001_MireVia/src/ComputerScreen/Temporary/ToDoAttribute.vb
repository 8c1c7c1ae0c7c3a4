Namespace ComputerScreen.Temporary

  ''' <summary>
  ''' Specifies code that must be completed at some point in the future.
  ''' </summary>
  Friend NotInheritable Class ToDoAttribute
    Inherits Attribute

    ''' <summary>
    ''' Specifies that the attributed code must be Re-Factored, and why.
    ''' </summary>
    ''' <param name="justification">Reason why the attributed code must be addressed.</param>
    Public Sub New(justification As String)
    End Sub

    ''' <summary>
    ''' Specifies that the attributed code must be Re-Factored, and why.
    ''' </summary>
    ''' <param name="justifications">Array containing the reason why the attributed code must be addressed.</param>
    Public Sub New(justifications As String())
    End Sub

  End Class

End Namespace
