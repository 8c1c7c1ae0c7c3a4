Imports System.Xml
Imports EvvaLin.Interfaces

''' <summary>
''' The debugging settings of the steps of a script run in the debugger (breakpoints and result
''' overrides), kept per script, section (2 Then, 3 Else) and step, and the thread of the
''' debugged run. ToXml gives them in the form GetDebugInformation reads back from
''' LT_ScriptDebugging.
''' </summary>
Public Class clsScriptDebuggingInformation

    Private Class StepSettings
        Public ScriptId As Integer
        Public Section As Integer
        Public StepNumber As Integer
        Public BreakPoint As Boolean
        Public OverrideSet As Integer
        Public OverrideResult As String
    End Class

    Private ReadOnly _steps As New SortedDictionary(Of String, StepSettings)

    ''' <summary>
    ''' The thread of the debugged script run (the agent reports it when the run starts); the
    ''' control commands name it.
    ''' </summary>
    Public Property ThreadId As Integer

    ''' <summary>
    ''' Sets the settings of one step, replacing those set before. overrideSet is 0 for none, 1 a
    ''' forced success and 2 a forced failure, with overrideResult as the output.
    ''' </summary>
    Public Sub SetStepDebuggingInformation(ByVal scriptId As Integer, ByVal section As Integer, ByVal stepNumber As Integer, ByVal breakPoint As Boolean, ByVal overrideSet As Integer, ByVal overrideResult As String)
        _steps(String.Format("{0:D10}|{1}|{2:D6}", scriptId, section, stepNumber)) = New StepSettings With {
            .ScriptId = scriptId, .Section = section, .StepNumber = stepNumber, .BreakPoint = breakPoint,
            .OverrideSet = overrideSet, .OverrideResult = If(overrideResult, "")}
    End Sub

    ''' <summary>
    ''' Drops every step setting.
    ''' </summary>
    Public Sub ClearDebugInfo()
        _steps.Clear()
    End Sub

    ''' <summary>
    ''' The settings as XML: ScriptDebugging / Scripts / one Script element per script, holding
    ''' its ScriptId and then a Step (Section, Number, BreakPoint, CommandOverride, CommandOutput)
    ''' per set step.
    ''' </summary>
    Public Function ToXml() As String
        Dim doc As New XmlDocument
        Dim root As XmlElement = doc.CreateElement("ScriptDebugging")
        doc.AppendChild(root)
        Dim scripts As XmlElement = doc.CreateElement("Scripts")
        root.AppendChild(scripts)
        Dim scriptNode As XmlElement = Nothing
        Dim currentScript As Integer = -1
        For Each settings As StepSettings In _steps.Values
            If scriptNode Is Nothing OrElse settings.ScriptId <> currentScript Then
                currentScript = settings.ScriptId
                scriptNode = doc.CreateElement("Script")
                scripts.AppendChild(scriptNode)
                AddText(scriptNode, "ScriptId", currentScript.ToString())
            End If
            Dim stepNode As XmlElement = doc.CreateElement("Step")
            scriptNode.AppendChild(stepNode)
            AddText(stepNode, "Section", settings.Section.ToString())
            AddText(stepNode, "Number", settings.StepNumber.ToString())
            AddText(stepNode, "BreakPoint", settings.BreakPoint.ToString())
            AddText(stepNode, "CommandOverride", settings.OverrideSet.ToString())
            AddText(stepNode, "CommandOutput", settings.OverrideResult)
        Next
        Return doc.OuterXml
    End Function

    Private Shared Sub AddText(ByVal parent As XmlElement, ByVal name As String, ByVal text As String)
        Dim node As XmlElement = parent.OwnerDocument.CreateElement(name)
        node.InnerText = text
        parent.AppendChild(node)
    End Sub

End Class

''' <summary>
''' The script debugger's progress display, its change notice, and the storing of its settings.
''' </summary>
Partial Public Class frmScripts

    ''' <summary>
    ''' Shows the debugger's progress (0-100) and what it is doing.
    ''' </summary>
    Private Sub UpdateProgressBarValue(ByVal value As Integer, ByVal text As String)
        ProgressBarStartup.Value = Math.Max(ProgressBarStartup.Minimum, Math.Min(ProgressBarStartup.Maximum, value))
        LabelProgressText.Text = text
    End Sub

    ''' <summary>
    ''' Starts following a debugger action: the timer (mainLoopCtrlTimer) then waits for the
    ''' agent through the states of that action, from state on.
    ''' </summary>
    Private Sub StartTrackingProgress2(ByVal tracking As ProgressTracking, ByVal state As ProgressTrackingState)
        _progressTracking = tracking
        _progressTrackingState = state
        _progressTracingObject = Nothing
        ' The tracking gives up when the agent does not answer in time (see the timer).
        safetyTimestamp = Date.Now
    End Sub

    ''' <summary>
    ''' Tells the listeners (the other windows of the debugged script) that a step line or the
    ''' debugging settings changed (ScriptDebuggingInfo.TYPE_LINE_CHANGE or
    ''' TYPE_DEBUGGING_INFO_CHANGE).
    ''' </summary>
    Private Sub NotifyAboutDebuggingChange(ByVal infoType As Integer)
        RaiseEvent OnDebuggingChange(Me, New ScriptDebuggingInfo(infoType))
    End Sub

    ''' <summary>
    ''' Takes the variables shown now as the base the next refresh compares against, so changed
    ''' values can be told apart.
    ''' </summary>
    Private Sub InitializeVarCompares()
        VarInternalCompare = New Hashtable
        VarUserCompare = New Hashtable
        For Each item As ListViewItem In ListViewInternalVariables.Items
            VarInternalCompare(item.Text) = If(item.SubItems.Count > 1, item.SubItems(1).Text, "")
        Next
        For Each item As ListViewItem In ListViewScriptVariables.Items
            VarUserCompare(item.Text) = If(item.SubItems.Count > 1, item.SubItems(1).Text, "")
        Next
    End Sub

    ''' <summary>
    ''' Stores the debugging settings of a user for a master script (its sub-scripts included) in
    ''' LT_ScriptDebugging, one row per script and user. parentScriptId, description, state and
    ''' computer describe the run the settings were made in; the row keeps the settings.
    ''' </summary>
    Private Sub writeDebugXML(ByVal scriptId As Integer, ByVal parentScriptId As Integer, ByVal userId As Integer, ByVal description As String, ByVal state As Integer, ByVal computerId As Integer, ByVal debugInfo As clsScriptDebuggingInformation)
        Try
            Dim remove As New ParameterizedQuery With {.Query = "DELETE FROM LT_ScriptDebugging WHERE ScriptId=@script AND UserId=@user"}
            remove.Parameters.Add(New QueryParameter("@script", scriptId.ToString()))
            remove.Parameters.Add(New QueryParameter("@user", userId.ToString()))
            objDB.ParameterizedNonQuery(remove)
            Dim insert As New ParameterizedQuery With {.Query = "INSERT INTO LT_ScriptDebugging (ScriptId, UserId, DebuggingInformation) VALUES (@script, @user, @info)"}
            insert.Parameters.Add(New QueryParameter("@script", scriptId.ToString()))
            insert.Parameters.Add(New QueryParameter("@user", userId.ToString()))
            insert.Parameters.Add(New QueryParameter("@info", debugInfo.ToXml()))
            objDB.ParameterizedNonQuery(insert)
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error writing the debug information of script " & scriptId & ": " & ex.Message)
        End Try
    End Sub

End Class
