' Windows Forms control for choosing or uploading one user's profile picture from the file library
' table. Loading fills the combo box with each readable UserProfileImage blob as a bitmap, then
' selects the entry matching the user's ImageId. Choosing an entry writes its id to the user row
' and shows the bitmap. Uploading inserts a row tagged with a fresh GUID, reloads the list and
' selects that row. Without EditUserImage both inputs are disabled.
Imports System.IO
Imports EvvaLinCommon.PermissionsManager
Imports System.Drawing

Public Class UserPicturesControl
	Private ObjDb As db
	''' <summary>
	''' Stays -1 unless the constructor sets it; it is the UserId in both the lookup and the update.
	''' </summary>
	Private _userId As Integer = -1
	''' <summary>
	''' Set by SaveImageToDb and read by SelectUploadedImage to find the inserted row.
	''' </summary>
	Private _lastSavedGuid As String = Nothing
	Public Sub New(argId As Integer)
		InitializeComponent()
		_userId = argId
	End Sub
	Protected Overrides Sub OnLoad(e As EventArgs)
		MyBase.OnLoad(e)
		Try
			' ObjDb must be set before either load, and the list must be filled before
			' LoadUserImage can match an id.
			ObjDb = modMain.objdbfrm
			LoadUserImageBox()
			LoadUserImage()
			'disable create if they dont have the permission
			If (Not modMain.g_Permissions.SystemAccess(UserPermissions.EditUserImage)) Then
				UploadButton.Enabled = False
				UserImageComboBox.Enabled = False
			End If

		Catch ex As Exception
			MessageBox.Show("Error loading userpictures control")
			modUtil.LogEvent("Error loading userpictures")
		End Try
	End Sub


	Private Sub LoadUserImageBox()
		Dim strSQL As String
		Dim dsImages2 As DataSet
		' Detached so clearing and refilling the list write no ImageId; it is reattached even if
		' the query fails.
		RemoveHandler UserImageComboBox.SelectedIndexChanged, AddressOf UserImageComboBox_SelectedIndexChanged
		' Cleared before the old bitmaps are disposed, so the picture box never holds a disposed
		' one.
		UserImagePictureBox.Image = Nothing
		For Each oldItem As UserImage In UserImageComboBox.Items
			If oldItem.Image IsNot Nothing Then oldItem.Image.Dispose()
		Next
		UserImageComboBox.Items.Clear()
		' The placeholder has Id 0, so choosing it stores ImageId 0, and a user whose ImageId is 0
		' shows it selected.
		UserImageComboBox.Items.Add(New UserImage() With {.Id = 0, .FileName = "--None Selected--", .Image = Nothing})
		Try
			strSQL = "SELECT `FileName`,`FileId`,`FileData` FROM `filelibrary` WHERE `FileType` LIKE 'UserProfileImage'"
			dsImages2 = ObjDb.ExecuteDataTable(strSQL)
			Using dsImages2
				If dsImages2 IsNot Nothing AndAlso dsImages2.Tables.Count > 0 Then
					For Each dr As DataRow In dsImages2.Tables(0).Rows
						' A FileData blob that is not a readable image is skipped, and the rows after
						' it are still added.
						Try
							UserImageComboBox.Items.Add(New UserImage() With {.Id = CInt(dr("FileId")), .FileName = Path.GetFileName(dr("FileName").ToString()), .Image = New Bitmap(New System.IO.MemoryStream(CType(dr("FileData"), Byte())))})
						Catch imgEx As Exception
							modUtil.LogEvent("Error loading user image")
						End Try
					Next
				End If
			End Using
		Catch ex As Exception
			MessageBox.Show("Error loading user images")
		End Try
		AddHandler UserImageComboBox.SelectedIndexChanged, AddressOf UserImageComboBox_SelectedIndexChanged
	End Sub
	Private Sub LoadUserImage()
		Dim currentPic As Integer
		Try
			currentPic = -1
			Using ds As DataSet = ObjDb.ExecuteDataTable("SELECT ImageId FROM users WHERE UserId=" & _userId)
				If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
					' With no user row currentPic stays -1, which no item has, so nothing is
					' selected.
					currentPic = CInt(ds.Tables(0).Rows(0)(0))
				End If
			End Using
			For Each listedImage As UserImage In UserImageComboBox.Items
				If listedImage.Id = currentPic Then
					' The handler is attached again, so this fires it: the bitmap is shown and the
					' same ImageId is written back.
					UserImageComboBox.SelectedItem = listedImage
					Return
				End If
			Next

		Catch ex As Exception
			MessageBox.Show("Error Loading user image")
		End Try
	End Sub
	Private Sub UploadButton_Click(sender As Object, e As EventArgs) Handles UploadButton.Click
		Using ofd As New OpenFileDialog()
			ofd.Filter = "(*.png;*.jpg)|*.png;*.jpg;*.jpeg;"
			If ofd.ShowDialog() = DialogResult.OK Then
				SaveImageToDb(ofd.SafeFileName, ofd.FileName)
				MessageBox.Show("Image Saved")
				LoadUserImageBox()
				' Selecting the new row fires the handler, making the upload the user's image when
				' the permission allows.
				SelectUploadedImage()
			End If
		End Using
	End Sub
	Private Sub SelectUploadedImage()
		Using ds As DataSet = ObjDb.ParameterizedQuery(CreateParameterizedQuery("SELECT `FileId` FROM `filelibrary` WHERE `GUID`=@guid", New List(Of EvvaLin.Interfaces.IQueryParameter) From {New EvvaLin.Interfaces.QueryParameter("@guid", _lastSavedGuid)}))
			If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
				Dim newId As Integer = CInt(ds.Tables(0).Rows(0)(0))
				For Each item As UserImage In UserImageComboBox.Items
					If item.Id = newId Then
						UserImageComboBox.SelectedItem = item
						Return
					End If
				Next
			End If
		End Using
	End Sub
	Private Sub UserImageComboBox_SelectedIndexChanged(sender As Object, e As EventArgs)
		Dim selectedImage As UserImage = DirectCast(UserImageComboBox.SelectedItem, UserImage)
		UpdateUserImage(_userId, selectedImage.Id)
		UserImagePictureBox.Image = selectedImage.Image
	End Sub
	Private Sub SaveImageToDb(argFileName As String, argPath As String)
		_lastSavedGuid = System.Guid.NewGuid().ToString()
		' The file bytes go in as the ?img parameter; the name and GUID are formatted into the SQL
		' text.
		ObjDb.CommandExecute(String.Format("INSERT INTO `FileLibrary`(`FileName`,`FileType`,`FileData`, `GUID`) VALUES('{0}','UserProfileImage',?img, '{1}')", StringUtilities.CheckString(argFileName, ""), _lastSavedGuid), "?img", modTicket.GetFileasByte(argPath))
	End Sub
	Private Sub UpdateUserImage(argUserId As Integer, argFileId As Integer)
		' Without the permission nothing is written, though the caller still shows the chosen
		' bitmap.
		If (Not modMain.g_Permissions.SystemAccess(UserPermissions.EditUserImage)) Then Return
		ObjDb.Execute(String.Format("UPDATE users SET ImageId={0} WHERE UserId={1}", argFileId, argUserId))
	End Sub

	Private Class UserImage
		Public Property Id As Integer
		Public Property Image As Bitmap
		Public Property FileName As String
		Public Overrides Function ToString() As String
			Return FileName
		End Function
	End Class
End Class
