Namespace Commands.Computer
    ''' <summary>
    ''' Base of the commands that only a Windows agent carries out (the Windows boot options: safe
    ''' mode, safe mode with command prompt, last known good). A selection of computers passes only
    ''' when none of them reports an operating system other than Windows; a computer whose system
    ''' is not known yet is left to its agent.
    ''' </summary>
    Public MustInherit Class WindowsRemoteCommandBase
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            If Not MyBase.CanExecute(parameter) Then Return False
            If TypeOf parameter Is EvvaLin.Models.Computer Then
                Return IsWindowsOrUnknown(DirectCast(parameter, EvvaLin.Models.Computer))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
                Return DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)).All(AddressOf IsWindowsOrUnknown)
            End If
            Return True
        End Function

        Private Shared Function IsWindowsOrUnknown(ByVal computer As EvvaLin.Models.Computer) As Boolean
            Dim os As String = If(String.IsNullOrWhiteSpace(computer.OS), computer.OperatingSystemName, computer.OS)
            Return String.IsNullOrWhiteSpace(os) OrElse os.IndexOf("Windows", StringComparison.OrdinalIgnoreCase) >= 0
        End Function
    End Class
End Namespace
