' Shows a computer's antivirus details on a tile: scanner name, definition date, and whether the
' VirusAP flag is 1. Each property looks up the cached Computer record in Depot by ObjectId and
' returns an empty value while InitialLoad is set or the record is absent. SetProperties refreshes
' that record asynchronously, then calls NotifyViewPropertiesChanged(Of Computer), matching the
' DataboundViewProperty(GetType(Computer)) attribute on each property.
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Services.ClientData



Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
  Public Class AntivirusNormalDataTileViewModel
    Inherits ComputerScreenNormalDataTileViewModelBase

    Public Sub New(generalComputerInfo As Classes.GeneralComputerInfo, unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory, dialogService As IxbeDor.Services.IDialogService)
      MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
    End Sub

    <DataboundViewProperty(GetType(Computer))>
    Public ReadOnly Property ScannerName() As String
      Get
        If InitialLoad Then Return Nothing
        Dim computer As Computer = Nothing
        Dim scannerId As Int32
        ' VirusScanner holds text that must parse as an integer and exist as a key in
        ' Depot.VirusScanners. For example, "7" with a key 7 returns that scanner's Name, while
        ' "abc" returns Nothing.
        If Depot.Computers.TryGetValue(ObjectId, computer) AndAlso Int32.TryParse(computer.VirusScanner, scannerId) AndAlso
           Depot.VirusScanners.ContainsKey(scannerId) Then
          Return Depot.VirusScanners(scannerId).Name
        End If

        Return Nothing
      End Get
    End Property

    <DataboundViewProperty(GetType(Computer))>
    Public ReadOnly Property DefinitionDate() As Date
      Get
        ' For a Date property, Nothing becomes Date.MinValue, not null.
        If InitialLoad Then Return Nothing
        Dim computer As Computer = Nothing
        If Depot.Computers.TryGetValue(ObjectId, computer) Then
          Return GetDateFromVirusDefsString(computer.VirusDefs)
        End If

        Return Nothing
      End Get
    End Property

    <DataboundViewProperty(GetType(Computer))>
    Public ReadOnly Property ScannerStatus() As Boolean
      Get
        If InitialLoad Then Return False
        Dim computer As Computer = Nothing
        If Depot.Computers.TryGetValue(ObjectId, computer) Then
          ' Any value other than exactly 1 reads as off.
          Return computer.VirusAP = 1
        End If

        Return False
      End Get
    End Property

    Private Function GetDateFromVirusDefsString(dateString As String) As Date
      ' Expects eight characters: year in the first four, then month, then day. An out-of-range
      ' month such as 13 makes New Date throw, and the Catch turns that into Date.MinValue.
      If dateString.Length <> 8 Then
        Return Nothing
      End If
      Try

        Dim year = Integer.Parse(dateString.Substring(0, 4))
        Dim month = Integer.Parse(dateString.Substring(4, 2))
        Dim day = Integer.Parse(dateString.Substring(6, 2))

        Return New Date(year, month, day)
      Catch
        Return Nothing
      End Try
    End Function

    Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
      DataAccessDate = Date.Now
      Try
        ' New data is forced only when both getNewData and ignoreThrottle are True.
        Await Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle)
        NotifyViewPropertiesChanged(Of Computer)()
      Catch ex As Exception
        ' The exception is logged and swallowed, so no change notification is raised and the
        ' awaiting caller sees no error.
        Classes.UtilityMethods.LogException("AntivirusNormalTile.SetProperties", ex, False)
      End Try
    End Function

  End Class
End Namespace
