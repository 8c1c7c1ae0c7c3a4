' Builds a DataTable of MIB nodes by parsing .mib files with the IPWorks SNMP Mibbrowser
' component. Its OnMibNode event adds one row per node, and its OnError event adds a message to a
' running error string. The folder constructor loads at once; when cache loading is on and the XML
' cache file exists in that folder, the table comes from the serialized DataSet and no parsing is
' done. Freshly parsed results can be written back to that cache. SortMibTable numbers rows
' depth-first by parent OID and re-adds them in that order.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports nsoftware.IPWorksSSNMP
Public Class clsMibLibrary

    Private Const CacheFileName As String = "MibCacheDataSet.xml"

    Private _dtMIBTable As DataTable = Nothing
    ''' <summary>
    ''' Maps the numeric NodeAccess code reported by the parser to display text; codes 0 to 6 are
    ''' the only keys.
    ''' </summary>
    Private _dictAccessTypeList As Dictionary(Of Integer, String)
    Private _strDefaultMIBFolderPath As String = String.Empty

    ''' <summary>
    ''' Only ever appended to, never reset, so each load method returns earlier errors as well as
    ''' its own.
    ''' </summary>
    Private _strErrorString As String = String.Empty
    Public ReadOnly Property ErrorString As String
        Get
            ErrorString = _strErrorString
        End Get
    End Property
    Private _boolLoadCache As Boolean = False
    Private _boolSaveCache As Boolean = False
    ''' <summary>
    ''' Set before each LoadMib call so both the OnError handler and the outer Catch blocks can name
    ''' the file that failed.
    ''' </summary>
    Private _currentMIBFileBeingLoaded As String


    Public ReadOnly Property MIBDataTable As DataTable
        Get
            MIBDataTable = _dtMIBTable
        End Get
    End Property

    ''' <summary>
    ''' Leaves the folder path empty and loads nothing; the caller must call a load method
    ''' afterwards.
    ''' </summary>
    Public Sub New()
        InitDataTables()
    End Sub

    ''' <summary>
    ''' Loads immediately, so cache flags must be passed here; both default to True.
    ''' </summary>
    Public Sub New(argMIBFolderPath As String, Optional argLoadCache As Boolean = True, Optional argSaveCache As Boolean = True)
        _strDefaultMIBFolderPath = argMIBFolderPath
        _boolLoadCache = argLoadCache
        _boolSaveCache = argSaveCache
        InitDataTables()
        LoadMIBDefaultFolder()
    End Sub

    ''' <summary>
    ''' Safe to call again: the dictionary is recreated, so the Add calls don't hit duplicate keys,
    ''' and an existing table is emptied and rebuilt in place.
    ''' </summary>
    Public Sub InitDataTables()
        _dictAccessTypeList = New Dictionary(Of Integer, String)
        _dictAccessTypeList.Add(0, "Unknown")
        _dictAccessTypeList.Add(1, "No Access")
        _dictAccessTypeList.Add(2, "Read Only")
        _dictAccessTypeList.Add(3, "Read/Create")
        _dictAccessTypeList.Add(4, "Read/Write")
        _dictAccessTypeList.Add(5, "Write Only")
        _dictAccessTypeList.Add(6, "For Notify")

        If _dtMIBTable Is Nothing Then
            _dtMIBTable = New DataTable("MIBTable")
        Else
            'clear old data
            _dtMIBTable.Clear()
            _dtMIBTable.Columns.Clear()
        End If

        ' Column order must match the 14-value ItemArray built in Mibbrowser_OnMibNode; NodeSort,
        ' the 15th column, stays empty until SortMibTable fills it.
        _dtMIBTable.Columns.Add("NodeParentOid", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeOid", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeSubID", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeLabel", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeSyntax", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeSyntaxString", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeType", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeTypeString", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeAccess", System.Type.GetType("System.Int32"))
        _dtMIBTable.Columns.Add("NodeAccessString", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeIndex", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeModuleName", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeFileName", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeDescription", System.Type.GetType("System.String"))
        _dtMIBTable.Columns.Add("NodeSort", System.Type.GetType("System.Int32"))

    End Sub

    Public Function LoadMIBDefaultFolder() As String
        Dim mibCacheFilePath As String = _strDefaultMIBFolderPath & "\" & CacheFileName
        Try
            If _boolLoadCache Then
                If System.IO.File.Exists(mibCacheFilePath) Then 'load from cache file
                    Try
                        Dim cacheDataSet As DataSet
                        Dim serializer As New XmlSerializer(GetType(DataSet))
                        Using fs As New FileStream(mibCacheFilePath, FileMode.Open)
                            cacheDataSet = DirectCast(serializer.Deserialize(fs), DataSet)
                        End Using
                        ' A cache with tables replaces the table object, so a reference taken
                        ' earlier from MIBDataTable no longer sees the loaded rows; the early
                        ' Return also skips parsing and re-saving.
                        If cacheDataSet.Tables.Count > 0 Then
                            _dtMIBTable = cacheDataSet.Tables(0)
                            Return _strErrorString
                        End If
                    Catch ex As Exception
                        ' A read failure is only logged and execution falls through to parsing the
                        ' folder.
                        modUtil.LogEvent("Error reading mib cache file:" & ex.Message)
                    End Try
                Else
                    modUtil.LogEvent($"MIB Cache file not found at {mibCacheFilePath}. This is either because path is not available or cache file has not been created yet.")
                End If
            End If
            'Load mib files from default mib folder, if no cache file is found
            Using parser = New Mibbrowser
                AddHandler parser.OnMibNode, AddressOf Mibbrowser_OnMibNode
                AddHandler parser.OnError, AddressOf Mibbrowser_OnError

                Dim dirInfo As New DirectoryInfo(_strDefaultMIBFolderPath)
                ' Only files directly in the folder matching *.mib are read; a missing folder
                ' throws and is reported by the outer Catch.
                Dim mibFiles As FileInfo() = dirInfo.GetFiles("*.mib")
                For Each mibFile In mibFiles
                    _currentMIBFileBeingLoaded = mibFile.FullName
                    parser.LoadMib(mibFile.FullName)
                Next
                ' Called once, after every file has been loaded, rather than once per file.
                parser.ListSuccessors()
            End Using
            If _boolSaveCache Then
                Try
                    Dim cacheDataSet As New DataSet("MibCacheDataSet")
                    Dim serializer As New XmlSerializer(GetType(DataSet))
                    ' The live table itself is stored, so the cache holds every row currently in
                    ' it, including rows from earlier loads.
                    cacheDataSet.Tables.Add(_dtMIBTable)
                    ' FileMode.Create overwrites any existing cache file.
                    Using w As New FileStream(mibCacheFilePath, FileMode.Create)
                        serializer.Serialize(w, cacheDataSet)
                    End Using
                Catch ex As Exception
                    modUtil.LogEvent("Error writing mib cache file:" & ex.Message)
                End Try
            End If
        Catch ex As Exception
            ' The inner exception's message is preferred when one exists, followed by the last
            ' file that was being loaded.
            _strErrorString &= If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message) & " File: " & _currentMIBFileBeingLoaded
        End Try
        Return _strErrorString
    End Function


    ''' <summary>
    ''' Shows a file dialog, so it needs a UI thread. New rows are appended to the existing table
    ''' without clearing, and the result is not saved to the cache. If the dialog is cancelled, the
    ''' error string is returned unchanged.
    ''' </summary>
    Public Function LoadMIBsFromCustomLocation() As String
        Try
            Using parser = New Mibbrowser
                AddHandler parser.OnMibNode, AddressOf Mibbrowser_OnMibNode
                AddHandler parser.OnError, AddressOf Mibbrowser_OnError


                Dim openFD As New OpenFileDialog
                openFD.Multiselect = True
                openFD.InitialDirectory = _strDefaultMIBFolderPath

                If openFD.ShowDialog = DialogResult.OK Then
                    For Each MIBFilePath In openFD.FileNames
                        _currentMIBFileBeingLoaded = MIBFilePath
                        parser.LoadMib(MIBFilePath)
                    Next
                    parser.ListSuccessors()
                End If
            End Using
        Catch ex As Exception
            _strErrorString &= If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message) & " File: " & _currentMIBFileBeingLoaded
        End Try
        Return _strErrorString
    End Function

    ''' <summary>
    ''' Removes the rows but keeps the columns, so later loads can add rows again.
    ''' </summary>
    Public Sub ClearMIBTable()
        _dtMIBTable.Rows.Clear()
    End Sub

    ''' <summary>
    ''' The root "1" gets sort value 1 and its descendants are numbered depth-first from 2. For rows
    ''' 1, 1.3, 1.3.6 and 1.2, the values are 1.2=2, 1.3=3, 1.3.6=4.
    ''' </summary>
    Public Sub SortMibTable()
        For Each r As DataRow In _dtMIBTable.Rows
            If r.Item("NodeOid").ToString = "1" Then
                r.BeginEdit()
                r.Item("NodeSort") = 1
                r.EndEdit()
                Exit For
            End If
        Next

        SortMIBTableRowsRecursively(2, "1")
        ' The copy is sorted through a DataView and the rows are then re-added, so the original
        ' table object stays the one MIBDataTable exposes.
        Dim tmpSortedTable As DataTable = _dtMIBTable.Copy
        Dim dv As DataView = tmpSortedTable.DefaultView
        dv.Sort = "NodeSort"
        tmpSortedTable = dv.ToTable

        _dtMIBTable.Clear()
        For Each r As DataRow In tmpSortedTable.Rows
            _dtMIBTable.Rows.Add(r.ItemArray)
        Next

        tmpSortedTable.Dispose()
        dv.Dispose()

    End Sub


    ''' <summary>
    ''' Returns the next unused sort value, so numbering of later siblings continues after the whole
    ''' subtree. Each call scans every row.
    ''' </summary>
    Private Function SortMIBTableRowsRecursively(argCurrentSortValue As Integer, argCurrentOID As String) As Integer
        Dim currentSortValue As Integer = argCurrentSortValue
        Dim tmpDict As New Dictionary(Of Integer, DataRow)
        Dim tmpSortList As New List(Of Integer)

        'Parse Rows With parent oid = argCurrentOID; save in tmp dict and sort list
        For Each r As DataRow In _dtMIBTable.Rows
            If r.Item("NodeParentOid").ToString = argCurrentOID Then
                ' A repeated sub-ID under one parent, such as a module loaded twice, makes Add
                ' throw; a non-numeric NodeSubID makes CType throw.
                tmpDict.Add(CType(r.Item("NodeSubID"), Integer), r)
                tmpSortList.Add(CType(r.Item("NodeSubID"), Integer))
            End If
        Next

        'Sort List
        tmpSortList.Sort()
        'Read sorted index, retrieve from dict and update in main table

        For Each childIndex As Integer In tmpSortList
            Dim r As DataRow = Nothing
            tmpDict.TryGetValue(childIndex, r)
            If r IsNot Nothing Then
                r.BeginEdit()
                r.Item("NodeSort") = currentSortValue
                r.EndEdit()

                ' In the trace above, the call for "1.3" gets 4, gives 1.3.6 the value 4, and
                ' returns 5.
                currentSortValue = SortMIBTableRowsRecursively(currentSortValue + 1, r.Item("NodeOid").ToString)
            End If
        Next

        Return currentSortValue

    End Function

    Private Sub Mibbrowser_OnMibNode(sender As Object, e As MibbrowserMibNodeEventArgs)
        ' The sub-ID is the text after the last dot, and the parent is the text before it: "1.3.6"
        ' gives sub-ID "6" and parent "1.3". OIDs shorter than 3 characters, such as "1", are
        ' taken whole and get an empty parent.
        Dim strSubId As String = If(e.NodeOid.Length < 3, e.NodeOid, e.NodeOid.Substring(e.NodeOid.LastIndexOf("."c) + 1))
        Dim strAccessType As String = Nothing
        ' An access code outside the dictionary leaves strAccessType as Nothing.
        _dictAccessTypeList.TryGetValue(e.NodeAccess, strAccessType)
        Dim strParentOid As String = String.Empty
        If e.NodeOid.Length > 2 Then strParentOid = e.NodeOid.Substring(0, e.NodeOid.LastIndexOf("."c))

        Dim newRow As DataRow = _dtMIBTable.NewRow()
        newRow.ItemArray = {strParentOid, e.NodeOid, strSubId, e.NodeLabel,
                            e.NodeSyntax.ToString, e.NodeSyntaxString, e.NodeType.ToString, e.NodeTypeString, e.NodeAccess, strAccessType, e.NodeIndex, e.NodeModuleName, e.NodeFileName, e.NodeDescription}

        _dtMIBTable.Rows.Add(newRow)
    End Sub

    Private Sub Mibbrowser_OnError(sender As Object, e As MibbrowserErrorEventArgs)
        ' Each new message is placed before the earlier ones, so the newest error comes first.
        _strErrorString = $"Error loading file: {_currentMIBFileBeingLoaded} Error: {e.ErrorCode.ToString} - {e.Description}" & ": " & _strErrorString & " "
    End Sub
End Class
