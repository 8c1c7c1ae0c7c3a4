Option Explicit On
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Xml
Imports MireVia.modDBaseHelper

Module modExpansion

    Private m_ReplacementID As String = ""
    Private m_ReplaceAll As Boolean = False
    Private _scriptFolderDictionary As New Dictionary(Of Integer, FolderData)
    Private _scriptGuidDictionary As New Dictionary(Of Long, String)

    ''' <summary>
    ''' Creates a new expansion for the file, finding the type from the table name
    ''' </summary>
    Friend Function newExpansion(filename As String, table As String) As _Expansion
        Return newExpansion(filename, findExpansionType(table))
    End Function

    ''' <summary>
    ''' Creates a new expansion for the file with the given type
    ''' </summary>
    Friend Function newExpansion(filename As String, type As _ExpansionType) As _Expansion
        Return New _Expansion With {.Filename = filename, .Type = type, .Extra = New ArrayList, .Data = New XmlDocument}
    End Function

    '**********************************************************************
    ' Function: findExpansionType
    ' Summary: Searches for the expansion type based upon the table name.
    ' ------------------------------------------------------------------------
    ' Parameters:
    '   Tablename - Supplied table name to search for.
    ' ------------------------------------------------------------------------
    ' Returns:
    '   The matching expansion type, Script if none matches
    '**********************************************************************
    Friend Function findExpansionType(tablename As String) As _ExpansionType
        Try
            Return CType([Enum].Parse(GetType(_ExpansionType), tablename, True), _ExpansionType)
        Catch ex As Exception
            'only searching for certain tablenames, default back to script
            Return _ExpansionType.Script
        End Try
    End Function

    ' ****************************************************************************
    ' <summary>
    '   This function will get the the expansion if the file is of the
    '   specified type, if not it will return an expansion with a filename of
    '   "ERROR".
    ' </summary>
    ' <param name="filename">The expansion file</param>
    ' ****************************************************************************
    Friend Function getExpansion(filename As String) As _Expansion
        Dim strReturn As New _Expansion
        Try
            'set the filename to error initially
            strReturn.Filename = "ERROR"

            'build the extra arraylist and the data xml document
            strReturn.Extra = New ArrayList
            strReturn.Data = New XmlDocument

            'load the expansion
            If File.Exists(Environment.ExpandEnvironmentVariables(filename)) Then
                strReturn.Data.Load(Environment.ExpandEnvironmentVariables(filename))
            End If

            'check the version of the expansion, a newer expansion is only loaded if the user agrees
            If strReturn.Data("EvvaLin_Expansion") IsNot Nothing Then
                If strReturn.Data("EvvaLin_Expansion").Attributes("Version") IsNot Nothing Then
                    If CDbl(strReturn.Data("EvvaLin_Expansion").Attributes("Version").InnerText) > CDbl(Assembly.GetExecutingAssembly().GetName().Version.Major & "." & Assembly.GetExecutingAssembly().GetName().Version.Minor) Then
                        If MsgBox("The script was made from a newer version of EvvaLin. It may work, but could implement new functions that are not available in this version of EvvaLin. Do you want to proceed?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                            Return strReturn
                        End If
                    End If

                    'set the filename and type, name in case we want to increment the name on collisions
                    strReturn.Filename = filename
                    strReturn.Name = strReturn.Data("EvvaLin_Expansion").GetAttribute("Name")
                    strReturn.Type = CType([Enum].Parse(GetType(_ExpansionType), strReturn.Data("EvvaLin_Expansion").GetAttribute("Type")), _ExpansionType)
                End If
            End If
        Catch
            Return strReturn
        End Try

        Return strReturn
    End Function

    ' ****************************************************************************
    ' <summary>
    '   This function will create the main file for the expansion, building the
    '   required data using an XmlWriter.
    ' </summary>
    ' ****************************************************************************
    ''' <summary>
    ''' Builds the expansion
    ''' </summary>
    ''' <param name="expansion">The expansion to build</param>
    ''' <param name="csv_IDs">CSV string of the IDs to build in the expansion</param>
    ''' <remarks></remarks>
    Friend Sub buildExpansion(ByRef expansion As _Expansion, csv_IDs As String)
        Cursor.Current = Cursors.WaitCursor

        'local instance variables
        Dim expansionTypeName As String = [Enum].GetName(GetType(_ExpansionType), expansion.Type)

        'create the xml write to do all the work for us
        Dim writerSettings As New XmlWriterSettings()
        With writerSettings
            .Encoding = Encoding.UTF8
            .NewLineOnAttributes = True
            .CloseOutput = False
            .Indent = True
            .IndentChars = vbTab
            .OmitXmlDeclaration = True
        End With


        Dim writer As XmlWriter = XmlWriter.Create(expansion.Filename, writerSettings)
        With writer
            .WriteStartDocument(True)
            .WriteStartElement("EvvaLin_Expansion")
            .WriteStartAttribute("Version")
            .WriteValue(Assembly.GetExecutingAssembly().GetName().Version.Major & "." & Assembly.GetExecutingAssembly().GetName().Version.Minor)
            .WriteEndAttribute()
            .WriteStartAttribute("Name")
            .WriteValue(expansion.Name)
            .WriteEndAttribute()
            .WriteStartAttribute("Type")
            .WriteValue([Enum].GetName(GetType(_ExpansionType), expansion.Type))
            .WriteEndAttribute()
        End With

        'add a trailing comma to the end of the string
        If Not csv_IDs.Contains(",") Then
            csv_IDs &= ","
        End If

        'split the string
        Dim arr_IDs As [String]() = csv_IDs.Split(","c)

        Dim foundIDs As New ArrayList
        Dim i As Integer
        For Each [strID] As String In arr_IDs
            'only build the ID if it is valid
            If [strID].Length > 0 Then
                'ID is valid, send the rest of the build sub expansion for that ID
                Select Case expansion.Type
                    Case _ExpansionType.CustomCommand
                        buildCustomCommandExp([strID], writer)
                    Case _ExpansionType.CustomMenu
                        buildCustomMenuExp([strID], writer)
                    Case _ExpansionType.Group
                        buildGroupExp([strID], writer, foundIDs)
                    Case _ExpansionType.Monitor
                        buildMonitorExp([strID], writer, foundIDs)
                    Case _ExpansionType.Script
                        buildScriptExp([strID], writer, foundIDs)
                    Case _ExpansionType.Tool
                        buildToolExp([strID], writer)
                    Case _ExpansionType.Client
                        buildClientExp([strID], writer, foundIDs)
                    Case _ExpansionType.Contact
                        buildContactExp([strID], writer, foundIDs)
                    Case _ExpansionType.Search
                        buildSearchExp([strID], writer, foundIDs)
                    Case _ExpansionType.PackedScript
                        buildPackedScriptExp([strID], writer, foundIDs)
                End Select
            End If
            i += 1
            System.Threading.Thread.Sleep(1)
        Next
        i = 0

        foundIDs.Clear()
        foundIDs = Nothing

        With writer
            .WriteEndElement()
            .WriteEndDocument()
            .Close()
        End With

        arr_IDs = Nothing
        writerSettings = Nothing
        writer = Nothing
        expansionTypeName = Nothing

        Cursor.Current = Cursors.Default


    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will build the specified packed script to the expansion.
    '   The expansion will include the steps, extra datafields, and any tools
    '   called from those steps.  All data is handled within the XmlWriter that
    '   is passed in, none is added directly from this sub.
    ' </summary>
    ' <param name="scriptID">The ScriptID to be added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' <param name="foundIDs">ArrayList to store the foundIDs in to prevent duplication</param>
    ' ****************************************************************************
    Friend Sub buildPackedScriptExp(scriptID As String, xw As XmlWriter, ByRef foundIDs As ArrayList)

        'check the script ID
        If scriptID.Length = 0 OrElse scriptID = "0" Then
            Exit Sub
        End If

        'check to see if the script ID is already in the foundstrIDs, if so, exit the Sub
        If foundIDs.Contains("packedscr" & scriptID) Then
            Exit Sub
        End If

        'add the script to the found foundstrIDs
        foundIDs.Add("packedscr" & scriptID)

        'check the validity of the ScriptID
        Dim scriptIDdb As String = objdbfrm.GetValue("select ScriptID from lt_scripts where ScriptID='" & scriptID & "'", "0")
        If scriptIDdb = "0" Then
            Exit Sub
        End If

        'start the PackedScript node
        xw.WriteStartElement("PackedScript")

        'add the main data
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select ScriptId,FolderId,ScriptName," _
                        & "ScriptNotes,Permission,EditPermission,ComputerScript,LocationScript,MaintenanceScript," _
                        & "FunctionScript,convert(LicenseData using Latin1) as LicenseData,convert(ScriptData using Latin1) as ScriptData," _
                        & "ScriptVersion,ScriptGuid,ScriptFlags,Parameters from lt_scripts where ScriptID='" & scriptID & "'")
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            xw.WriteEndElement()
            Exit Sub
        End If

        Dim c As clsPackedScript
        Dim foundextradataIDs As Hashtable

        'si we know the script exists we can create the variables
        c = New clsPackedScript
        foundextradataIDs = New Hashtable

        Dim returnedds As DataSet = objdbfrm.ExecuteDataTable("select * from lt_scripts where ScriptID='" & scriptID & "'")
        c.LoadFromDataRow(returnedds.Tables(0).Rows(0))
        returnedds.Dispose()
        returnedds = Nothing

        'get the guid from the text fileds and update guids in the event any changes
        Dim script_param_value As String

        'loop though scriptsteps not for xml but to change references to guides
        Dim scount As Integer = 0
        Dim RowFunctionid As Integer
        Dim currentRow As DataRow

        For Each currentRow In c.GetScriptStepTable.Rows

            'check to see if this step uses files
            RowFunctionid = CInt(currentRow.Item("FunctionId"))

            'by function id resolve ids back to guids
            Select Case RowFunctionid

                Case 95, 103, 80 '' ExtradataFields
                    'get the extra filed id
                    script_param_value = currentRow.Item("Param1").ToString

                    'update the flag
                    If IsNumeric(script_param_value) OrElse script_param_value.Length < 20 Then
                        script_param_value = objdbfrm.GetValue("select LtGuid from extrafield where ID='" & script_param_value & "'", "-1")
                    End If

                    'write the data back to the packedscript object
                    c._sciptDataSet.Tables("ScriptSteps").Rows(scount).Item("Param1") = script_param_value
                Case 17, 92 'Run Script
                    'get the script id
                    script_param_value = currentRow.Item("Param1").ToString

                    'update the flag
                    If IsNumeric(script_param_value) OrElse script_param_value.Length < 20 Then
                        script_param_value = objdbfrm.GetValue("select ScriptGuid from Lt_Scripts where ScriptId='" & script_param_value & "'", "-1")
                    End If

                    'write the data back to the packedscript object
                    c._sciptDataSet.Tables("ScriptSteps").Rows(scount).Item("Param1") = script_param_value

                Case 146 'Run Script From Group
                    'get the script id
                    script_param_value = currentRow.Item("Param2").ToString

                    'update the flag
                    If IsNumeric(script_param_value) OrElse (script_param_value.Length < 20) Then
                        script_param_value = objdbfrm.GetValue("select ScriptGuid from Lt_Scripts where ScriptId='" & script_param_value & "'", "-1")
                    End If

                    'write the data back to the packedscript object
                    c._sciptDataSet.Tables("ScriptSteps").Rows(scount).Item("Param2") = script_param_value
                Case 185 'Run New Script Builder Script
                    'get the script id
                    script_param_value = currentRow.Item("Param4").ToString

                    'update the flag
                    If IsNumeric(script_param_value) OrElse (script_param_value.Length < 20) Then
                        script_param_value = objdbfrm.GetValue("select ScriptGuid from Lt_Scripts where ScriptId='" & script_param_value & "'", "-1")
                    End If

                    'write the data back to the packedscript object
                    c._sciptDataSet.Tables("ScriptSteps").Rows(scount).Item("Param4") = script_param_value


            End Select

            scount += 1
        Next

        'update the script date in the DS to the packed script data
        ds.Tables(0).Rows(0).Item("ScriptData") = c.BuildLtScriptsStepsColumn
        dsToXML(ds, xw)

        'loop though scriptsteps looking for steps that reference other items so we can add them to the XML
        For Each currentRow In c.GetScriptStepTable.Rows
            'Function 80, 95, 103 add the ExtraDataFields
            'Function 68, 69 (start program) add the tool
            'Function 28 (addfile), 200 (copy to LT) add the file
            'Function 17, 92, 146, 185 add the called script

            'check to see if this step uses files
            RowFunctionid = CInt(currentRow.Item("FunctionId"))

            'by function id resolve guids back to ids
            Select Case RowFunctionid

                Case 95, 103, 80 '' ExtradataFields
                    'get the extra filed id
                    script_param_value = currentRow.Item("Param1").ToString

                    'update the flag
                    If script_param_value.Length > 20 Then
                        script_param_value = objdbfrm.GetValue("select ID from extrafield where LtGuid='" & script_param_value & "'", "-1")
                    End If

                    'build the extra data field once
                    If foundextradataIDs.Contains(script_param_value) Then
                        Continue For
                    End If
                    foundextradataIDs.Add(script_param_value, New Object)

                    'Added the extra data if it does not already exist
                    If objdbfrm.GetValue("select ID from extrafield where ID='" & script_param_value & "'", "").Length > 0 Then
                        xw.WriteStartElement("ExtraDataField")
                        Dim ds_foundextrainfo As DataSet = objdbfrm.ExecuteDataTable("select * from extrafield where ID='" & script_param_value & "'")
                        dsToXML(ds_foundextrainfo, xw)
                        xw.WriteEndElement()
                    End If

                Case 68, 69 'Start Programm,  Start Programm Hidden
                    'Get the toolID
                    script_param_value = currentRow.Item("Param2").ToString

                    'build the tool
                    writeTool(script_param_value, xw)
                    System.Threading.Thread.Sleep(1)


                Case 28, 200 'addfile copy to lt
                    'Get the filename
                    script_param_value = currentRow.Item("Param1").ToString
                    If IO.File.Exists(Environment.ExpandEnvironmentVariables(objConfig.Main("ElnoLin").ToString & "\Transfer\" & script_param_value)) Then
                        writeFileToXML(objConfig.Main("ElnoLin").ToString & "\Transfer\" & script_param_value, xw)
                    End If
                    System.Threading.Thread.Sleep(1)

                Case 17, 92 '  Run Script
                    script_param_value = currentRow.Item("Param1").ToString

                    'update the flag
                    If script_param_value.Length > 20 Then
                        script_param_value = objdbfrm.GetValue("select ScriptId from Lt_Scripts where ScriptGuid='" & script_param_value & "'", "-1")
                    End If
                    If script_param_value <> scriptID Then
                        buildPackedScriptExp(script_param_value, xw, foundIDs)
                    End If

                Case 146 '  Run Script From Group
                    script_param_value = currentRow.Item("Param2").ToString

                    'update the flag
                    If script_param_value.Length > 20 Then
                        script_param_value = objdbfrm.GetValue("select ScriptId from Lt_Scripts where ScriptGuid='" & script_param_value & "'", "-1")
                    End If

                    If script_param_value <> scriptID Then
                        buildPackedScriptExp(script_param_value, xw, foundIDs)
                    End If

                Case 185 '' Run New Script Builder Script
                    script_param_value = currentRow.Item("Param4").ToString

                    'update the flag
                    If script_param_value.Length > 20 Then
                        script_param_value = objdbfrm.GetValue("select ScriptId from Lt_Scripts where ScriptGuid='" & script_param_value & "'", "-1")
                    End If

                    If script_param_value <> scriptID Then
                        buildPackedScriptExp(script_param_value, xw, foundIDs)
                    End If

            End Select
        Next

        'update the folder(it build the data if needed)
        findScriptFolderByFolderId(c.FolderId, xw, 1)

        xw.WriteEndElement()

    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will build the specified script to the expansion.  The
    '   expansion will include the steps, extra datafields, and any tools
    '   called from those steps.  All data is handled within the XmlWriter
    '   that is passed in, none is added directly from this sub.
    ' </summary>
    ' <param name="scriptID">The ScriptID to be added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' <param name="foundIDs">ArrayList to store the ids found in</param>
    ' ****************************************************************************
    Friend Sub buildScriptExp(scriptID As String, xw As XmlWriter, ByRef foundIDs As ArrayList)

        'check the script ID
        If scriptID.Length = 0 OrElse scriptID = "0" Then
            Exit Sub
        End If

        'check to see if the script ID is already in the foundIDs, if so, exit the Sub
        If foundIDs.Contains("scr" & scriptID) Then
            Exit Sub
        End If

        'add the script to the found IDs
        foundIDs.Add("scr" & scriptID)

        'check the validity of the ScriptID
        Dim scriptIDdb As String = objdbfrm.GetValue("select ScriptID from scripts where ScriptID='" & scriptID & "'", "0")
        If scriptIDdb = "0" Then
            Exit Sub
        End If

        'start the Script node
        xw.WriteStartElement("Script")

        'add the main data
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from scripts where ScriptID='" & scriptID & "'")
        dsToXML(ds, xw)

        'find and add the script steps
        findScriptSteps(scriptID, xw)

        'find and add the extra datafields
        findExtraDataFields(scriptID, xw)

        'find and add the tools
        findTools(scriptID, xw)

        'find and add the files
        findFiles(scriptID, xw)

        'find and add the scriptfolder data
        findScriptFolder(scriptID, xw)

        'add other scripts called from current script - each step will be analyzed to find other scripts (recursive)
        Dim arr_scripts As ArrayList = objdbfrm.GetValues("select distinct Param1 from scriptsteps where ScriptID='" & scriptID & "' and FunctionID in ('17','92')")
        arr_scripts.AddRange(objdbfrm.GetValues("select distinct Param2 from scriptsteps where ScriptID='" & scriptID & "' and FunctionID = '146'").ToArray)
        For Each foundScriptID As String In arr_scripts
            If foundScriptID <> scriptID Then
                buildScriptExp(foundScriptID, xw, foundIDs)
            End If
        Next
        arr_scripts.Clear()
        arr_scripts = Nothing

        'done, end the XmlNode
        xw.WriteEndElement()
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find all scriptsteps that use the specified script
    '   and load the data into the XmlWriter that is passed in.
    ' </summary>
    ' <param name="scriptID">The ScriptID to be added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub findScriptSteps(scriptID As String, xw As XmlWriter)
        'check the script and get associated steps
        If scriptID.Length = 0 OrElse scriptID = "0" Then
            Exit Sub
        End If

        Dim arr_scriptSteps As ArrayList = objdbfrm.GetValues("select StepID from scriptsteps where ScriptID='" & scriptID & "' order by StepID")

        'find and add the steps
        For Each scriptstepID As String In arr_scriptSteps
            xw.WriteStartElement("ScriptStep")
            Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from scriptsteps where StepID='" & scriptstepID & "'")
            dsToXML(ds, xw)
            xw.WriteEndElement()
        Next
        arr_scriptSteps.Clear()
        arr_scriptSteps = Nothing

    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will build the specified script folder, with parent
    '   folders, to the expansion. All data is handled within the XmlWriter that
    '   is passed in, none is added directly from this sub.
    ' </summary>
    ' <param name="scriptID">The ScriptID to be added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub findScriptFolder(scriptID As String, xw As XmlWriter)
        If scriptID.Length = 0 OrElse scriptID = "0" Then Exit Sub

        Dim folderID As String = ""
        Dim parentID As String = ""
        folderID = objdbfrm.GetValue("select FolderID from scripts where ScriptID='" & scriptID & "'", "")
        parentID = objdbfrm.GetValue("select ParentID from scriptfolders where FolderID='" & folderID & "'", "")

        'check the folder
        If folderID.Length > 0 AndAlso folderID <> "0" Then

            xw.WriteStartElement("ScriptFolder")
            Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from scriptfolders where FolderID='" & folderID & "'")
            dsToXML(ds, xw)
            If parentID.Length > 0 AndAlso parentID <> "0" Then
                xw.WriteStartElement("ParentFolder")
                ds = objdbfrm.ExecuteDataTable("select * from scriptfolders where FolderID='" & parentID & "'")
                dsToXML(ds, xw)
                xw.WriteEndElement()
            End If
            'end the ScriptFolder node
            xw.WriteEndElement()

        End If
        parentID = Nothing
        folderID = Nothing
    End Sub

    ''' <summary>
    ''' Work backwards, check their parent ids all the way back to the top
    ''' </summary>
    ''' <param name="folderId"></param>
    ''' <param name="xw"></param>
    ''' <param name="argSafetyCheck"></param>
    ''' <remarks></remarks>
    Friend Sub findScriptFolderByFolderId(folderId As Integer, xw As XmlWriter, argSafetyCheck As Integer)
        If folderId <> 0 Then
            xw.WriteStartElement("ScriptFolder")
            Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from scriptfolders where FolderID='" & folderId.ToString & "'")
            dsToXML(ds, xw)
            xw.WriteEndElement()
        End If

        Dim parent = CInt(objdbfrm.GetValue("select ParentId from ScriptFolders where FolderId='" & folderId.ToString & "'", "0"))

        'get the parent id and run it again(protect against infinite loop with a safety count)
        If parent > 0 AndAlso argSafetyCheck < 10 Then
            findScriptFolderByFolderId(parent, xw, argSafetyCheck + 1)
        End If

    End Sub
    ' ****************************************************************************
    ' <summary>
    '   This function will find all fields used by the scriptsteps for the
    '   specified script and add those fields to the XmlWriter that is passed in.
    ' </summary>
    ' <param name="scriptID">The ScriptID to be added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub findExtraDataFields(scriptID As String, xw As XmlWriter)
        If scriptID.Length = 0 OrElse scriptID = "0" Then
            Exit Sub
        End If

        Dim arr_extraDataFields As ArrayList = objdbfrm.GetValues("select distinct Param1 from scriptsteps where ScriptID='" & scriptID & "' and (FunctionID='95' or FunctionID='103' or FunctionID='80')")
        Dim i As Integer = 0
        For Each extraDataFieldID As String In arr_extraDataFields
            'Added the extra data if it does not already exist
            If objdbfrm.GetValue("select ID from extrafield where ID='" & extraDataFieldID & "'", "").Length > 0 Then
                xw.WriteStartElement("ExtraDataField")

                Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from extrafield where ID='" & extraDataFieldID & "'")
                dsToXML(ds, xw)
                xw.WriteEndElement()
            End If
            System.Threading.Thread.Sleep(1)
            i += 1
        Next
        i = 0
        arr_extraDataFields.Clear()
        arr_extraDataFields = Nothing
    End Sub


    ' ****************************************************************************
    ' <summary>
    '   This function will find all tools called by going through all commands
    '   that use the tool for the specified script and add those tools to the
    '   XmlWriter that is passed in.
    ' </summary>
    ' <param name="scriptID">The ScriptID to be added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub findTools(scriptID As String, xw As XmlWriter)
        If scriptID.Length = 0 OrElse scriptID = "0" Then Exit Sub

        Dim arr_tools As ArrayList = objdbfrm.GetValues("select distinct Param2 from scriptsteps where ScriptID='" & scriptID & "' and (FunctionID='69' or FunctionID='68')")
        Dim i As Integer = 0
        For Each toolID As String In arr_tools
            'write the tool
            writeTool(toolID, xw)
            System.Threading.Thread.Sleep(1)
            i += 1
        Next
        i = 0
        arr_tools.Clear()
        arr_tools = Nothing

    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find all files used by the specified script. Files
    '   are stored in the ElnoLin\Transfer\ directory and do not reside in the
    '   DB, but are added as Base64 to the XML within this function.
    ' </summary>
    ' <param name="scriptID">The ScriptID to be added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub findFiles(scriptID As String, xw As XmlWriter)
        If scriptID.Length = 0 OrElse scriptID = "0" Then
            Exit Sub
        End If

        Dim arr_files As ArrayList = objdbfrm.GetValues("select distinct Param1 from scriptsteps where ScriptID='" & scriptID & "' and FunctionID='28'")

        Dim i As Integer = 0
        For Each filename As String In arr_files
            If File.Exists(Environment.ExpandEnvironmentVariables(objConfig.Main("ElnoLin").ToString & "\Transfer\" & filename)) Then
                writeFileToXML(objConfig.Main("ElnoLin").ToString & "\Transfer\" & filename, xw)
            End If
            System.Threading.Thread.Sleep(1)
            i += 1
        Next
        i = 0

        arr_files.Clear()
        arr_files = Nothing
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find the tool based on the toolID supplied and build
    '   the data into the XmlWriter that is passed in.
    ' </summary>
    ' <param name="toolID">The ID of the tool to be added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub writeTool(toolID As String, xw As XmlWriter)
        If toolID.Length = 0 OrElse toolID = "0" Then
            Exit Sub
        End If

        xw.WriteStartElement("Tool")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from availableapps where AppID='" & toolID & "'")
        dsToXML(ds, xw)
        Dim fn As String = objdbfrm.GetValue("select Filename from availableapps where AppID='" & toolID & "'", "")
        If fn.Length > 0 Then
            fn = objConfig.Main("ElnoLin").ToString & "\Transfer\Apps\" & fn
            If IO.File.Exists(Environment.ExpandEnvironmentVariables(fn)) Then
                writeFileToXML(fn, xw)
            End If
        End If
        fn = Nothing
        xw.WriteEndElement()
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find the monitor based on the id supplied and build
    '   the data into the XmlWriter that is passed in.
    ' </summary>
    ' <param name="id">The ID of the monitor</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' <param name="foundIDs">ArrayList to store the IDs found</param>
    ' ****************************************************************************
    Friend Sub buildMonitorExp(id As String, xw As XmlWriter, foundIDs As ArrayList)
        'check the id
        If id.Length = 0 OrElse id = "0" Then Exit Sub

        'check the validity of the monitorID
        Dim idDB As String = objdbfrm.GetValue("select AgentID from agents where AgentID='" & id & "'", "0")
        If idDB = "0" Then
            Exit Sub
        End If

        xw.WriteStartElement("Monitor")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from agents where AgentID='" & id & "'")
        dsToXML(ds, xw)

        Dim alertID As Long = CLng(objdbfrm.GetValue("select AlertAction from agents where AgentID='" & id & "'", "0"))
        If (alertID And 512) <> 0 Then
            buildScriptExp(objdbfrm.GetValue("select Changed from agents where AgentID='" & id & "'", "-9999"), xw, foundIDs)
        End If
        xw.WriteEndElement()
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will call writeTool based on the toolID supplied and build
    '   the data into the XmlWriter that is passed in.
    ' </summary>
    ' <param name="id">The ID of the tool</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub buildToolExp(id As String, xw As XmlWriter)
        'check the id
        If id.Length = 0 OrElse id = "0" Then Exit Sub

        'find and add the tool
        writeTool(id, xw)

    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find menu based on the id supplied and build
    '   the data into the XmlWriter that is passed in.  If the menu is linked to
    '   a file, that file will be added to the XmlWriter.
    ' </summary>
    ' <param name="id">Id of the custom menu</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub buildCustomMenuExp(id As String, xw As XmlWriter)
        'check the id
        If id.Length = 0 OrElse id = "0" Then Exit Sub


        xw.WriteStartElement("CustomMenu")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from custommenus where MenuID='" & id & "'")
        dsToXML(ds, xw)
        Dim fn As String = System.Environment.ExpandEnvironmentVariables(objdbfrm.GetValue("select Filename from custommenus where MenuID='" & id & "'", ""))
        If fn.Length > 0 AndAlso IO.File.Exists(fn) Then
            writeFileToXML(fn, xw)
        End If
        fn = Nothing
        xw.WriteEndElement()
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find command based on the commandID supplied and build
    '   the data into the XmlWriter that is passed in.  If the command has a
    '   tool, that tool will be added. If the command has an extra data field,
    '   that datafield will be added to the XmlWriter.
    ' </summary>
    ' <param name="commandID">The ID of the custom command</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub buildCustomCommandExp(commandID As String, xw As XmlWriter)
        If commandID.Length = 0 OrElse commandID = "0" Then
            Exit Sub
        End If

        xw.WriteStartElement("CustomCommand")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from customcommands where ID='" & commandID & "'")
        dsToXML(ds, xw)
        Dim toolID As String = objdbfrm.GetValue("select AppID from customcommands where ID='" & commandID & "'", "0")
        If toolID <> "0" Then buildToolExp(toolID, xw)
        Dim datafieldID As String = objdbfrm.GetValue("select ExtraField from customcommands where ID='" & commandID & "'", "0")
        If datafieldID <> "0" Then
            xw.WriteStartElement("ExtraDataField")
            ds = objdbfrm.ExecuteDataTable("select * from extrafield where ID='" & datafieldID & "'")
            dsToXML(ds, xw)
            xw.WriteEndElement()
        End If
        datafieldID = Nothing
        xw.WriteEndElement()
    End Sub


    ' ****************************************************************************
    ' Sub: buildGroupExp
    ' Summary: Searches for the group with supplied group ID then adds it to the
    ' supplied expansion XML document.
    ' ----------------------------------------------------------------------------
    ' Parameters:
    ' groupID - Group Id to search for.
    ' xw - XmlWriter to use.
    ' foundIDs - ArrayList of ids found so far.
    ' ****************************************************************************
    Friend Sub buildGroupExp(groupID As String, xw As XmlWriter, ByRef foundIDs As ArrayList)
        Dim parents As String
        Dim templateID As String

        'check the groupID
        If groupID.Length = 0 OrElse groupID = "0" OrElse foundIDs.Contains("gro" & [groupID]) Then
            Exit Sub
        End If

        'check the validity of the groupID
        Dim groupIdDb As Integer = CInt(objdbfrm.GetValue("select GroupID from mastergroups where GroupID='" & [groupID] & "'", "0"))
        If groupIdDb <= 0 Then
            Exit Sub
        End If
        foundIDs.Add("gro" & [groupID])

        xw.WriteStartElement("Group")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from mastergroups where GroupID='" & [groupID] & "'")
        dsToXML(ds, xw)

        buildSearchExp(objdbfrm.GetValue("select AutoJoinScript from mastergroups where GroupID='" & [groupID] & "'", "0"), xw, foundIDs)

        buildSearchExp(objdbfrm.GetValue("select NetworkJoin from mastergroups where GroupID='" & [groupID] & "'", "0"), xw, foundIDs)

        buildSearchExp(objdbfrm.GetValue("select ContactJoin from mastergroups where GroupID='" & [groupID] & "'", "0"), xw, foundIDs)

        '######### Find and Add the Template

        templateID = objdbfrm.GetValue("select Template from mastergroups where GroupID='" & [groupID] & "'", "0")
        buildTemplateExp(templateID, xw)

        '######### Find and add all the RMonitors
        findRemoteMonitors([groupID], xw, foundIDs)

        '######### Find and add all the DMonitors
        findDatabaseMonitors([groupID], xw, foundIDs)

        '######### Find and add all the Scripts
        If objdbfrm.GetValue("select GroupID from groupscripts where GroupID='" & [groupID] & "'", "0") <> "0" Then
            xw.WriteStartElement("GroupScript")
            Dim arrGroupScripts As ArrayList = objdbfrm.GetValues("select GScriptID from groupscripts where GroupID='" & [groupID] & "'")
            For Each intgrpScrID As String In arrGroupScripts
                ds = objdbfrm.ExecuteDataTable("select * from groupscripts where GScriptID='" & intgrpScrID & "'")
                dsToXML(ds, xw)

                'Build the script export 
                buildScriptExp(objdbfrm.GetValue("select ScriptID from groupscripts where GScriptID='" & intgrpScrID & "'", "0"), xw, foundIDs)

                'Build the search criteria associated
                buildSearchExp(objdbfrm.GetValue("select SearchID from groupscripts where GScriptID='" & intgrpScrID & "'", "0"), xw, foundIDs)

            Next
            arrGroupScripts = Nothing
            xw.WriteEndElement()
        End If

        '######### Find and add all the sub groups by calling this sub (buildGroupExp) again.
        parents = objdbfrm.GetValue("select Children from mastergroups where GroupID='" & [groupID] & "'", "")
        If parents.Length > 0 AndAlso parents.Contains(",") Then

            For Each parentID As String In parents.Split(","c)
                If parentID.Length > 0 Then
                    buildGroupExp(parentID, xw, foundIDs)
                End If
            Next
        End If
        xw.WriteEndElement()
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find remotemonitor elements that apply to the
    '   specified group, and add those objects to the XmlWriter that is passed in
    ' </summary>
    ' <param name="groupID">The groupID used to search for monitors</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' <param name="foundIDs">The ArrayList to hold foundIDs in</param>
    ' ****************************************************************************
    Friend Sub findRemoteMonitors(groupID As String, xw As XmlWriter, foundIDs As ArrayList)
        If groupID.Length <= 0 OrElse groupID = "0" OrElse objdbfrm.GetValue("select GroupID from groupagents where GroupID='" & groupID & "'", "").Length <= 0 Then
            Exit Sub
        End If

        Dim arr_remotemonitors As ArrayList = objdbfrm.GetValues("select AgentID from groupagents where GroupID='" & groupID & "'")
        For Each strID As String In arr_remotemonitors
            'continue if the foundstrIDs contains the monitor
            If foundIDs.Contains("rmon" & strID) Then
                Continue For
            End If

            foundIDs.Add("rmon" & strID)

            xw.WriteStartElement("GroupMonitor")
            'add the main data
            Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from groupagents where GroupID='" & groupID & "' and AgentID='" & strID & "'")
            dsToXML(ds, xw)
            buildContactExp(objdbfrm.GetValue("select ContactID from groupagents where GroupID='" & groupID & "' and AgentID='" & strID & "'", "0"), xw, foundIDs)
            buildScriptExp(objdbfrm.GetValue("select ScriptID from groupagents where GroupID='" & groupID & "' and AgentID='" & strID & "'", "0"), xw, foundIDs)
            buildSearchExp(objdbfrm.GetValue("select SearchID from groupagents where GroupID='" & groupID & "' and AgentID='" & strID & "'", "0"), xw, foundIDs)
            xw.WriteEndElement()
        Next
        arr_remotemonitors.Clear()
        arr_remotemonitors = Nothing
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find datebase monitor elements that apply to the
    '   specified group, and add those objects to the XmlWriter that is passed in
    ' </summary>
    ' <param name="groupID">The groupID used to search for monitors</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' <param name="foundIDs">The ArrayList to hold foundIDs in</param>
    ' ****************************************************************************
    Friend Sub findDatabaseMonitors(groupID As String, xw As XmlWriter, foundIDs As ArrayList)
        If groupID.Length <= 0 OrElse groupID = "0" OrElse objdbfrm.GetValue("select GroupID from groupdagents where GroupID='" & groupID & "'", "").Length <= 0 Then
            Exit Sub
        End If

        Dim arr_databasemonitors As ArrayList = objdbfrm.GetValues("select AgentID from groupdagents where GroupID='" & groupID & "'")
        For Each strID As String In arr_databasemonitors
            'continue if the foundstrIDs contains the monitor
            If foundIDs.Contains("dmon" & strID) Then
                Continue For
            End If

            foundIDs.Add("dmon" & strID)
            xw.WriteStartElement("GroupDMonitor")
            'add the main data
            Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from groupdagents where GroupID='" & groupID & "' and AgentID='" & strID & "'")
            dsToXML(ds, xw)
            buildMonitorExp(strID, xw, foundIDs)
            buildContactExp(objdbfrm.GetValue("select ContactID from groupdagents where GroupID='" & groupID & "' and AgentID='" & strID & "'", "0"), xw, foundIDs)
            buildScriptExp(objdbfrm.GetValue("select ScriptID from groupdagents where GroupID='" & groupID & "' and AgentID='" & strID & "'", "0"), xw, foundIDs)
            xw.WriteEndElement()
        Next
        arr_databasemonitors.Clear()
        arr_databasemonitors = Nothing
    End Sub


    ' ****************************************************************************
    ' <summary>
    '   This function will find template elements that apply to the
    '   specified group, and add those objects to the XmlWriter that is passed in
    ' </summary>
    ' <param name="templateID">The ID of the template being added</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub buildTemplateExp(templateID As String, xw As XmlWriter)
        If templateID.Length = 0 OrElse templateID = "0" Then
            Exit Sub
        End If

        xw.WriteStartElement("Template")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from templates where TemplateID='" & templateID & "'")
        dsToXML(ds, xw)
        xw.WriteEndElement()

        Dim scheduleID As String = objdbfrm.GetValue("select ScheduleID from templates where TemplateID='" & templateID & "'", "0")
        If scheduleID <> "0" Then buildScheduleExp(scheduleID, xw)
        scheduleID = Nothing
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find schedule element that applys to the
    '   specified template, and add that schedule to the XmlWriter that is passed
    '   in
    ' </summary>
    ' <param name="scheduleID">The ID of the schedule to add</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub buildScheduleExp(scheduleID As String, xw As XmlWriter)
        If scheduleID.Length = 0 OrElse scheduleID = "0" Then
            Exit Sub
        End If

        xw.WriteStartElement("Schedule")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from schedules where ScheduleID='" & scheduleID & "'")
        dsToXML(ds, xw)
        xw.WriteEndElement()
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find and add the search data to the XmlWriter passed
    '   in
    ' </summary>
    ' <param name="searchID">The search ID to find and add</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub buildSearchExp(searchID As String, xw As XmlWriter, ByRef foundIDs As ArrayList)
        If searchID.Length = 0 OrElse searchID = "0" Then
            Exit Sub
        End If

        Dim searchIDdb As Integer = CInt(objdbfrm.GetValue("select SensID from sensorchecks where SensID='" & searchID & "'", "0"))
        If searchIDdb <= 0 Then
            Exit Sub
        End If

        If foundIDs.Contains("sea" & searchID) Then
            Exit Sub
        End If

        foundIDs.Add("sea" & searchID)
        xw.WriteStartElement("Search")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from sensorchecks where SensID='" & searchID & "' and QueryType in (4, 20, 21)")
        dsToXML(ds, xw)
        xw.WriteEndElement()
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find and add the contact data to the XmlWriter passed
    '   in
    ' </summary>
    ' <param name="ContactID">The contact ID to find and add</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub buildContactExp(ContactID As String, xw As XmlWriter, ByRef foundIDs As ArrayList)
        If ContactID.Length = 0 OrElse ContactID = "0" Then
            Exit Sub
        End If

        Dim ContactIDdb As Integer = CInt(objdbfrm.GetValue("select ContactID from contacts where ContactID='" & ContactID & "'", "0"))
        If ContactIDdb <= 0 Then
            Exit Sub
        End If


        If foundIDs.Contains("con" & ContactID) Then
            Exit Sub
        End If

        foundIDs.Add("con" & ContactID)
        xw.WriteStartElement("Contact")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from contacts where ContactID='" & ContactID & "'")
        dsToXML(ds, xw)
        buildClientExp(objdbfrm.GetValue("select ClientID from contacts where ContactID='" & ContactID & "'", "-9999"), xw, foundIDs)
        xw.WriteEndElement()

    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will find and add the client data to the XmlWriter passed
    '   in
    ' </summary>
    ' <param name="ClientID">The client ID to find and add</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub buildClientExp(ClientID As String, xw As XmlWriter, ByRef foundIDs As ArrayList)
        If ClientID.Length = 0 OrElse ClientID = "0" Then
            Exit Sub
        End If

        Dim ClientIDDb As Integer = CInt(objdbfrm.GetValue("select ClientID from clients where ClientID='" & ClientID & "'", "0"))
        If ClientIDDb <= 0 Then
            Exit Sub
        End If

        If foundIDs.Contains("cli" & ClientID) Then
            Exit Sub
        End If

        foundIDs.Add("cli" & ClientID)
        xw.WriteStartElement("Client")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("select * from clients where ClientID='" & ClientID & "'")
        dsToXML(ds, xw)
        xw.WriteEndElement()

    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will take a file and place it into the XmlWriter as a
    '   Base64 string.
    ' </summary>
    ' <param name="filename">The filename to convert and add</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub writeFileToXML(filename As String, xw As XmlWriter)
        xw.WriteStartElement("File")
        xw.WriteStartAttribute("Name")
        xw.WriteValue(filename)
        xw.WriteEndAttribute()
        xw.WriteStartAttribute("Bytes")
        Try
            Dim fs As New FileStream(Environment.ExpandEnvironmentVariables(filename), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim arr(CInt(fs.Length) - 1) As Byte
            fs.Read(arr, 0, arr.Length)
            fs.Close()
            fs.Dispose()
            fs = Nothing
            xw.WriteBase64(arr, 0, arr.Length)
            arr = Nothing
        Catch ex As Exception
            MsgBox("The file, " & filename & ", has failed to write within the XML file. It will NOT be copied if you continue to import this Expansion at a later date.", MsgBoxStyle.OkOnly, "WARNING : " & filename & " has had a conversion issue.")
            g_Logger.LogEvent("Error Writing Base64 ::: " & filename & " ::: " & ex.Message, EventLogEntryType.Information, 1, False)
        End Try
        xw.WriteEndAttribute()
        xw.WriteEndElement()
    End Sub


    ' ****************************************************************************
    ' <summary>
    '   This function will write a dataset element to the XmlWriter and dispose
    '   of the dataset.
    ' </summary>
    ' <param name="ds">The Dataset to convert to xml and write</param>
    ' <param name="xw">The XmlWriter to write to</param>
    ' ****************************************************************************
    Friend Sub dsToXML(ByRef ds As DataSet, xw As XmlWriter)
        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            ds.WriteXml(xw)
        End If
        If ds IsNot Nothing Then
            ds.Dispose()
            ds = Nothing
        End If
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will read the XmlElement passed in to create the file
    '   held within the XmlElement on the local file system
    ' </summary>
    ' <param name="xmlElement">The XmlElement holding the file data</param>
    ' ****************************************************************************
    Friend Sub writeFile(xmlElement As XmlElement, Optional ByVal createNewItems As Boolean = False)

        Dim arr As Byte() = Convert.FromBase64String(xmlElement.GetAttribute("Bytes"))
        Dim strFile As String = Environment.ExpandEnvironmentVariables("" & xmlElement.GetAttribute("Name"))
        Dim strFolder As String = ""
        If strFile.Contains("\") Then
            strFolder = strFile.Substring(0, strFile.LastIndexOf("\"c) + 1)
        End If
        If strFile.Length > 0 Then
            Try
                'create the folder if it doesn't exist
                If Not Directory.Exists(strFolder) Then
                    Directory.CreateDirectory(strFolder)
                End If
                If Not Directory.Exists(strFolder) Then Exit Sub


                If Not createNewItems Then
                    File.WriteAllBytes(strFile, arr)

                Else
                    If Not File.Exists(strFile) Then
                        File.WriteAllBytes(strFile, arr)
                    Else
                        'the file exists and we don't want to overwrite it, create a folder location dlg
                        Dim dlgSaveFile As New SaveFileDialog()
                        With dlgSaveFile
                            'set the options
                            .CheckPathExists = True
                            .CheckFileExists = True
                            .Filter = "XML File (*.xml)|*.xml"
                            .Title = "The File Exists"

                            'set initial dir and filename
                            If strFolder.Length > 0 Then
                                .InitialDirectory = strFolder
                            End If
                            .FileName = strFile
                        End With

                        If dlgSaveFile.FileName.Length > 0 Then
                            File.WriteAllBytes(dlgSaveFile.FileName, arr)
                        End If

                        dlgSaveFile.Dispose()
                        dlgSaveFile = Nothing

                    End If

                End If
            Catch ex As Exception

            End Try
        End If
        strFile = Nothing
        strFolder = Nothing
        arr = Nothing

    End Sub

    Private Function CanProcessFolder(fd As FolderData) As Boolean
        If fd.Processed Then
            Return False
        End If

        If fd.ParentId = 0 Then
            Return True
        End If

        Return _scriptFolderDictionary.ContainsKey(fd.ParentId) AndAlso _scriptFolderDictionary(fd.ParentId).Processed
    End Function

    Private Sub MigrateScriptFolders(argCreateNewItems As Boolean)
        Dim somethingMissed As Boolean = True
        Dim processedThisPass = 1
        Dim parentId, newParentId As Integer

        Dim newKeyId As Integer
        Dim sqls As String

        While somethingMissed And processedThisPass > 0
            somethingMissed = False
            processedThisPass = 0

            For Each kvp As FolderData In _scriptFolderDictionary.Values
                If CanProcessFolder(kvp) Then
                    If kvp.ParentId <> 0 AndAlso _scriptFolderDictionary.ContainsKey(kvp.ParentId) Then
                        parentId = kvp.ParentId
                        newParentId = _scriptFolderDictionary(kvp.ParentId).ResolvedId
                    Else
                        parentId = 0
                        newParentId = 0
                    End If

                    newKeyId = CInt(objdbfrm.GetValue("select FolderId from ScriptFolders where ParentId='" & newParentId.ToString & "' AND `Name`=" & CheckString(kvp.FolderName, ";", True), "0"))

                    If newKeyId > 0 Then
                        kvp.ResolvedId = newKeyId
                    ElseIf argCreateNewItems Then
                        'it really doesn't exist create a new script folder id
                        sqls = "INSERT into ScriptFolders(ParentId,`Name`) Values(" & newParentId.ToString & "," & CheckString(kvp.FolderName, ");", True)
                        kvp.ResolvedId = objdbCMD.ExecuteSQLL(sqls)
                    End If

                    kvp.Processed = True
                    processedThisPass += 1
                Else
                    somethingMissed = True
                End If
            Next
        End While
    End Sub

    Private Sub AccumulateScriptData(argXmlElement As XmlElement)
        For Each klevel3 As XmlElement In argXmlElement.ChildNodes
            Select Case (klevel3.Name.ToLower())

                Case "scriptfolder"
                    Try
                        Dim fd As New FolderData()

                        fd.FolderId = CInt(klevel3("NewDataSet")("Table")("FolderID").InnerText)
                        fd.ParentId = CInt(klevel3("NewDataSet")("Table")("ParentID").InnerText)
                        fd.FolderName = klevel3("NewDataSet")("Table")("Name").InnerText
                        fd.Processed = False
                        fd.ResolvedId = 0
                        If Not _scriptFolderDictionary.ContainsKey(fd.FolderId) Then
                            _scriptFolderDictionary.Add(fd.FolderId, fd)
                        End If

                    Catch ex As Exception
                    End Try

                    System.Threading.Thread.Sleep(1)

                Case "script"
                    Try
                        Dim scriptid As Long
                        Dim scriptguid As String

                        scriptid = CLng(klevel3("NewDataSet")("Table")("ScriptID").InnerText)
                        scriptguid = klevel3("NewDataSet")("Table")("GUID").InnerText
                        If Not _scriptGuidDictionary.ContainsKey(scriptid) Then
                            _scriptGuidDictionary.Add(scriptid, scriptguid)
                        End If
                    Catch ex As Exception
                        LogEvent("Error getting script guid from expansion:" & ex.Message)
                    End Try

                    If klevel3.HasChildNodes Then
                        AccumulateScriptData(klevel3)
                    End If

                Case "newdataset"

                    If klevel3.HasChildNodes Then
                        AccumulateScriptData(klevel3)
                    End If
            End Select

        Next
    End Sub

    Friend Sub ChangeScriptFolderIds(argXmlElement As XmlElement)
        Dim originalFolderId As Integer
        For Each klevel3 As XmlElement In argXmlElement.ChildNodes
            Select Case (klevel3.Name.ToLower())

                Case "script"
                    originalFolderId = CInt(klevel3("NewDataSet")("Table")("FolderID").InnerText)
                    If _scriptFolderDictionary.ContainsKey(originalFolderId) Then
                        klevel3("NewDataSet")("Table")("FolderID").InnerText = _scriptFolderDictionary(originalFolderId).ResolvedId.ToString
                    End If

                    If klevel3.HasChildNodes Then
                        ChangeScriptFolderIds(klevel3)
                    End If

                Case "newdataset"

                    If klevel3.HasChildNodes Then
                        ChangeScriptFolderIds(klevel3)
                    End If
            End Select

        Next
    End Sub

    Friend Sub ChangeScriptCallsToGuids(argXmlElement As XmlElement)
        Dim i As Long

        Dim functionId As Integer
        For Each klevel3 As XmlElement In argXmlElement.ChildNodes
            Select Case (klevel3.Name.ToLower())
                Case "scriptstep"
                    functionId = CInt(klevel3("NewDataSet")("Table")("FunctionID").InnerText)
                    Select Case functionId
                        Case 17, 92     '' All script call have script id in parameter 1
                            If Long.TryParse(klevel3("NewDataSet")("Table")("Param1").InnerText, i) Then
                                If _scriptGuidDictionary.ContainsKey(i) Then
                                    klevel3("NewDataSet")("Table")("Param1").InnerText = _scriptGuidDictionary(i)
                                End If
                            End If
                        Case 146            ' run script with parameters, it actually has an extra parameter to indicate which agents to run it on
                            If Long.TryParse(klevel3("NewDataSet")("Table")("Param2").InnerText, i) Then
                                If _scriptGuidDictionary.ContainsKey(i) Then
                                    klevel3("NewDataSet")("Table")("Param2").InnerText = _scriptGuidDictionary(i)
                                End If
                            End If
                        Case 185            ' New scripts builder script
                            If Long.TryParse(klevel3("NewDataSet")("Table")("Param4").InnerText, i) Then
                                If _scriptGuidDictionary.ContainsKey(i) Then
                                    klevel3("NewDataSet")("Table")("Param4").InnerText = _scriptGuidDictionary(i)
                                End If
                            End If
                    End Select
                Case "newdataset", "script"

                    If klevel3.HasChildNodes Then
                        ChangeScriptCallsToGuids(klevel3)
                    End If
            End Select

        Next
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will take a created expansion object and expand its
    '   contents into the DB.
    ' </summary>
    ' <param name="expansion">The Expansion to add</param>
    ' ****************************************************************************
    Friend Sub importExpansion(expansion As _Expansion, Optional ByVal createNewItems As Boolean = True)
        Dim expansionTypeName As String
        Dim innerFound As Boolean = False

        'check the filename of the expansion
        If expansion.Filename = "ERROR" Then
            Exit Sub
        End If

        'set the local variables
        Dim xmlLTExpansion As XmlElement = Nothing
        xmlLTExpansion = expansion.Data("EvvaLin_Expansion")
        expansionTypeName = [Enum].GetName(GetType(_ExpansionType), expansion.Type)

        ' This first pass is to convert the old expansion exported script dataset structure to the new one.
        '   Be sure that the ScriptGuid is filled in on the script, then that all the scriptids are no longer
        '   known in steps
        _scriptFolderDictionary.Clear()
        Dim packedscriptChildNode As XmlNode

        '***************************************************************************************************
        ''  Step 0 replace script folder ids in the script data
        '***************************************************************************************************
        For Each klevel2 As XmlElement In xmlLTExpansion.ChildNodes
            AccumulateScriptData(klevel2)
            System.Threading.Thread.Sleep(1)
        Next


        If _scriptFolderDictionary.Count > 0 Then
            MigrateScriptFolders(True)
            Try
                ChangeScriptFolderIds(xmlLTExpansion)
            Catch ex As Exception
                LogEvent("Error migrating script folders:" & ex.Message)
            End Try

        End If

        If _scriptGuidDictionary.Count > 0 Then
            Try
                ''  Step 1 loop through steps looking for any step functions with Param1 (or 2 or 4 depending on the step) as a number (or no dash)
                ''      replace it with the script guid as found in the the Script Guide Dictionary from the starting XML,

                innerFound = True

                ChangeScriptCallsToGuids(xmlLTExpansion)
            Catch ex As Exception
                LogEvent("Error converting script steps to use script guids:" & ex.Message)
            End Try
        End If
        '***************************************************************************************************
        '' Step 2  loop through all objects
        '***************************************************************************************************
        For Each klevel2 As XmlElement In xmlLTExpansion.ChildNodes

            Dim intNewID As Integer = 0
            Dim intOriginalID As Integer = 0
            Dim arrReplacements As New ArrayList
            For Each klevel3 As XmlElement In klevel2.ChildNodes
                Select Case (klevel3.Name.ToLower())
                    Case "scriptfolder"
                    ''''    Skip this node since we have already migrated it 
                    Case Else
                        importExpansionItems(klevel3, expansion.Type, createNewItems, intNewID, intOriginalID, arrReplacements)

                        System.Threading.Thread.Sleep(1)
                End Select
            Next

            'replace all Items
            For Each replacementItem As _ReplacementItem In arrReplacements
                replaceItem(replacementItem)
            Next

            arrReplacements.Clear()
            arrReplacements = Nothing
            intNewID = 0
            intOriginalID = 0
            System.Threading.Thread.Sleep(1)

        Next

        '***************************************************************************************************
        '' Step 3  offer to run the imported script
        '***************************************************************************************************
        packedscriptChildNode = Nothing
        Select Case expansion.Type
            Case _ExpansionType.Script
                packedscriptChildNode = xmlLTExpansion.ChildNodes(0)
                If packedscriptChildNode.ChildNodes(0).ChildNodes(0).ChildNodes(5).InnerText = "1" Then
                    If MsgBox("Run the script [ " & packedscriptChildNode.ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText & " ] now?", MsgBoxStyle.YesNo, "Run Now?") <> MsgBoxResult.No Then
                        Dim strScriptGUID As String = packedscriptChildNode.ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText

                        If Not IsNumeric(strScriptGUID) Then
                            strScriptGUID = objdbfrm.GetValue("Select ScriptID From Scripts Where GUID=" & CheckString(strScriptGUID), "-9999")
                        End If

                        Dim sqls As String = "Insert Into pendingscripts (ClientID,ScriptID,NextRun,Parameters)"
                        sqls &= " VALUES(0," & strScriptGUID & "," & CheckString(Now.ToString("yyyy-MM-dd HH:mm:ss"), ",", True) & "'')"
                        objdbCMD.ExecuteSQLL(sqls)
                        sqls = Nothing
                        strScriptGUID = Nothing
                    End If
                End If


            '
            ' If the packed script has the AutoRun flag set then insert a pending script entry to run it
            '
            Case _ExpansionType.PackedScript
                Try
                    packedscriptChildNode = xmlLTExpansion.ChildNodes(0)
                    If packedscriptChildNode("AutoRun").InnerText = "1" Then
                        If MsgBox("Run the script [ " & packedscriptChildNode("NewDataSet")("Table")("ScriptName").InnerText & " ] now?", MsgBoxStyle.YesNo, "Run Now?") = MsgBoxResult.Yes Then
                            Dim strScriptGUID As String = packedscriptChildNode("NewDataSet")("Table")("ScriptGuid").InnerText

                            strScriptGUID = objdbfrm.GetValue("Select ScriptID From LT_Scripts Where ScriptGUID=" & CheckString(strScriptGUID), "-9999")

                            Dim sqls As String = "Insert Into pendingscripts (ClientID,ScriptID,NextRun,Parameters)"
                            sqls &= " VALUES(0," & strScriptGUID & "," & CheckString(Now.ToString("yyyy-MM-dd HH:mm:ss"), ",", True) & "'')"
                            objdbCMD.ExecuteSQLL(sqls)
                            sqls = Nothing
                        End If

                    End If
                Catch e2 As Exception

                End Try

        End Select

        packedscriptChildNode = Nothing
        expansionTypeName = Nothing
        xmlLTExpansion = Nothing

    End Sub


    ' ****************************************************************************
    ' <summary>
    '   This function will import the actual elements from the XmlElement into
    '   the DB. It requires the type of the expansion and a boolean to indicate
    '   if we are creating new items or overwriting existing items.  The option
    '   to create new items is used to create replacement items. The option to
    '   overwrite existing items was to maintain backwards compatibility and
    '   should be deprecated.
    ' </summary>
    ' <param name="xmlElement">The XmlElement to read</param>
    ' <param name="expansionType">The expansion type</param>
    ' <param name="createNewItems">True/False. Option to create new items or overwrite existing items</param>
    ' <param name="NewID">The new ID</param>
    ' <param name="OriginalID">The original ID</param>
    ' <param name="replacements">The ArrayList of replacement items</param>
    ' ****************************************************************************
    Friend Sub importExpansionItems(ByRef xmlElement As XmlElement, expansionType As _ExpansionType, Optional createNewItems As Boolean = True, Optional ByRef NewID As Integer = 0, Optional ByRef OriginalID As Integer = 0, Optional ByRef replacements As ArrayList = Nothing)
        'check the newid and originalid
        Select Case xmlElement.Name.ToLower
            Case "newdataset"
                Select Case expansionType
                    Case _ExpansionType.CustomMenu
                        If createNewItems Then
                            If OriginalID = 0 Then
                                OriginalID = CInt(xmlElement("Table")("MenuID").InnerText)
                            End If
                            xmlElement("Table")("MenuID").InnerText = ""
                        End If
                        NewID = ImportXMLDataSet(xmlElement, "custommenus", createNewItems)
                    Case _ExpansionType.Group

                        Dim updatesql As String
                        If createNewItems Then

                            'reset keys
                            xmlElement("Table")("GroupID").InnerText = ""

                            'children will be updated as soon as 'this' group is inserted
                            xmlElement("Table")("Children").InnerText = ","

                            'build the completed object
                            xmlElement("Table")("GUID").InnerText = "uuid()"

                            objdbfrm.SQLString = "insert into mastergroups ("
                            For Each x As XmlElement In xmlElement("Table")
                                objdbfrm.SQLString &= "`" & x.Name & "`,"
                            Next
                            objdbfrm.SQLString = objdbfrm.SQLString.TrimEnd(","c) & ") Values("
                            For Each x As XmlElement In xmlElement("Table")
                                If x.Name = "GUID" Then
                                    objdbfrm.SQLString &= x.InnerText & ","
                                Else
                                    objdbfrm.SQLString &= CheckString(x.InnerText, ",", True)
                                End If
                            Next
                            objdbfrm.SQLString = objdbfrm.SQLString.TrimEnd(","c) & ");"
                            NewID = objdbfrm.ExecuteSQLL(objdbfrm.SQLString)
                            If NewID <> -1 Then

                                If xmlElement("Table")("ParentID").InnerText <> "0" Then
                                    'grab the parent id's list of parent ids, update this one from the parent first
                                    Dim parentParents As String = objdbfrm.GetValue("Select Parents from MasterGroups Where GroupID=" & CheckString(xmlElement("Table")("ParentID").InnerText), "-9999")
                                    updatesql = "Update MasterGroups Set Parents=CONCAT('," & xmlElement("Table")("ParentID").InnerText & "', '" & parentParents & "')  Where GroupID='" & NewID & "'"


                                    objdbfrm.Execute(updatesql)
                                End If

                                updatesql =
                                    "Update MasterGroups Set Children=CONCAT(Children,'" & NewID &
                                    ",')  Where FIND_IN_SET(GroupID,'" &
                                    objdbfrm.GetValue("Select Parents from MasterGroups where groupID=" & NewID & ";",
                                        "-9999").TrimStart(","c).TrimEnd(","c) & "');"


                                objdbfrm.Execute(updatesql)

                            End If

                        Else
                            Dim dbID As Integer = -1
                            If Not xmlElement("Table")("GUID") Is Nothing Then
                                dbID =
                                    CInt(
                                        objdbfrm.GetValue(
                                            "Select GroupID From MasterGroups Where GUID=" &
                                            CheckString(xmlElement("Table")("GUID").InnerText), "-9999"))
                            End If

                            If dbID > 0 Then
                                xmlElement("Table")("GroupID").InnerText = dbID.ToString

                            Else
                                xmlElement("Table")("GroupID").InnerText = ""
                            End If

                            NewID = ImportXMLDataSet(xmlElement, "mastergroups", createNewItems)

                            dbID = 0
                        End If
                    Case _ExpansionType.Monitor
                        If createNewItems Then
                            If OriginalID = 0 Then
                                OriginalID = CInt(xmlElement("Table")("AgentID").InnerText)
                            End If
                            xmlElement("Table")("AgentID").InnerText = ""
                        End If
                        If xmlElement("Table")("ComputerID").InnerText <> "0" Then
                            If Not m_ReplaceAll Then
                                Dim frmNew As New frmSelectID("select ComputerID as 'ID',Name,Comment as 'Notes' from computers", "Select a Computer for the monitor [ " & xmlElement("Name").InnerText & " ] to be installed on.", False)
                                frmNew.ShowDialog()
                                m_ReplaceAll = frmNew.ReplaceAll
                                m_ReplacementID = frmNew.[ID]
                                frmNew = Nothing
                            End If
                            xmlElement("Table")("ComputerID").InnerText = m_ReplacementID
                        End If
                        NewID = ImportXMLDataSet(xmlElement, "agents", createNewItems)
                    Case _ExpansionType.Script
                        Dim updateScript As Integer = 0
                        Dim res As MsgBoxResult = MsgBoxResult.No
                        If createNewItems Then
                            If OriginalID = 0 Then
                                If xmlElement("Table")("ScriptID").InnerText <> "" Then
                                    OriginalID = CInt(xmlElement("Table")("ScriptID").InnerText)
                                    xmlElement("Table")("ScriptID").InnerText = ""
                                    xmlElement("Table")("ExtraDataFields").InnerText = ""
                                End If
                            End If
                        Else
                            Try
                                updateScript =
                                    CInt(
                                        objdbfrm.GetValue(
                                            "select ScriptID from scripts where GUID=" &
                                            CheckString(xmlElement("Table")("GUID").InnerText), "0"))

                                If updateScript > 0 Then
                                    If CInt(objdbfrm.GetValue("select Version from scripts where ScriptID='" & CStr(updateScript) & "'", "0")) > CInt(xmlElement("Table")("Version").InnerText) Then
                                        res = MsgBox("Would you like to replace your Newer Script with the Older Script?", MsgBoxStyle.YesNo, "Replace Your Script?")
                                    Else
                                        res = MsgBoxResult.Yes
                                    End If
                                End If
                            Catch ex As Exception

                            End Try

                            If updateScript > 0 Then
                                xmlElement("Table")("ScriptID").InnerText = CStr(updateScript)
                                NewID = updateScript
                            Else
                                NewID = CInt(xmlElement("Table")("ScriptID").InnerText)
                            End If

                        End If
                        If res = MsgBoxResult.Yes OrElse Not createNewItems Then

                            ImportXMLDataSet(xmlElement, "scripts", False)
                        Else
                            If OriginalID = 0 Then
                                If xmlElement("Table")("ScriptID").InnerText <> "" Then
                                    OriginalID = CInt(xmlElement("Table")("ScriptID").InnerText)
                                    xmlElement("Table")("ScriptID").InnerText = ""
                                    xmlElement("Table")("ExtraDataFields").InnerText = ""
                                End If
                            End If
                            '######### Create the script to be replaced with the new one
                            xmlElement("Table")("Permission").InnerText = "0,"
                            xmlElement("Table")("EditPermission").InnerText = "0,"
                            If Not m_ReplaceAll Then
                                m_ReplacementID = ""
                            End If
                            NewID = ImportXMLDataSet(xmlElement, "scripts")
                        End If


                        'Put one in the replacements table
                        If NewID > 0 AndAlso OriginalID > 0 Then
                            'set the replacement item
                            Dim replacementItem As New _ReplacementItem
                            replacementItem.New_ItemID = CStr(NewID)
                            replacementItem.Old_Value = CStr(OriginalID)
                            replacementItem.New_Value = CStr(NewID)

                            'first replacement
                            replacementItem.IDFieldName = "ScriptID"
                            replacementItem.Table = "scriptsteps"
                            replacementItem.Field = "Param1"
                            replacementItem.Extra = "and (FunctionID='92' or FunctionID='17')"
                            If createNewItems Then
                                replacements.Add(replacementItem)
                            End If

                            'second replacement
                            replacementItem.Field = "Param2"
                            replacementItem.Extra = "and FunctionID='146'"
                            If createNewItems Then
                                replacements.Add(replacementItem)
                            End If
                            replacementItem = Nothing
                        End If

                        '' Delete potetial scriptsteps so new ones can be inserted
                        objdbfrm.Execute("delete from scriptsteps where ScriptID='" & CStr(NewID) & "';")
                        updateScript = 0
                        res = Nothing
                    Case _ExpansionType.PackedScript

                        'update the scriptId row
                        Dim ltscriptsId As Integer = CInt(objdbfrm.GetValue("Select ScriptID From LT_Scripts Where ScriptGUID=" & CheckString(xmlElement("Table")("ScriptGuid").InnerText), "-9999"))

                        If ltscriptsId > 0 Then
                            xmlElement("Table")("ScriptId").InnerText = ltscriptsId.ToString
                        Else
                            xmlElement("Table")("ScriptId").InnerText = ""
                        End If

                        NewID = ImportXMLDataSet(xmlElement, "lt_scripts", False)

                    Case _ExpansionType.Tool
                        If createNewItems Then
                            If OriginalID = 0 Then
                                OriginalID = CInt(xmlElement("Table")("AppID").InnerText)
                            End If
                            xmlElement("Table")("AppID").InnerText = ""
                        End If
                        NewID = ImportXMLDataSet(xmlElement, "availableapps", createNewItems)
                    Case _ExpansionType.CustomCommand
                        If createNewItems Then
                            If OriginalID = 0 Then
                                OriginalID = CInt(xmlElement("Table")("ID").InnerText)
                            End If
                            xmlElement("Table")("ID").InnerText = ""
                        End If
                        NewID = ImportXMLDataSet(xmlElement, "customcommands", createNewItems)
                    Case _ExpansionType.Client
                        If createNewItems Then
                            If OriginalID = 0 Then
                                OriginalID = CInt(xmlElement("Table")("ClientID").InnerText)
                            End If
                            xmlElement("Table")("ClientID").InnerText = ""
                        End If
                        NewID = ImportXMLDataSet(xmlElement, "clients", createNewItems)
                    Case _ExpansionType.Contact
                        If createNewItems Then
                            If OriginalID = 0 Then
                                OriginalID = CInt(xmlElement("Table")("ContactID").InnerText)
                            End If
                            xmlElement("Table")("ContactID").InnerText = ""
                            xmlElement("Table")("ClientID").InnerText = "0"
                            xmlElement("Table")("LocationID").InnerText = "0"
                        End If
                        NewID = ImportXMLDataSet(xmlElement, "contacts", createNewItems)
                    Case _ExpansionType.Search

                        If createNewItems Then
                            If OriginalID = 0 Then
                                OriginalID = CInt(xmlElement("Table")("SensID").InnerText)
                            End If
                            xmlElement("Table")("SensID").InnerText = ""
                        End If
                        NewID = ImportXMLDataSet(xmlElement, "sensorchecks", createNewItems)
                    Case Else

                End Select

            Case "group"
                'This just updates the link ids as needed, no matter what options are set in
                'the replacement items dialog.

                Dim repItem As New _ReplacementItem

                'set the new and original
                repItem.New_ItemID = CStr(NewID)

                'get the group's old children on the original expansion's ID value,
                'set the new value to the old value for now
                repItem.Old_Value = xmlElement.ParentNode("NewDataSet")("Table")("Children").InnerText
                repItem.New_Value = repItem.Old_Value

                'go through the items in the group, fixing parent values and children, note that
                'the objects in the current groupelement or build off the original expansion id's
                'always, the new id are not set until all items in that group are inserted and
                'we are back at the top of this Sub.
                For Each klevel4 As XmlElement In xmlElement.ChildNodes
                    If klevel4.Name = "NewDataSet" Then
                        'fix the parent reference
                        klevel4("Table")("ParentID").InnerText = CStr(NewID)
                        klevel4("Table")("Parents").InnerText = klevel4("Table")("Parents").InnerText.Replace(CStr(OriginalID), CStr(NewID))

                    End If
                    'in all cases use a resursive call for the remaining cases and fix the values the same way inside
                    importExpansionItems(klevel4, _ExpansionType.Group, createNewItems, NewID, OriginalID, replacements)

                    'fix the children and inner children's parent ids
                    If klevel4.Name = "NewDataSet" Then

                        'get all the children for this group
                        repItem.New_Value = repItem.New_Value.Replace(CStr(OriginalID), CStr(NewID))

                    End If
                Next

                ' check if there changes on children and convert them to replacement items
                repItem.IDFieldName = "GroupID"
                repItem.Table = "mastergroups"
                repItem.Field = "Children"

                If createNewItems Then
                    replacements.Add(repItem)
                End If

                NewID = CInt(repItem.New_ItemID)

                repItem = Nothing
            Case "groupmonitor"

                '######### Add the data into their respective location
                If createNewItems AndAlso NewID > 0 Then
                    xmlElement("NewDataSet")("Table")("GroupID").InnerText = CStr(NewID)
                    xmlElement("NewDataSet")("Table")("AgentID").InnerText = ""
                End If
                If xmlElement("Contact") IsNot Nothing Then
                    'update the contact Id and elements in updating row, the group id stays
                    Dim contactNewID As Integer = NewID
                    importExpansionItems(xmlElement("Contact")("NewDataSet"), _ExpansionType.Contact, createNewItems, contactNewID, OriginalID, replacements)
                    xmlElement("NewDataSet")("Table")("ContactID").InnerText = CStr(contactNewID)
                End If
                If xmlElement("Script") IsNot Nothing Then
                    'add the script without an ID
                    xmlElement("Script")("NewDataSet")("Table")("ScriptID").InnerText = ""

                    'update the ScriptId and elements in updating row, the group id stays
                    Dim scriptNewID As Integer = NewID
                    importExpansionItems(xmlElement("Script")("NewDataSet"), _ExpansionType.Script, createNewItems, scriptNewID, OriginalID, replacements)

                    'update the scriptid
                    xmlElement("NewDataSet")("Table")("ScriptID").InnerText = CStr(scriptNewID)

                End If
                If xmlElement("Search") IsNot Nothing Then
                    '######### Add the search into their respective locations
                    xmlElement("Search")("NewDataSet")("Table")("SensID").InnerText = ""
                    xmlElement("NewDataSet")("Table")("SearchID").InnerText = CStr(ImportXMLDataSet(xmlElement("Search")("NewDataSet"), "sensorchecks", createNewItems))
                End If

                ImportXMLDataSet(xmlElement("NewDataSet"), "groupagents", createNewItems)
            Case "groupdmonitor"

                '######### Add the data into their respective location
                If createNewItems AndAlso NewID > 0 Then
                    xmlElement("NewDataSet")("Table")("GroupID").InnerText = CStr(NewID)
                    xmlElement("NewDataSet")("Table")("GroupDAgentID").InnerText = ""
                End If
                If xmlElement("Monitor") IsNot Nothing Then
                    '######### Add the monitor into their respective locations
                    xmlElement("Monitor")("NewDataSet")("Table")("AgentID").InnerText = ""
                    xmlElement("NewDataSet")("Table")("AgentID").InnerText = CStr(ImportXMLDataSet(xmlElement("Monitor")("NewDataSet"), "agents", createNewItems))
                End If
                If xmlElement("Contact") IsNot Nothing Then
                    importExpansionItems(xmlElement("Contact")("NewDataSet"), _ExpansionType.Contact, createNewItems, NewID, OriginalID, replacements)
                    xmlElement("NewDataSet")("Table")("ContactID").InnerText = CStr(NewID)
                End If
                If xmlElement("Script") IsNot Nothing Then
                    'add the script without an ID
                    xmlElement("Script")("NewDataSet")("Table")("ScriptID").InnerText = ""

                    'update the ScriptId and elements in updating row
                    importExpansionItems(xmlElement("Script")("NewDataSet"), _ExpansionType.Script, createNewItems, NewID, OriginalID, replacements)

                    'update the scriptid
                    xmlElement("NewDataSet")("Table")("ScriptID").InnerText = CStr(NewID)

                End If

                ImportXMLDataSet(xmlElement("NewDataSet"), "groupdagents", createNewItems)
            Case "groupscript"
                If createNewItems AndAlso NewID > 0 Then
                    xmlElement("NewDataSet")("Table")("GroupID").InnerText = CStr(NewID)
                    xmlElement("NewDataSet")("Table")("GScriptID").InnerText = ""
                End If
                If xmlElement("Script") IsNot Nothing Then
                    'Always add the script
                    xmlElement("Script")("NewDataSet")("Table")("ScriptID").InnerText = ""

                    'update the ScriptId and elements in updating row
                    importExpansionItems(xmlElement("Script")("NewDataSet"), _ExpansionType.Script, createNewItems, NewID, OriginalID, replacements)

                    'update the scriptid
                    xmlElement("NewDataSet")("Table")("ScriptID").InnerText = CStr(NewID)

                End If
                If xmlElement("Search") IsNot Nothing Then
                    xmlElement("Search")("NewDataSet")("Table")("SensID").InnerText = ""
                    xmlElement("NewDataSet")("Table")("SearchID").InnerText = CStr(ImportXMLDataSet(xmlElement("Search")("NewDataSet"), "sensorchecks", createNewItems))
                End If

                ImportXMLDataSet(xmlElement("NewDataSet"), "groupscripts", createNewItems)
            Case "client"
                importExpansionItems(xmlElement("NewDataSet"), _ExpansionType.Client, createNewItems, NewID, OriginalID, replacements)
            Case "contact"
                importExpansionItems(xmlElement("NewDataSet"), _ExpansionType.Contact, createNewItems, NewID, OriginalID, replacements)
            Case "template"
                'look for an existing template with the same GUID
                Dim strTemplateGUID = objdbfrm.GetValue("SELECT TemplateID FROM templates WHERE GUID=" & CheckString(xmlElement("NewDataSet")("Table")("GUID").InnerText), "-9999")

                If strTemplateGUID <> "-9999" Then
                    'the template already exists, just point the group at it
                    objdbfrm.ExecuteSQLL("Update MasterGroups Set Template = " & "'" & strTemplateGUID & "' WHERE GroupID = " & "'" & NewID & "'")

                Else
                    'the template is new, so add it with the current newid
                    Dim repItem As New _ReplacementItem

                    repItem.New_ItemID = CStr(NewID)

                    'set the other nesessary cell relationship values
                    repItem.IDFieldName = "GroupID"
                    repItem.Table = "mastergroups"
                    repItem.Field = "Template"

                    'if creating new, remove the template id from the Local template
                    If createNewItems Then
                        'set the old id, will be used to replace objects found with the old id with the new one.
                        repItem.Old_Value = xmlElement("NewDataSet")("Table")("TemplateID").InnerText

                        'set the ID to zero so it will create a new template, this must be done after we save 
                        ' the old one.
                        xmlElement("NewDataSet")("Table")("TemplateID").InnerText = ""
                    End If

                    'import the template
                    repItem.New_Value = CStr(ImportXMLDataSet(xmlElement("NewDataSet"), "templates", createNewItems))

                    'add the repitem to the list for final processing
                    If createNewItems Then
                        replacements.Add(repItem)
                    End If

                    ' clear the repItem for future use
                    repItem = Nothing
                End If
            Case "schedule"
                ImportXMLDataSet(xmlElement("NewDataSet"), "schedules", createNewItems)
            Case "monitor"
                For Each elm As XmlElement In xmlElement.ChildNodes
                    importExpansionItems(elm, _ExpansionType.Monitor, createNewItems, NewID, OriginalID, replacements)
                Next
            Case "packedscript"

                For Each elm As XmlElement In xmlElement.ChildNodes
                    If elm.Name = "NewDataSet" Then
                        OriginalID = 0
                    End If
                    importExpansionItems(elm, _ExpansionType.PackedScript, createNewItems, NewID, OriginalID, replacements)
                Next
            Case "script"
                Dim i As Integer = NewID
                Dim y As Integer = OriginalID
                Dim replacementItem As New _ReplacementItem

                'set the new and original
                replacementItem.New_ItemID = CStr(i)
                replacementItem.Old_Value = xmlElement("NewDataSet")("Table")("ScriptID").InnerText
                For Each elm As XmlElement In xmlElement.ChildNodes
                    If elm.Name = "NewDataSet" Then
                        OriginalID = 0
                    End If
                    importExpansionItems(elm, _ExpansionType.Script, createNewItems, NewID, OriginalID, replacements)

                    replacementItem.New_Value = CStr(NewID)
                    If elm.Name = "NewDataSet" Then
                        If expansionType <> _ExpansionType.Script Then
                            Select Case expansionType
                                Case _ExpansionType.Group
                                    replacementItem.IDFieldName = "GroupID"
                                    replacementItem.Table = "groupscripts"
                                    replacementItem.Field = "ScriptID"
                                Case _ExpansionType.Monitor
                                    replacementItem.IDFieldName = "AgentID"
                                    replacementItem.Table = "agents"
                                    replacementItem.Field = "Changed"
                            End Select
                        End If
                        If createNewItems Then
                            replacements.Add(replacementItem)
                        End If
                    End If
                Next
                NewID = i
                OriginalID = y
                y = 0
                i = 0
                replacementItem = Nothing
            Case "scriptstep"
                If NewID > 0 Then


                    xmlElement("NewDataSet")("Table")("StepID").InnerText = ""
                    xmlElement("NewDataSet")("Table")("ScriptID").InnerText = CStr(NewID)
                    If OriginalID > 0 Then
                        Select Case xmlElement("NewDataSet")("Table")("FunctionID").InnerText
                            Case "72", "105", "107", "108", "134"
                                If IsNumeric(xmlElement("NewDataSet")("Table")("Param2").InnerText) Then
                                    xmlElement("NewDataSet")("Table")("Param2").InnerText = "1"
                                End If
                        End Select
                    End If
                End If
                ImportXMLDataSet(xmlElement("NewDataSet"), "scriptsteps", createNewItems)

            Case "scriptfolder"
                ' do nothing, the folder elemnt is just a placeholder

            Case "search"
                Dim replacementItem As New _ReplacementItem

                'set the new and original
                replacementItem.New_ItemID = CStr(NewID)

                replacementItem.IDFieldName = "GroupID"
                If createNewItems Then
                    replacementItem.Old_Value = xmlElement("NewDataSet")("Table")("SensID").InnerText
                    xmlElement("NewDataSet")("Table")("SensID").InnerText = ""
                End If
                replacementItem.New_Value = CStr(ImportXMLDataSet(xmlElement("NewDataSet"), "sensorchecks", createNewItems))
                replacementItem.Table = "mastergroups"
                replacementItem.Field = "AutoJoinScript"
                If createNewItems AndAlso replacementItem.New_Value <> CStr(NewID) Then
                    If replacementItem.New_Value <> "-9999" Then
                        replacements.Add(replacementItem)
                    End If
                End If
                replacementItem = Nothing
            Case "extradatafield"
                Dim strExtrafieldid = CInt(objdbfrm.GetValue("Select ID From Extrafield Where LtGuid=" & CheckString(xmlElement("NewDataSet")("Table")("LtGuid").InnerText), "-9999"))

                ' if already existing then update instead of insert the id
                If strExtrafieldid > 0 Then
                    xmlElement("NewDataSet")("Table")("ID").InnerText = strExtrafieldid.ToString
                    ImportXMLDataSet(xmlElement("NewDataSet"), "extrafield", False)
                Else
                    ' it does not exist so create a new one and get the ID generated back
                    xmlElement("NewDataSet")("Table").RemoveChild(xmlElement("NewDataSet")("Table")("ID"))
                    ImportXMLDataSet(xmlElement("NewDataSet"), "extrafield", True)

                End If
            Case "tool"
                'check for a like tool based on name and exe
                'if like tool exists, use the key for the exisiting tool, if not create one

                Dim repItem As New _ReplacementItem
                Dim strToolID As String = objdbfrm.GetValue("select AppID from availableapps where Name=" & CheckString(xmlElement("NewDataSet")("Table")("Name").InnerText, " and Filename=", True) & CheckString(xmlElement("NewDataSet")("Table")("Filename").InnerText), "0")
                If CInt(strToolID) > 0 Then
                    Dim sw As New IO.MemoryStream
                    objdbfrm.ExecuteDataTable("select * from availableapps where AppID='" & CStr(NewID) & "'").WriteXml(sw)
                    Dim sr As New IO.StreamReader(sw)
                    xmlElement.InnerXml = sr.ReadToEnd()
                    sr.Dispose()
                    sr = Nothing
                    sw.Dispose()
                    sw = Nothing
                    repItem.New_Value = strToolID
                Else
                    'set the id for folder to 0 and the parentId to root, then create it
                    xmlElement("NewDataSet")("Table")("FolderID").InnerText = ""
                    xmlElement("NewDataSet")("Table")("ParentID").InnerText = "0"
                    repItem.New_Value = CStr(ImportXMLDataSet(xmlElement("NewDataSet"), "scriptfolders", createNewItems))
                End If
                strToolID = Nothing

                'set the new and original
                repItem.New_ItemID = CStr(NewID)
                repItem.IDFieldName = "ScriptID"

                For Each elm As XmlElement In xmlElement.ChildNodes
                    repItem.Old_Value = elm("Table")("AppID").InnerText
                    importExpansionItems(elm, _ExpansionType.Tool, createNewItems, NewID, OriginalID, replacements)
                    repItem.New_Value = CStr(NewID)
                    repItem.Table = "scriptsteps"
                    repItem.Field = "Param2"
                    repItem.Extra = "and (FunctionID='68' or FunctionID='69')"
                    If createNewItems Then
                        replacements.Add(repItem)
                    End If
                Next
                NewID = CInt(repItem.New_ItemID)
                repItem = Nothing
            Case "file"
                writeFile(xmlElement, createNewItems)
        End Select
    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function will replace all IDs when the IDs do not match between the
    '   Expansion and the DB.
    ' </summary>
    ' <param name="item">The ReplacementItem to fix</param>
    ' ****************************************************************************
    Friend Sub replaceItem(item As _ReplacementItem)
        Try

            objdbfrm.SQLString = "update "
            With objdbfrm
                .SQLString &= item.Table & " SET " & item.Field & "=" & CheckString(item.New_Value, " where ", True)
                .SQLString &= item.IDFieldName & "="
                .SQLString &= CheckString(item.New_ItemID, " and ", True) & item.Field & "=" & CheckString(item.Old_Value,
                    " ", True) & item.Extra
            End With
            objdbfrm.Execute(objdbfrm.SQLString)

        Catch ex As Exception

        End Try

    End Sub

    ' ****************************************************************************
    ' <summary>
    '   This function insert into MySQL DB from a XMLDataSet.
    ' </summary>
    ' <param name="xmlElement">The XMLElement to convert to an XmlDataSet and add</param>
    ' <param name="table">The table to to insert into</param>
    ' <param name="createNewItems">Flag to create new items or overwrite existing items</param>
    ' ****************************************************************************
    Friend Function ImportXMLDataSet(xmlElement As XmlElement, table As String, Optional createNewItems As Boolean = True) As Integer
        'insert the extract 
        If createNewItems Then
            objdbfrm.SQLString = "insert into " & table & " ("
            For Each x As XmlElement In xmlElement("Table")
                objdbfrm.SQLString &= "`" & x.Name & "`,"
            Next
            objdbfrm.SQLString = objdbfrm.SQLString.TrimEnd(","c) & ") Values("
            For Each x As XmlElement In xmlElement("Table")
                objdbfrm.SQLString &= CheckString(x.InnerText, ",", True)
            Next
            objdbfrm.SQLString = objdbfrm.SQLString.TrimEnd(","c) & ");"
        Else
            'create an insert/update of the old row
            objdbfrm.SQLString = "insert into " & table & " ("
            For Each x As XmlElement In xmlElement("Table")
                objdbfrm.SQLString &= "`" & x.Name & "`,"
            Next
            objdbfrm.SQLString = objdbfrm.SQLString.TrimEnd(","c) & ") Values("
            For Each x As XmlElement In xmlElement("Table")
                objdbfrm.SQLString &= CheckString(x.InnerText, ",", True)
            Next
            objdbfrm.SQLString = objdbfrm.SQLString.TrimEnd(","c) & ")  ON DUPLICATE KEY UPDATE "

            For Each x As XmlElement In xmlElement("Table")
                objdbfrm.SQLString &= "`" & x.Name & "`=Values(`" & x.Name & "`),"
            Next
            objdbfrm.SQLString = objdbfrm.SQLString.TrimEnd(","c) & ";"
        End If

        Return objdbfrm.ExecuteSQLL(objdbfrm.SQLString)
    End Function


    ''Public structs
    ' ****************************************************************************
    ' <summary>
    '   struct for Expansion
    ' </summary>
    ' ****************************************************************************
    Friend Structure _Expansion
        Dim Name As String
        Dim Filename As String
        Dim Type As _ExpansionType
        Dim Data As XmlDocument
        Dim Extra As ArrayList

        Public Sub New(filename As String, table As String)
            'build a structure from a filename and table
            Me.Filename = filename
            Me.Type = findExpansionType(table)
            Me.Data = New XmlDocument
            Me.Extra = New ArrayList
        End Sub
        Public Sub New(filename As String, type As _ExpansionType)
            'build a structure from a filename and type
            Me.Filename = filename
            Me.Type = type
            Me.Data = New XmlDocument
            Me.Extra = New ArrayList
        End Sub

        Public Function Parse(filename As String) As _Expansion
            'update the values from the filename
            Return getExpansion(filename)
        End Function
    End Structure
    Friend Structure _ReplacementItem
        Dim New_ItemID As String
        Dim IDFieldName As String
        Dim Old_Value As String
        Dim New_Value As String
        Dim Table As String
        Dim Field As String
        Dim Extra As String
    End Structure

    ' ****************************************************************************
    ' <summary>
    '   Enum that dictates the Expansion types
    ' </summary>
    ' ****************************************************************************
    Friend Enum _ExpansionType
        Group
        Monitor
        Script
        Tool
        CustomMenu
        CustomCommand
        Client
        Contact
        PackedScript
        Search
    End Enum

    Public Delegate Sub ds_ProgressChanged(value As Integer, maxValue As Integer)
    Public Delegate Sub ds_StatusChanged(value As String)


    Private Class FolderData

        Public FolderId As Integer
        Public ParentId As Integer
        Public FolderName As String
        Public Processed As Boolean
        Public ResolvedId As Integer
    End Class
End Module
