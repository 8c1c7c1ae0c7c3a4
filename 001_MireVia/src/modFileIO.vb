''' <summary>
''' Helpers for the running process and for the entry assembly's embedded resources, plus two ways
''' of finding a file on disk. ExtractFile, GetImage, GetIcon and GetRStream all build the same
''' manifest resource name from the entry assembly's name and a relative path. That means one
''' resource is addressed the same way whether it is written to disk, loaded as a picture or icon,
''' or handed back as a raw stream. FindFile asks LibWrap.SearchPath for a path, while FindFilesLong
''' walks a directory tree itself. Failures are mostly caught and turned into False, Nothing, an
''' empty string or a placeholder rather than thrown.
''' </summary>
Module modFileIO
    Public Sub SetWorkingSet(lnMaxSize As IntPtr, lnMinSize As IntPtr)
        Try
            Dim MyProcess As Process
            MyProcess = System.Diagnostics.Process.GetCurrentProcess
            ' The maximum is assigned before the minimum; if either value is rejected, the
            ' exception is swallowed and the process keeps whatever limits it had, so callers get
            ' no signal that nothing changed.
            MyProcess.MaxWorkingSet = lnMaxSize
            MyProcess.MinWorkingSet = lnMinSize
            MyProcess.Dispose()
            MyProcess = Nothing
        Catch ex As Exception

        End Try
    End Sub

    '--------------------------------------------------------------------------------
    '   Here are several functions to use when extracting key information from 
    '   a full pathname such as the following: 
    '
    '       C:\Mydocuments\Salesdata\November\Totals.xls 
    '
    '   one of the most common requirements is to split the path up so you end up 
    '   with just the folder name, the file name and/or file extension.
    '--------------------------------------------------------------------------------

    Friend Function GetFileName(Path As String) As String
        '       "C:\Mydocuments\Salesdata\November\Totals.xls"     ->     "Totals.xls"
        Return IO.Path.GetFileName(Path)
    End Function

    ''' <summary>
    ''' Only the last extension is returned without its dot: "archive.tar.gz" gives "gz", and a name
    ''' with no extension gives an empty string.
    ''' </summary>
    Friend Function GetFileExtension(FileName As String) As String
        '       "Totals.xls"     ->     "xls"
        Return IO.Path.GetExtension(FileName).TrimStart("."c)
    End Function


    ''' <summary>
    ''' Returns True only when the resource was found and written. Returns False when the target
    ''' exists and OverWrite is False, when the resource is missing, or when any step throws, for
    ''' example because a subfolder in the target path does not exist.
    ''' </summary>
    Friend Function ExtractFile(FileName As String, Location As String, Optional OverWrite As Boolean = False) As Boolean
        Try
            ' The target path is Location plus FileName with leading dots removed, and environment
            ' variables are expanded, so Location may be "%temp%" and ".Images\Logo.png" lands in
            ' Location\Images\Logo.png.
            If System.IO.File.Exists(System.Environment.ExpandEnvironmentVariables(Location & "\" & FileName.TrimStart("."c))) Then
                If OverWrite Then
                    System.IO.File.Delete(System.Environment.ExpandEnvironmentVariables(Location & "\" & FileName.TrimStart("."c)))
                Else
                    ' Leaving here returns the Boolean default, False, and the existing file is
                    ' left as it is.
                    Exit Function
                End If
            End If
            ' The resource name is the assembly name, a dot unless FileName already starts with
            ' one, and FileName with both slash kinds turned into dots: for assembly "App",
            ' "Images\Logo.png" and ".Images/Logo.png" both give "App.Images.Logo.png".
            Dim rStream As System.IO.Stream = System.Reflection.Assembly.GetEntryAssembly().GetManifestResourceStream( _
                                      System.Reflection.Assembly.GetEntryAssembly().GetName().Name.ToString & _
                                      CStr(IIf(FileName.StartsWith("."), "", ".")) & FileName.Replace("\", ".").Replace("/", "."))
            If Not (rStream Is Nothing) Then
                'base on the stream created get filestream
                Dim oFile As New System.IO.FileStream(System.Environment.ExpandEnvironmentVariables(Location & "\" & FileName.TrimStart("."c)), System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
                'create a byte reader
                Dim rByte(0 To CInt(rStream.Length) - 1) As Byte
                'get the embedded resource stream with then byte reader
                Dim lLength As Integer
                ' The whole resource is buffered in memory in one read, so the written file has
                ' exactly rStream.Length bytes, and FileMode.Create replaced any older content.
                lLength = rStream.Read(rByte, 0, CInt(rStream.Length))
                oFile.Write(rByte, 0, rByte.Length)
                oFile.Close()
                rStream.Close()
                rStream = Nothing
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the same resource naming as ExtractFile. When the resource is missing, the result is a
    ''' blank 10 by 10 bitmap instead of Nothing, so callers can use the result without a null
    ''' check.
    ''' </summary>
    Friend Function GetImage(ImageName As String) As Image
        Dim rStream As System.IO.Stream = System.Reflection.Assembly.GetEntryAssembly().GetManifestResourceStream( _
                                      System.Reflection.Assembly.GetEntryAssembly().GetName().Name.ToString & _
                                      CStr(IIf(ImageName.StartsWith("."), "", ".")) & ImageName.Replace("\", ".").Replace("/", "."))
        If Not (rStream Is Nothing) Then
            ' The bitmap reads from its stream for its whole life, so it gets a copy that
            ' stays open and the resource stream can be closed.
            Dim ms As New System.IO.MemoryStream()
            rStream.CopyTo(ms)
            ms.Position = 0
            GetImage = New Bitmap(ms)
            rStream.Close()
            rStream = Nothing
        Else
            GetImage = New Bitmap(10, 10)
        End If
    End Function

    ''' <summary>
    ''' Unlike GetImage, a missing resource gives Nothing here, so callers must check the result.
    ''' </summary>
    Friend Function GetIcon(ImageName As String) As Icon
        GetIcon = Nothing
        Dim rStream As System.IO.Stream = System.Reflection.Assembly.GetEntryAssembly().GetManifestResourceStream( _
                                      System.Reflection.Assembly.GetEntryAssembly().GetName().Name.ToString & _
                                      CStr(IIf(ImageName.StartsWith("."), "", ".")) & ImageName.Replace("\", ".").Replace("/", "."))
        If Not (rStream Is Nothing) Then
            GetIcon = New Icon(rStream)
            rStream.Close()
            rStream = Nothing
        End If
    End Function

    ''' <summary>
    ''' The stream is returned open and the caller owns it and must close it; a missing resource
    ''' gives Nothing.
    ''' </summary>
    Friend Function GetRStream(ImageName As String) As System.IO.Stream
        Dim rStream As System.IO.Stream = System.Reflection.Assembly.GetEntryAssembly().GetManifestResourceStream( _
            System.Reflection.Assembly.GetEntryAssembly().GetName().Name.ToString & _
            CStr(IIf(ImageName.StartsWith("."), "", ".")) & ImageName.Replace("\", ".").Replace("/", "."))
        Return rStream

    End Function

    Public Function FindFile(ByVal Filename As String) As String
        ' Search the path for filename.
        Dim path As String = New String(" "c, 260)
        Try
            Dim length As Integer
            ' Assume the default path.
            Dim ptr As String = Nothing
            Dim extension As String = Nothing
            ' The buffer is 260 spaces long and its length is passed as the size; a nonzero return
            ' is taken as the number of valid characters at the start of the buffer, and Trim
            ' drops any padding left around them.
            length = LibWrap.SearchPath(ptr, Filename, extension, Len(path), path, 0)
            ' Extract the result.
            If length <> 0 Then
                FindFile = Trim(path.Substring(0, length))
            Else
                FindFile = ""
            End If
        Catch
            ' An exception gives Nothing, while a search that ran but found nothing gives an empty
            ' string, so callers can tell the two apart.
            Return Nothing
        End Try
        path = Nothing
    End Function


    ''' <summary>
    ''' Recursive search under dn for a file whose name matches filename, returning its full path,
    ''' or "" when there is no match. Within one folder the last matching file wins. A match found
    ''' in a subfolder replaces it, and the first subfolder that yields a match stops the scan of
    ''' the others. The 5 ms pause after each file and each subfolder makes large trees slow to
    ''' search.
    ''' </summary>
    Public Function FindFilesLong(ByVal dn As String, ByVal filename As String) As String
        Try
            Dim SearchResult As String
            Dim strArr() As String = IO.Directory.GetFiles(dn)
            Dim strArrfile As String
            Dim strArrFolder As String
            Dim directories() As String = IO.Directory.GetDirectories(dn)
            Dim foundPath As String = ""
            Dim Result As String
            For Each strArrfile In strArr
                If InStr(strArrfile, "\", CompareMethod.Binary) > 0 Then
                    ' Only the listed name is lowercased, so filename must already be lowercase to
                    ' match: "totals.xls" finds Totals.xls, but "Totals.xls" never matches
                    ' anything.
                    If strArrfile.Substring(strArrfile.LastIndexOf("\") + 1).ToLower = filename Then foundPath = strArrfile
                Else
                    If strArrfile.Substring(strArrfile.LastIndexOf(":") + 1).ToLower = filename Then foundPath = strArrfile
                End If
                Call Threading.Thread.Sleep(5)
            Next
            For Each strArrFolder In directories
                Result = FindFilesLong(strArrFolder, filename)
                ' A subfolder whose search threw returns Nothing, and in Visual Basic Nothing <>
                ' "" is False, so that subfolder is skipped and the scan goes on to the next one.
                If Result <> "" Then
                    foundPath = Result
                    Exit For
                End If
                Call Threading.Thread.Sleep(5)
            Next
            strArr = Nothing
            directories = Nothing
            SearchResult = foundPath
            Return SearchResult
        Catch
            ' An error while listing dn itself, such as a missing folder or denied access, gives
            ' Nothing for this level.
            Return Nothing
        End Try
    End Function

End Module
