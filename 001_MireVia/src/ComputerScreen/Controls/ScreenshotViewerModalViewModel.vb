' Loads a computer's stored screenshots for one console into an in-memory image list, and lets a
' modal dialog page through them, export the current image as a JPEG file, or wipe the stored
' screenshots. The constructor decodes each record's bytes into a bitmap and keeps the unit of
' work for the later delete. The navigation commands move SelectedScreenshotIndex cyclically. The
' save and delete commands read or clear the same Screenshots collection and do nothing when it is
' empty.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports DevExpress.Mvvm
Imports DevExpress.Mvvm.UI
Imports DevExpress.Mvvm.DataAnnotations
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels
Imports IxbeDor
Imports IxbeDor.Services

Namespace ComputerScreen.Controls


Public Class ScreenshotViewerModalViewModel : Inherits IxbeDor.ViewModelBase : Implements IxbeDor.Services.Interfaces.IPredefinedButtonsDialogViewModel

    ''' <summary>
    ''' A dialog service made for each instance; in this class only the delete confirmation uses it.
    ''' </summary>
    Private Property DialogService As New IxbeDor.Services.DialogService
    ''' <summary>
    ''' Kept from the constructor so the delete command can remove records long after loading.
    ''' </summary>
    Private Property UnitOfWork As IUnitOfWork

    Private Property ComputerId As Integer


    Public ReadOnly Property Screenshots As ObservableCollection(Of MireVia.ComputerScreen.ViewModels.ScreenshotViewModel) = New ObservableCollection(Of ViewModels.ScreenshotViewModel)()

    ''' <summary>
    ''' Index into Screenshots of the image being shown; the navigation commands keep it between 0
    ''' and Count - 1 while the list is not empty.
    ''' </summary>
    Public Property SelectedScreenshotIndex As Integer

    Public ReadOnly Property NextScreenshotCommand As ICommand = New RelayCommand(AddressOf NextScreenshotAction)

    Private Sub NextScreenshotAction(sender As Object)
        If (Screenshots.Count = 0) Then
            Exit Sub
        End If
        ' Wraps past the end: with 3 screenshots and index 2, (2 + 1) Mod 3 gives 0.
        SelectedScreenshotIndex = (SelectedScreenshotIndex + 1) Mod Screenshots.Count
    End Sub

    Public ReadOnly Property PreviousScreenshotCommand As ICommand = New RelayCommand(AddressOf PreviousScreenshotAction)

    Private Sub PreviousScreenshotAction(sender As Object)
        If (Screenshots.Count = 0) Then
            Exit Sub
        End If

        ' Wraps from the first image to the last: with 3 screenshots, index 0 becomes 2.
        If (SelectedScreenshotIndex = 0) Then
            SelectedScreenshotIndex = Screenshots.Count - 1
        Else
            SelectedScreenshotIndex -= 1
        End If
    End Sub

    Public ReadOnly Property SaveScreenshotCommand As ICommand = New RelayCommand(AddressOf SaveScreenshotAction)

    Private Sub SaveScreenshotAction(sender As Object)
        If (Screenshots.Count = 0) Then
            Exit Sub
        End If

        Try
            ' The suggested file name is the stored full path reduced to its last segment, and the
            ' filter limits the dialog to .jpg files.
            Dim dialog = New Microsoft.Win32.SaveFileDialog With {.FileName = Path.GetFileName(Screenshots(SelectedScreenshotIndex).Name),
                .DefaultExt = ".jpg", .Filter = "JPG Image (.jpg)|*.jpg"}

            ' Show save file dialog box
            Dim dialogResult = dialog.ShowDialog()

            ' Process save file dialog box results
            If (dialogResult IsNot Nothing) AndAlso (dialogResult = True) Then
                ' Save document
                Dim encoder = New JpegBitmapEncoder()
                ' The image is re-encoded as a single JPEG frame whatever format the stored bytes
                ' used; the cast expects Image to hold a BitmapSource.
                encoder.Frames.Add(BitmapFrame.Create(CType(Screenshots(SelectedScreenshotIndex).Image, BitmapSource)))

                ' FileMode.Create overwrites an existing file of the same name, and the Using
                ' block closes the file even if encoding throws.
                Using stream = New FileStream(dialog.FileName, FileMode.Create)
                    encoder.Save(stream)
                End Using
            End If
        Catch ex As Exception
            ' A failure in the dialog, the encoding or the file write is logged with the
            ' screenshot's name instead of reaching the caller.
            LogEvent($"Computer screen: Screenshot viewer: Couldn't save {Screenshots(SelectedScreenshotIndex).Name}. {ex.Message}")
        End Try
    End Sub

    Public ReadOnly Property DeleteScreenshotsCommand As ICommand = New RelayCommand(AddressOf DeleteScreenshotsAction)

    Private Sub DeleteScreenshotsAction(sender As Object)
        If (Screenshots.Count = 0) Then
            Exit Sub
        End If

        Dim dialogResult = DialogService.ShowDialog("Are you sure you want to clear all screenshots for this computer?", String.Empty, IxbeDor.Services.IDialogService.DialogButtons.YesNo, Nothing)
        ' Only an explicit No cancels; every other dialog result goes on to delete.
        Select Case dialogResult
            Case IxbeDor.Services.IDialogService.DialogResult.No
            Case Else
                ' The store call gets only the computer id, with no console filter; the list is
                ' cleared only if that call returns without an exception.
                UnitOfWork.Screenshots.DeleteForComputerId(ComputerId)
                Screenshots.Clear()
        End Select
    End Sub


    Public ReadOnly Property UICommands As IEnumerable(Of UICommand) Implements IxbeDor.Services.Interfaces.IPredefinedButtonsDialogViewModel.UICommands
        Get
            ' A single default Close button whose command has an empty body.
            Return {New UICommand() With {
                .Command = New RelayCommand(
                        Sub(sender As Object)
                        End Sub),
                        .IsDefault = True, .Caption = "Close"}}
        End Get
    End Property

    Public Sub New(computerId As Integer, consoleId As Integer, unitOfWork As IUnitOfWork)
        Me.UnitOfWork = unitOfWork
        Me.ComputerId = computerId

        ' Each stored record's raw bytes become one BitmapImage, and Screenshots keeps the order
        ' in which the store returns the records.
        For Each screenshot In unitOfWork.Screenshots.GetForComputerIdAndConsoleId(computerId, consoleId).Result
            Using stream = New MemoryStream(screenshot.Data)
                Dim image = New BitmapImage()
                image.BeginInit()
                image.StreamSource = stream
                ' OnLoad decodes the whole image during EndInit, so the bitmap stays usable after
                ' the Using block disposes the MemoryStream.
                image.CacheOption = BitmapCacheOption.OnLoad
                image.EndInit()

                ' Name keeps the full stored path; the save command later cuts it down to a file
                ' name.
                Screenshots.Add(New ViewModels.ScreenshotViewModel() With {.Name = screenshot.FullPath, .Image = image})
            End Using
        Next
    End Sub
End Class

End Namespace
