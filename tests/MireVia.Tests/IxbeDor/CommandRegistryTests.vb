Imports System.Windows.Input
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.CommandService
Imports Xunit

Namespace IxbeDor
    ''' <summary>
    ''' The command registry as the console fills it at start: every command class of an assembly
    ''' built and found by its key; validating commands take the key, wrappers stay out.
    ''' </summary>
    Public Class CommandRegistryTests

        Public Shared ReadOnly OpenKey As New Guid("3c1f0e52-6a51-4a8e-9a53-0c7e2d7b1a01")
        Public Shared ReadOnly DeleteKey As New Guid("3c1f0e52-6a51-4a8e-9a53-0c7e2d7b1a02")
        Public Shared ReadOnly BrokenKey As New Guid("3c1f0e52-6a51-4a8e-9a53-0c7e2d7b1a03")

        Public Class TestCommand
            Implements IPermissionCommand
            Private ReadOnly _key As Guid
            Public Sub New(key As Guid)
                _key = key
            End Sub
            Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
            Public ReadOnly Property CommandName As String Implements IPermissionCommand.CommandName
                Get
                    Return Me.GetType().Name
                End Get
            End Property
            Public ReadOnly Property CommandKey As Guid Implements IPermissionCommand.CommandKey
                Get
                    Return _key
                End Get
            End Property
            Public ReadOnly Property MayExecuteChanges As Boolean Implements IPermissionCommand.MayExecuteChanges
            Public Sub Execute(parameter As Object) Implements ICommand.Execute
            End Sub
            Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
                Return True
            End Function
            Public Function MayExecute(parameter As Object) As Boolean Implements IPermissionCommand.MayExecute
                Return True
            End Function
        End Class

        Public Class OpenTestCommand
            Inherits TestCommand
            Public Sub New()
                MyBase.New(OpenKey)
            End Sub
        End Class

        Public Class DeleteTestCommandBase
            Inherits TestCommand
            Public Sub New()
                MyBase.New(DeleteKey)
            End Sub
        End Class

        Public Class DeleteTestCommand
            Inherits Global.IxbeDor.Classes.ValidationCommand
            Public Sub New()
                MyBase.New(Function(p) True, New DeleteTestCommandBase())
            End Sub
        End Class

        Public Class OpenTestCommandWrapper
            Inherits TestCommand
            Public Sub New(baseCommand As OpenTestCommand)
                MyBase.New(OpenKey)
            End Sub
        End Class

        Public Class BrokenTestCommand
            Inherits TestCommand
            Public Sub New()
                MyBase.New(BrokenKey)
                Throw New InvalidOperationException("no database")
            End Sub
        End Class

        Private Shared Function Fill(failed As List(Of Type)) As CommandService
            Dim service As New CommandService()
            service.RegisterAll(GetType(CommandRegistryTests).Assembly,
                                Function(t) DirectCast(Activator.CreateInstance(t), IPermissionCommand),
                                Sub(t, ex) failed.Add(t))
            Return service
        End Function

        <Fact>
        Public Sub RegisterAll_FindsACommandByItsKey_AndNoneForAMissingKey()
            Dim service = Fill(New List(Of Type))

            Assert.IsType(Of OpenTestCommand)(service.GetCommand(OpenKey))
            Assert.False(service.Exists(Guid.NewGuid()))
            Assert.Throws(Of KeyNotFoundException)(Function() service.GetCommand(Guid.NewGuid()))
        End Sub

        <Fact>
        Public Sub RegisterAll_ValidationCommandTakesTheKey_WrapperLeftOut_FailureReported()
            Dim failed As New List(Of Type)
            Dim service = Fill(failed)

            Assert.IsType(Of DeleteTestCommand)(service.GetCommand(DeleteKey))
            Assert.DoesNotContain(GetType(OpenTestCommandWrapper), failed)
            Assert.Contains(GetType(BrokenTestCommand), failed)
            Assert.False(service.Exists(BrokenKey))
        End Sub
    End Class
End Namespace
