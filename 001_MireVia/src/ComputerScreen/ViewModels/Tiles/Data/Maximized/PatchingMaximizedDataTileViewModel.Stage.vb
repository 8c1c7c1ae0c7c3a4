Imports MireVia.ComputerScreen.Classes
Imports MireVia.ViewModels

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    Partial Public Class PatchingMaximizedDataTileViewModel

        ''' <summary>
        ''' Lets the user pick this computer's patch rollout stage (test, pilot, production) in the
        ''' same stage picker as the patch dashboard, preset to the stored stage, and stores the
        ''' choice in ComputerPatchingStats. Cancelling, or confirming without a stage, changes
        ''' nothing.
        ''' </summary>
        Private Sub ChangeComputerStageAction(param As Object)
            Dim stats = GetUnitOfWork().ComputerPatchingStats.GetAll().Where(Function(x) x.ComputerID = ObjectId).FirstOrDefault()
            Dim viewModel As New SelectPatchStageModalViewModel(If(stats Is Nothing, -1, stats.Stage), False)
            Dim modal As New SelectPatchStageModal(viewModel)
            modal.ShowDialog()

            If Not viewModel.DialogResult OrElse viewModel.SelectedPatchStage = -1 Then Return
            Using connection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
                connection.ExecuteNonQuery(AsyncHelpers.FormattedStringToParameterizedQuery(
                    "UPDATE `ComputerPatchingStats` SET `Stage` = {0} WHERE `ComputerID` = {1};", viewModel.SelectedPatchStage, ObjectId))
            End Using
            AddReplace(_detailStages, ObjectId, modEnums.GetDescription(CType(viewModel.SelectedPatchStage, modEnums.PatchingStages)))
            NotifyPropertyChanged("DetailStage")
        End Sub

    End Class
End Namespace
