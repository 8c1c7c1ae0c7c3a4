' Backs a user-preferences dialog with four boolean settings and a profile picture. The settings
' are plain values set by the constructor. The avatar is managed by two commands. Upload checks
' the chosen file's extension and size, scales and center-crops it to a 300-pixel PNG square,
' saves it through _dal and reloads it through _restDal. Clear puts back the built-in default
' image encoded as BMP and saves Nothing values. The constructor compares the incoming picture
' with that same BMP encoding to know whether the default is in use, and removes avatar editing
' from users without the ManageConfiguration permission.
Imports System.IO
Imports System.Windows.Input
Imports EvvaLinCommon
Imports IxbeDor

Namespace ControlCenter.ViewModels.Modals
Public Class UserPreferencesViewModel
    Inherits ViewModelBase
    Implements IxbeDor.Services.WindowService.Interfaces.IDialogButtonProvider
    Implements IDisposable

#Region "Fields"

    ''' <summary>
    ''' Used for writing the avatar, while _restDal is used to read it back after an upload.
    ''' </summary>
    Private _dal As IControlCenterDAL
    Private _restDal As IControlCenterDAL
    Private _userId As Integer
    ''' <summary>
    ''' The side length in pixels of the square image that ScaleAndCropImageToBitmap produces.
    ''' </summary>
    Private ReadOnly _maxImageLength As Integer = 300

    Private _ShowObjectIds As Boolean
    Private _UseLightTheme As Boolean
    Private _EnableContextSwitching As Boolean
    Private _AutoLaunchCommandConsole As Boolean
    Private _profilePicture As Byte()
    ''' <summary>
    ''' True when the current picture is the built-in default. It is set by the constructor's byte
    ''' comparison and by the clear action, and reset by a successful upload.
    ''' </summary>
    Private Property _isDefaultAvatar As Boolean = False
    ''' <summary>
    ''' Turned off by the constructor for users without the ManageConfiguration permission, and
    ''' exposed read-only through CanChangeAvatar.
    ''' </summary>
    Private _canChangeAvatar As Boolean = True
    Private _uploadProfilePictureCommand As ICommand = New RelayCommand(AddressOf UploadProfilePictureAction)
    ''' <summary>
    ''' The clear command is enabled only while CanClearProfilePictureExecute finds a non-empty
    ''' picture.
    ''' </summary>
    Private _clearProfilePictureCommand As ICommand = New RelayCommand(AddressOf ClearProfilePictureAction, AddressOf CanClearProfilePictureExecute)
    ''' <summary>
    ''' Both buttons pass Nothing as their third argument.
    ''' </summary>
    Private _buttons As IxbeDor.Interfaces.IBindableCollection(Of IxbeDor.Services.WindowService.Interfaces.IDialogButton) = New IxbeDor.Classes.BindableCollection(Of IxbeDor.Services.WindowService.Interfaces.IDialogButton) From {
        {New IxbeDor.Services.WindowService.Classes.DialogButton("SAVE", IxbeDor.Services.WindowService.Enums.DialogResult.Save, Nothing), False},
        {New IxbeDor.Services.WindowService.Classes.DialogButton("CANCEL", IxbeDor.Services.WindowService.Enums.DialogResult.Cancel, Nothing), False}
    }
#End Region

#Region "Properties"

    Public Property ShowObjectIds As Boolean
        Get
            Return _ShowObjectIds
        End Get
        Set(value As Boolean)
            _ShowObjectIds = value
        End Set
    End Property

    Public Property UseLightTheme As Boolean
        Get
            Return _UseLightTheme
        End Get
        Set(value As Boolean)
            _UseLightTheme = value
        End Set
    End Property

    Public Property EnableContextSwitching As Boolean
        Get
            Return _EnableContextSwitching
        End Get
        Set(value As Boolean)
            _EnableContextSwitching = value
        End Set
    End Property

    Public Property AutoLaunchCommandConsole As Boolean
        Get
            Return _AutoLaunchCommandConsole
        End Get
        Set(value As Boolean)
            _AutoLaunchCommandConsole = value
        End Set
    End Property

    ''' <summary>
    ''' The setter is private, so the picture changes only through the upload and clear actions or
    ''' Dispose.
    ''' </summary>
    Public Property ProfilePicture As Byte()
        Get
            Return _profilePicture
        End Get
        Private Set(value As Byte())
            SetProperty(_profilePicture, value, "ProfilePicture")
        End Set
    End Property

    Public Property IsDefaultAvatar As Boolean
        Get
            Return Me._isDefaultAvatar
        End Get
        Set(value As Boolean)
            Me._isDefaultAvatar = value
            NotifyPropertyChanged("IsDefaultAvatar")
        End Set
    End Property

    Public ReadOnly Property CanChangeAvatar As Boolean
        Get
            Return Me._canChangeAvatar
        End Get
    End Property

    Public ReadOnly Property UploadProfilePictureCommand As ICommand
        Get
            Return Me._uploadProfilePictureCommand
        End Get
    End Property

    Private Sub UploadProfilePictureAction(sender As Object)
        Using fileDialog = New System.Windows.Forms.OpenFileDialog()
            ' The filter only narrows what the dialog lists. A typed file name can still have
            ' another extension, so the extension is checked again below.
            fileDialog.Filter = "Image Files (*.PNG;*.JPG)|*.png;*.jpg;*.jpeg"
            If fileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim file As String = fileDialog.FileName

                ' Ensure Jpeg or PNG
                Select Case Path.GetExtension(file).ToUpperInvariant
                    ' The extension is upper-cased so ".Png" or ".jpeg" also match.
                    Case ".PNG", ".JPG", ".JPEG"
                        ' proceed
                    Case Else
                        ' invalid file format, notify and cancel
                        modMain.g_WindowService.ShowDialog("The selected file format is invalid. Please select a .jpg or .png.", "Invalid Input", IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
                        Return
                End Select

                ' Ensure size is less than 20 MB
                Dim fInfo = New FileInfo(Path.GetFullPath(file))
                ' 20 * 1024 * 1024 = 20,971,520 bytes. A file of exactly that size is accepted.
                If fInfo.Length > 20 * 1024 * 1024 Then
                    modMain.g_WindowService.ShowDialog("Max file size is 20 MB.", "Invalid Input", IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
                    Return
                End If

                ' Prepare picture for importing into model
                Dim arrayPicture As Byte() = GetFileAsCroppedByte(fileDialog.FileName)

                ' Handle invalid arraPicture
                If arrayPicture Is Nothing Then
                    ' Gives up without a message here, because the cropping step has already
                    ' logged or shown the failure.
                    Return
                End If

                ' Save new avatar to database
                _dal.SaveUserAvatar(_userId, fileDialog.SafeFileName, fileDialog.FileName, arrayPicture)
                ' The avatar is read back from _restDal instead of showing arrayPicture, so the
                ' dialog shows what the store returns.
                ProfilePicture = _restDal.GetUserAvatar(_userId)
                IsDefaultAvatar = False
            End If
        End Using
    End Sub

    Public ReadOnly Property ClearProfilePictureCommand As ICommand
        Get
            Return Me._clearProfilePictureCommand
        End Get
    End Property

    Private Sub ClearProfilePictureAction(sender As Object)
        ' Clearing first means the assignment below changes the property even if the old bytes
        ' were already the default.
        Me.ProfilePicture = Nothing
        Using stream As MemoryStream = New MemoryStream()
            Using defaultAvatar As Image = My.Resources.Default_Avatar
                ' Saved as BMP, the same encoding the constructor uses, so its SequenceEqual check
                ' recognizes this picture as the default the next time the dialog opens.
                defaultAvatar.Save(stream, System.Drawing.Imaging.ImageFormat.Bmp)
            End Using
            Me.ProfilePicture = stream.ToArray()
        End Using
        ' Passes Nothing for the name, the path and the bytes.
        _dal.SaveUserAvatar(_userId, Nothing, Nothing, Nothing)
        IsDefaultAvatar = True
    End Sub

    Private Function CanClearProfilePictureExecute(sender As Object) As Boolean
        ' Count() counts the array's elements, so an empty array disables the command just as
        ' Nothing does.
        Return Me.ProfilePicture IsNot Nothing AndAlso Me.ProfilePicture.Count() > 0
    End Function

    ''' <summary>
    ''' Scale to width/height of _maxImageLength
    ''' Return image as byte
    ''' </summary>
    Private Function GetFileAsCroppedByte(Filename As String) As Byte()
        ' Returns Nothing for a missing file, a wrong extension, a null result from scaling, or
        ' any exception, which is logged.
        If Not File.Exists(Filename) Then
            Return Nothing
        End If

        ' Double-check for PNG or JPEG file format
        Try
            Using stream As FileStream = New FileStream(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Select Case Path.GetExtension(Filename).ToUpperInvariant
                    ' Checked again because the method takes any path, independent of the dialog's
                    ' earlier check.
                    Case ".PNG", ".JPG", ".JPEG"
                    ' proceed
                    Case Else
                        ' invalid file format
                        Return Nothing
                End Select

                ' Prepare picture for importing into model
                Dim originalImage As Image = Image.FromStream(stream)
                ' Scaling makes a new bitmap, so the decoded original can be disposed right after.
                Dim resizedCroppedImage = Me.ScaleAndCropImageToBitmap(originalImage)
                originalImage.Dispose()

                ' Handle invalid resizedCroppedImage
                If resizedCroppedImage Is Nothing Then
                    Return Nothing
                End If

                Dim memStream As MemoryStream = New MemoryStream()
                ' Always encoded as PNG, whatever the source format was.
                resizedCroppedImage.Save(memStream, System.Drawing.Imaging.ImageFormat.Png)
                Return memStream.ToArray()
            End Using
        Catch ex As Exception
            modUtil.LogEvent("Get File As Cropped Bytes Error:" & ex.Message)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the whole file into an array of exactly stream.Length bytes. The cropping code uses it
    ''' to load its temporary file back.
    ''' </summary>
    Private Function GetFileAsByte(Filename As String) As Byte()
        If File.Exists(Filename) Then
            Try
                Using stream As FileStream = New FileStream(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim BytesArray(stream.Length - 1) As Byte
                    stream.Read(BytesArray, 0, CType(stream.Length, Integer))
                    stream.Close()
                    Return BytesArray
                End Using
            Catch ex As Exception
                modUtil.LogEvent("Get File As Bytes Error:" & ex.Message)
            End Try
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Scales the shorter side to _maxImageLength and takes the centered square. For a 600x900
    ''' portrait, ratio = 2, so it is resized to 300x450; center = 225 and the crop starts at y =
    ''' 75. For a 1200x800 landscape, ratio ≈ 2.667, so it is resized to 450x300 and the crop starts
    ''' at x = 75. A square image takes the Else branch with a crop offset of 0.
    ''' </summary>
    Private Function ScaleAndCropImageToBitmap(original As Image) As Bitmap
        Try
            ' Some vars
            Dim ratio As Double
            Dim center As Integer

            ' Setup our ratio
            If original.Size.Width < original.Size.Height Then
                ' Dividing by the width makes the width exactly _maxImageLength and scales the
                ' height to keep the aspect ratio.
                ratio = original.Size.Width / _maxImageLength

                Dim resized = New Bitmap(original, New Size(_maxImageLength, Convert.ToInt32(original.Size.Height / ratio)))

                center = Convert.ToInt32(resized.Size.Height / 2)

                ' Create the crop rectangle
                Dim cropRect = New Rectangle(0, Convert.ToInt32((center - _maxImageLength / 2)), _maxImageLength, _maxImageLength)

                ' Create the return bitmap
                Dim retVal As Bitmap = New Bitmap(_maxImageLength, _maxImageLength)
                Dim f As String

                ' Create the actual bitmap object that uses the resized original and our crop rectangle
                Using drawn As Bitmap = retVal, g As Graphics = Graphics.FromImage(drawn)
                    ' Copies only the cropRect region of the resized image onto the full 300x300
                    ' target.
                    g.DrawImage(resized, New Rectangle(0, 0, _maxImageLength, _maxImageLength), cropRect, GraphicsUnit.Pixel)
                    resized.Dispose()
                    f = Path.GetTempPath() + "ltprofileimage.bmp"
                    ' The Using block disposes drawn, which is the first retVal object. Saving it
                    ' to a temp file and reading it back gives a new Bitmap that is still usable
                    ' after the block ends.
                    retVal.Save(f, System.Drawing.Imaging.ImageFormat.Png)
                    Using readBack As Image = ImageFromBytes(GetFileAsByte(f))
                        retVal = New Bitmap(readBack)
                    End Using

                    ' The temp file has a fixed name, so every call reuses and then deletes the
                    ' same path.
                    If IO.File.Exists(f) Then
                        IO.File.Delete(f)
                    End If

                    Return retVal
                End Using
            Else
                ' Here the height becomes _maxImageLength and the width is scaled. Square images
                ' also come here.
                ratio = original.Size.Height / _maxImageLength

                Dim resized = New Bitmap(original, New Size(Convert.ToInt32(original.Size.Width / ratio), _maxImageLength))

                center = Convert.ToInt32(resized.Size.Width / 2)

                ' Create the crop rectangle
                Dim cropRect = New Rectangle(Convert.ToInt32((center - _maxImageLength / 2)), 0, _maxImageLength, _maxImageLength)

                ' Create the return bitmap
                Dim retVal As Bitmap = New Bitmap(_maxImageLength, _maxImageLength)
                Dim f As String

                ' Create the actual bitmap object that uses the resized original and our crop rectangle
                Using drawn As Bitmap = retVal, g As Graphics = Graphics.FromImage(drawn)
                    g.DrawImage(resized, New Rectangle(0, 0, _maxImageLength, _maxImageLength), cropRect, GraphicsUnit.Pixel)
                    resized.Dispose()
                    f = Path.GetTempPath() + "ltprofileimage.bmp"
                    retVal.Save(f, System.Drawing.Imaging.ImageFormat.Png)
                    Using readBack As Image = ImageFromBytes(GetFileAsByte(f))
                        retVal = New Bitmap(readBack)
                    End Using

                    If IO.File.Exists(f) Then
                        IO.File.Delete(f)
                    End If

                    Return retVal
                End Using

            End If

        Catch ex As Exception
            ' On any failure the user sees a message box, and the method falls through to return
            ' Nothing.
            MessageBox.Show("Unable to Scale and Crop Image to Bitmap: " + ex.Message)
        End Try

        ' Returns null if it failed to do all of the above
        Return Nothing
    End Function

#End Region

#Region "Dialog Properties"

    Public ReadOnly Property Buttons As IxbeDor.Interfaces.IBindableCollection(Of IxbeDor.Services.WindowService.Interfaces.IDialogButton) Implements IxbeDor.Services.WindowService.Interfaces.IDialogButtonProvider.Buttons
        Get
            Return _buttons
        End Get
    End Property

    ''' <summary>
    ''' Reports False to the dialog host for its close control.
    ''' </summary>
    Public ReadOnly Property ShowClose As Boolean Implements IxbeDor.Services.WindowService.Interfaces.IDialogButtonProvider.ShowClose
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Initializers"

    Public Sub New(userId As Integer, dal As IControlCenterDAL, showObjectIds As Boolean, useLightTheme As Boolean, enableContextSwitching As Boolean, profilePicture As Byte(), autoLaunchCommandConsole As Boolean, restDal As IControlCenterDAL)

        _dal = dal
        _restDal = restDal
        _userId = userId

        ShowObjectIds = showObjectIds
        UseLightTheme = useLightTheme
        EnableContextSwitching = enableContextSwitching
        AutoLaunchCommandConsole = autoLaunchCommandConsole
        ' Assigned to the field directly, so no change notification is raised during construction.
        _profilePicture = profilePicture

        ' Only users with ManageConfiguration get the default-avatar check. For everyone else,
        ' avatar editing is turned off and IsDefaultAvatar stays False.
        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ManageConfiguration) Then
            If profilePicture IsNot Nothing Then
                Using stream As MemoryStream = New MemoryStream()
                    Using defaultAvatar As Image = My.Resources.Default_Avatar
                        defaultAvatar.Save(stream, System.Drawing.Imaging.ImageFormat.Bmp)
                    End Using
                    ' A byte-for-byte match with the BMP encoding of the built-in resource, the
                    ' same encoding the clear action stores.
                    If profilePicture.SequenceEqual(stream.ToArray()) Then
                        ' user is using default avater, disable delete button

                        _isDefaultAvatar = True
                    End If
                End Using
            End If
        Else
            ' User does not have access to change settings. Disable image settings
            _canChangeAvatar = False
        End If
    End Sub

#End Region

#Region "Dispose"

    Private disposedValue As Boolean

    ''' <summary>
    ''' The buttons are cleared only on an explicit dispose, and the picture bytes are released
    ''' either way.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.Buttons.Clear()
                _buttons = Nothing
            End If
            Me.ProfilePicture = Nothing
        End If

        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

#End Region
End Class
End Namespace
