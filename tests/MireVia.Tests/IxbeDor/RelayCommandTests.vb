Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports Xunit

Namespace IxbeDor
    ''' <summary>
    ''' When commands may run: RelayCommand's CanExecute and MayExecute with the default
    ''' parameter, the confirmation in front of a ValidationCommand, and the results of a
    ''' generated confirmation row.
    ''' </summary>
    Public Class RelayCommandTests

        <Fact>
        Public Sub CanExecute_AsksThePredicate_WithTheDefaultParameterForNothing()
            Dim seen As New List(Of Object)
            Dim command As New Global.IxbeDor.RelayCommand(Sub(p) seen.Add(p),
                                                           Function(p) p IsNot Nothing AndAlso CStr(p) = "http://localhost/",
                                                           Function(p) False, False, "http://localhost/")

            Assert.True(command.CanExecute(Nothing))
            Assert.False(command.CanExecute("other"))
            Assert.False(command.MayExecute(Nothing))
            command.Execute(Nothing)
            Assert.Equal({"http://localhost/"}, seen.Cast(Of String).ToArray())
        End Sub

        <Fact>
        Public Sub CanExecute_WithoutPredicate_IsTrue()
            Dim command As New Global.IxbeDor.RelayCommand(Sub(p) Return)
            Assert.True(command.CanExecute(Nothing))
            Assert.True(command.MayExecute(42))
        End Sub

        <Fact>
        Public Sub ValidationCommand_RunsOnlyWhenConfirmed()
            Dim runs As Integer = 0
            Dim inner As New Global.IxbeDor.RelayCommand(Sub(p) runs += 1)
            Dim answer As Boolean = False
            Dim command As New ValidationCommand(Function(p) answer, inner)

            command.Execute(1)
            Assert.Equal(0, runs)
            answer = True
            command.Execute(1)
            Assert.Equal(1, runs)
        End Sub

        <Fact>
        Public Sub GeneratedButtons_WithoutResults_ReadAsYesNo()
            Dim provider = ButtonProviderGenerator.Generate({"UNINSTALL", "CANCEL"}, Nothing)
            Assert.Equal({DialogResult.Yes, DialogResult.No}, provider.Buttons.Select(Function(b) b.Result).ToArray())

            Dim lone = ButtonProviderGenerator.Generate({"CLOSE"}, Nothing)
            Assert.Equal(DialogResult.OK, lone.Buttons(0).Result)
        End Sub
    End Class
End Namespace
