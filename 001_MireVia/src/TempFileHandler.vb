''' <summary>
''' The console's temporary files live in %TEMP%\MireVia\&lt;version&gt;; CleanAll removes the
''' folders left by other versions.
''' </summary>
Public NotInheritable Class TempFileHandler
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property BaseFolder As String
        Get
            Return IO.Path.Combine(IO.Path.GetTempPath(), "MireVia")
        End Get
    End Property

    Public Shared ReadOnly Property VersionFolder As String
        Get
            Return IO.Path.Combine(BaseFolder, Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString())
        End Get
    End Property

    Public Shared Sub CleanAll()
        If Not IO.Directory.Exists(BaseFolder) Then Return
        For Each folder As String In IO.Directory.GetDirectories(BaseFolder)
            If String.Equals(folder.TrimEnd(IO.Path.DirectorySeparatorChar), VersionFolder, StringComparison.OrdinalIgnoreCase) Then Continue For
            Try
                IO.Directory.Delete(folder, True)
            Catch ex As Exception
                LogEvent("Unable to remove the temporary folder " & folder & ": " & ex.Message)
            End Try
        Next
    End Sub
End Class
