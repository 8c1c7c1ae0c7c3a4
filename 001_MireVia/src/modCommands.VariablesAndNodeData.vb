' Resolves scoped variables into command text and fills a command-argument object from the
' selected tree node. DoCommandReplacement loads variable sets for a computer, its location and
' its client into one Hashtable, then substitutes them into up to three strings in place.
' FillLTANodeData reads the node's root label and depth to set client, location, computer, device,
' group or search IDs. It also links the node to any window already open for it. Both rely on
' module-level state: objdbCMD for database access, _localizer for label matching and
' g_OpenWindows for open windows.
#Region "Imports"
Imports MireVia.Classes
Imports MireVia.Enums
Imports EvvaLin.DataEngine
Imports DevExpress.LookAndFeel
Imports DevExpress.LookAndFeel.Helpers
Imports DevExpress.Skins
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports DevExpress.Utils
Imports EvvaLin.Data
Imports MireVia.Forms
Imports System.Reflection
Imports ICSharpCode.SharpZipLib
Imports System.Data.SqlClient
Imports DevExpress.XtraTab
Imports EvvaLin.Common
Imports System.Drawing
Imports EvvaLin.Core.Interfaces
Imports DevExpress.XtraNavBar
Imports MireVia.Utilities
Imports MireVia.xForms_Remote
Imports System.Data.Common
Imports EvvaLin.Controls
Imports System.Collections.Generic
#End Region

Partial Module modCommands

#Region "Variables"

#End Region

#Region "UI"
    Friend Sub DoCommandReplacement(ByRef Value1 As String, ByRef Value2 As String, ByRef Value3 As String, ComputerID As Integer, VarList As Hashtable)
        ' VarList is passed ByVal, so a table created here stays local. A table the caller passes
        ' in is filled in place and keeps the loaded variables afterwards.
        If VarList Is Nothing Then VarList = New Hashtable
        ' Computer-level sets load first, then location, then client. How a key already in the
        ' table is treated depends on LoadVariables.
        modMessageParser.LoadVariables(VarList, ComputerID, 1, objdbCMD.Conn, "%")
        modMessageParser.LoadVariables(VarList, ComputerID, 7, objdbCMD.Conn, "%")
        modMessageParser.LoadVariables(VarList, ComputerID, 8, objdbCMD.Conn, "%")
        modMessageParser.LoadVariables(VarList, ComputerID, 10, objdbCMD.Conn, "%")
        ' getLocationID and getClientID each run twice, one database lookup per call.
        modMessageParser.LoadVariables(VarList, getLocationID(ComputerID, objdbCMD), 1, objdbCMD.Conn, "%")
        modMessageParser.LoadVariables(VarList, getLocationID(ComputerID, objdbCMD), 10, objdbCMD.Conn, "%")
        modMessageParser.LoadVariables(VarList, getClientID(ComputerID, objdbCMD), 2, objdbCMD.Conn, "%")
        modMessageParser.LoadVariables(VarList, getClientID(ComputerID, objdbCMD), 11, objdbCMD.Conn, "%")
        ' A Nothing argument stays Nothing; every other value is rewritten through ByRef.
        If Value1 IsNot Nothing Then Value1 = modMessageParser.ReplaceVariables(Value1, VarList)
        If Value2 IsNot Nothing Then Value2 = modMessageParser.ReplaceVariables(Value2, VarList)
        If Value3 IsNot Nothing Then Value3 = modMessageParser.ReplaceVariables(Value3, VarList)
    End Sub

    ''' <summary>
    ''' Any exception is logged with the command name and not rethrown, so LTA may be left only
    ''' partly filled.
    ''' </summary>
    Friend Sub FillLTANodeData(ByRef LTA As EvvaLinCommandArgs)
        Try
            ' A node with no TreeView skips classification and the open-window lookup, but still
            ' reaches the tag fallback and tagData below.
            If LTA.Node.TreeView IsNot Nothing Then
                Dim TopNodeText As String
                TopNodeText = TopNode(LTA.Node.FullPath)

                ' Root labels match either the literal English text or the localized string, so
                ' both UI languages classify the same way.
                Select Case TopNodeText
                    'EvvaLin Control Center|Admin|Alerts|Agents|History|Operations|Scripts|Clients|Groups|Searches|Contacts
                    Case "EvvaLin Control Center", "Admin", "Alerts", "Agents", "History", "Operations", "Scripts", "Contacts", _
                         _localizer.GetString("Global", "Admin", True), _
                         _localizer.GetString("Global", "Alerts", True), _
                         _localizer.GetString("Global", "Agents", True), _
                         _localizer.GetString("Global", "History", True), _
                         _localizer.GetString("Global", "Operations", True), _
                         _localizer.GetString("Global", "Scripts", True), _
                         _localizer.GetString("Global", "Contacts", True)
                        LTA.bAllClients = True
                        Exit Select
                    Case "Clients", _localizer.GetString("Global", "Clients", True)
                        ' Each depth reads the tag of the node itself or of an ancestor. At depth
                        ' 2 the node's tag is the client ID. At depth 3 a Contacts node takes its
                        ' parent's tag as the client ID, and any other node gives a location ID.
                        Select Case NodeDepth(LTA.Node.FullPath)
                            Case 1
                                LTA.bAllClients = True
                            Case 2
                                LTA.bAllLocations = True
                                LTA.ClientID = CType(LTA.Node.Tag, Integer)
                            Case 3
                                If LTA.Node.Text = "Contacts" OrElse LTA.Node.Text = _localizer.GetString("Global", "Contacts", True) Then
                                    LTA.bAllLocations = True
                                    LTA.ClientID = CType(LTA.Node.Parent.Tag, Integer)
                                Else
                                    LTA.bAllComputers = True
                                    LTA.LocationID = CType(LTA.Node.Tag, Integer)
                                End If
                            Case 4
                                ' At depth 4 the Network and Retired Assets folders mean all
                                ' computers of the parent location; any other node's tag is a
                                ' computer ID.
                                If LTA.Node.Text <> "Network" AndAlso LTA.Node.Text <> _localizer.GetString("Global", "Network", True) AndAlso
                                        LTA.Node.Text <> "Retired Assets" AndAlso LTA.Node.Text <> _localizer.GetString("Global", "RetiredAssets", True) Then
                                    LTA.computerID = CType(LTA.Node.Tag, Integer)
                                Else
                                    LTA.bAllComputers = True
                                    LTA.LocationID = CType(LTA.Node.Parent.Tag, Integer)
                                End If
                            Case 5
                                If LTA.Node.Parent.Text = "Network" OrElse LTA.Node.Parent.Text = _localizer.GetString("Global", "Network", True) Then
                                    ' An untagged node under Network leaves NetDeviceID at
                                    ' whatever value it already had.
                                    If LTA.Node.Tag IsNot Nothing Then LTA.NetDeviceID = CType(LTA.Node.Tag, Integer)
                                Else
                                    LTA.computerID = CType(LTA.Node.Parent.Tag, Integer)
                                End If
                            Case 6
                                ' Depths 6 and 7 climb two and three parents to reach the computer
                                ' node's tag.
                                LTA.computerID = CType(LTA.Node.Parent.Parent.Tag, Integer)
                            Case 7
                                LTA.computerID = CType(LTA.Node.Parent.Parent.Parent.Tag, Integer)
                        End Select
                        Exit Select
                    Case "Groups", _localizer.GetString("Global", "Groups", True)
                        ' A node whose image is a group image or index 30 or 31 supplies its own
                        ' tag as GroupID.
                        If ImageIsGroup(LTA.Node.ImageIndex) Or LTA.Node.ImageIndex = 30 Or LTA.Node.ImageIndex = 31 Then
                            LTA.GroupID = CType(LTA.Node.Tag, Integer)
                        Else
                            ' Otherwise, a node with a network-device image counts as a device
                            ' only when the first branch entry has a group image.
                            Dim PNode() As TreeNode = GetBranch_TopFirst(LTA.Node)
                            If PNode.Length > 0 AndAlso ImageIsGroup(PNode(0).ImageIndex) AndAlso ImageIsNetworkDevice(LTA.Node.ImageIndex) Then
                                LTA.NetDeviceID = CType(LTA.Node.Tag, Integer)
                                LTA.tagData = LTA.Node.Tag.ToString
                            End If
                        End If
                        Exit Select
                    Case "Searches", _localizer.GetString("Global", "Searches", True)
                        Select Case LTA.Node.ImageIndex
                            ' Only image indices 191, 192 and 193 carry a search ID; any other
                            ' node under Searches sets nothing here.
                            Case 191, 192, 193
                                LTA.SearchID = CType(LTA.Node.Tag, Integer)
                        End Select
                        Exit Select
                End Select
                If g_OpenWindows.List.ContainsKey(LTA.Node.FullPath) Then
                    LTA.Nodekey = LTA.Node.FullPath
                    ' TargetForm is set only when the registered entry is a Form; Nodekey is set
                    ' for any entry.
                    If TypeOf g_OpenWindows.List(LTA.Node.FullPath) Is Form Then LTA.TargetForm = CType(g_OpenWindows.List(LTA.Node.FullPath), Form)
                End If
            End If

            If IsNumeric(LTA.Node.Tag) Then
                ' This fallback runs after every branch above. For example, a group node tagged 12
                ' gets GroupID 12 and then computerID 12, as long as computerID is 0 and
                ' NetDeviceID is -1.
                If LTA.computerID = 0 AndAlso LTA.NetDeviceID = -1 Then LTA.computerID = CInt(LTA.Node.Tag)
            End If

            ' tagData takes the tag's text for every tagged node, overwriting the value set in the
            ' group branch.
            If LTA.Node.Tag IsNot Nothing Then LTA.tagData = LTA.Node.Tag.ToString
        Catch ex As Exception
            g_Logger.LogEventHandler("FillLTANodeData " & LTA.CommandName, ex)
        End Try
    End Sub
#End Region


End Module
