' Exposes the operating system name and version, a lowest-of-five score and the current power
' profile of one computer. All of them are read from the Computer model that Depot holds for
' ObjectId, and every getter returns Nothing or zero when Depot has no entry. The tile keeps no
' cache of its own. SetProperties asks Depot to refresh the computer and then raises
' NotifyViewPropertiesChanged(Of Computer), the type these properties are tagged with, so their
' getters read the refreshed model.
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal

    Public Class SystemNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property OperatingSystemName As String
            Get
                Dim computerModel As Computer = Nothing
                If (Depot.Computers.TryGetValue(ObjectId, computerModel)) Then
                    Return computerModel.OS
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property OperatingSystemVersion As String
            Get
                Dim computerModel As Computer = Nothing
                If (Depot.Computers.TryGetValue(ObjectId, computerModel)) Then
                    Return computerModel.Version
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property OverallWindowsScore As Decimal
            Get
                Dim computerModel As Computer = Nothing
                If (Depot.Computers.TryGetValue(ObjectId, computerModel)) Then
                    With computerModel
                        ' A zero CPU score is treated as "no scores yet" and gives 0, whatever the
                        ' other scores are.
                        If .ScoreCPU = 0 Then Return New Decimal
                        ' Takes the lowest of the five subscores, so CPU 7.2, D3D 6.1, Disk 5.9,
                        ' Graphics 6.1 and Memory 7.0 give 5.9.
                        Return Math.Min(.ScoreCPU, Math.Min(.ScoreD3D, Math.Min(.ScoreDisk, Math.Min(.ScoreGraphics, .ScoreMemory))))
                    End With
                Else
                    Return New Decimal
                End If
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property CurrentPowerProfile As PowerProfileViewModel
            Get
                Dim computerModel As Computer = Nothing
                If (Depot.Computers.TryGetValue(ObjectId, computerModel)) Then
                    With computerModel
                        ' PowerProfiles holds "|"-separated entries with commas inside each. The
                        ' first entry that contains CurrentPwrProfile anywhere as a substring
                        ' wins, and its first comma part becomes Guid and its last part becomes
                        ' Name. For example, "g1,Balanced|g2,High performance" with current "g2"
                        ' gives Guid "g2" and Name "High performance".
                        For Each powerProfile In .PowerProfiles.Split("|"c)
                            If powerProfile.Contains(.CurrentPwrProfile) Then
                                Dim p = powerProfile.Split(","c)
                                Return New PowerProfileViewModel With {
                                    .Guid = p.First,
                                    .Name = p.Last
                                }
                            End If
                        Next
                    End With
                End If
                ' Reached when Depot has no model or no entry matches.
                Return Nothing
            End Get
        End Property

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            DataAccessDate = DateTime.Now
            Try
                ' The second argument is true only when both getNewData and ignoreThrottle are
                ' set.
                Await Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle)
            Catch ex As Exception
                UtilityMethods.LogException("SystemNormalTile.SetProperties", ex, False)
            Finally
                ' Runs in Finally, so the tagged getters are re-read even when the refresh throws.
                NotifyViewPropertiesChanged(Of Computer)()
            End Try
        End Function
    End Class
End Namespace
