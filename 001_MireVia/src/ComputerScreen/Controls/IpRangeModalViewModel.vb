Namespace ComputerScreen.Controls
    Public Class IpRangeModalViewModel
        Inherits IxbeDor.ViewModelBase
        Implements IxbeDor.Services.Interfaces.IPredefinedButtonsDialogViewModel

        ''' <summary>
        ''' StartIp and EndIp change only when OK runs. While editing, only the text properties
        ''' follow the user's input.
        ''' </summary>
        Private _startIp As MireVia.Classes.IpAddress
        Public ReadOnly Property StartIp As MireVia.Classes.IpAddress
            Get
                Return _startIp
            End Get
        End Property
        Private _endIp As MireVia.Classes.IpAddress
        Public ReadOnly Property EndIp As MireVia.Classes.IpAddress
            Get
                Return _endIp
            End Get
        End Property

        Private _startIpText As String
        Public Property StartIpText As String
            Get
                Return _startIpText
            End Get
            Set(value As String)
                SetProperty(_startIpText, value, "StartIpText")
            End Set
        End Property
        Private _endIpText As String
        Public Property EndIpText As String
            Get
                Return _endIpText
            End Get
            Set(value As String)
                SetProperty(_endIpText, value, "EndIpText")
            End Set
        End Property

        Public Sub New(Optional startIp As MireVia.Classes.IpAddress = Nothing, Optional endIp As MireVia.Classes.IpAddress = Nothing)
            If startIp Is Nothing Then
                _startIp = New MireVia.Classes.IpAddress(0, 0, 0, 0, MireVia.Classes.IpAddress.IpVersion.IpV4)
            Else
                _startIp = startIp
            End If
            If endIp Is Nothing Then
                _endIp = New MireVia.Classes.IpAddress(0, 0, 0, 0, MireVia.Classes.IpAddress.IpVersion.IpV4)
            Else
                _endIp = endIp
            End If

            StartIpText = StartIp.ToString
            EndIpText = EndIp.ToString
        End Sub

        ''' <summary>
        ''' Used as the OK command's can-execute check. Both texts must parse, the end must not be
        ''' below the start, and the difference between them must be at most 1024. The Static locals
        ''' are only scratch targets for TryParse and are overwritten on each call.
        ''' </summary>
        Private Function ValidateFields(sender As Object) As Boolean
            Static sIp As MireVia.Classes.IpAddress
            Static eIp As MireVia.Classes.IpAddress
            If MireVia.Classes.IpAddress.TryParse(StartIpText, sIp) AndAlso MireVia.Classes.IpAddress.TryParse(EndIpText, eIp) AndAlso eIp >= sIp AndAlso (eIp - sIp) <= 1024 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' OK is the default button and Cancel is the cancel button. Because OK can run only after
        ''' ValidateFields passes, the Parse calls inside it are given texts that TryParse has
        ''' already accepted.
        ''' </summary>
        ReadOnly Property UICommands As System.Collections.Generic.IEnumerable(Of DevExpress.Mvvm.UICommand) Implements IxbeDor.Services.Interfaces.IDialogViewModel.UICommands
            Get
                Return {
                    New DevExpress.Mvvm.UICommand(Nothing, MireVia.Localization.LocalizationService.Instance.GetString("Global", "OK", True),
                                                  New IxbeDor.RelayCommand(Sub(param)
                                                                                           _startIp = MireVia.Classes.IpAddress.Parse(StartIpText)
                                                                                           _endIp = MireVia.Classes.IpAddress.Parse(EndIpText)
                                                                                       End Sub,
                                                                                       AddressOf ValidateFields), True, False, Nothing),
                    New DevExpress.Mvvm.UICommand(Nothing, MireVia.Localization.LocalizationService.Instance.GetString("Global", "Cancel", True), Nothing, False, True, Nothing)
                }
            End Get
        End Property
    End Class
End Namespace
