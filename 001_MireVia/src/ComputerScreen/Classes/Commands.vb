' Exposes shared commands, each created once, that open the main form's Clients or Location window
' for an ID passed as the command parameter. Each action unboxes the parameter to Integer and
' forwards it to modMain.objFrmMain, so that form must exist before either command runs.
Namespace ComputerScreen.Classes
    Public NotInheritable Class Commands
        ''' <summary>
        ''' The private constructor blocks instances, so callers reach the commands only through the
        ''' shared properties.
        ''' </summary>
        Private Sub New()
        End Sub

        Private Shared _openClientCommand As System.Windows.Input.ICommand = New IxbeDor.RelayCommand(AddressOf OpenClientAction, Nothing, Nothing, False, Nothing)
        Public Shared ReadOnly Property OpenClientCommand As System.Windows.Input.ICommand
            Get
                Return _openClientCommand
            End Get
        End Property

        Private Shared Sub OpenClientAction(param As Object)
            ' A parameter boxed as any type other than Integer, such as the String "5", throws
            ' InvalidCastException here.
            Dim param_casted As Integer = DirectCast(param, Integer)

            modMain.objFrmMain.OpenWindow_Clients(Nothing, EventArgs.Empty, param_casted)
        End Sub

        Private Shared _openLocationCommand As System.Windows.Input.ICommand = New IxbeDor.RelayCommand(AddressOf OpenLocationAction, Nothing, Nothing, False, Nothing)
        Public Shared ReadOnly Property OpenLocationCommand As System.Windows.Input.ICommand
            Get
                Return _openLocationCommand
            End Get
        End Property

        Private Shared Sub OpenLocationAction(param As Object)
            Dim param_casted As Integer = DirectCast(param, Integer)

            modMain.objFrmMain.OpenWindow_Location(Nothing, EventArgs.Empty, param_casted)
        End Sub

    End Class
End Namespace
