' Turns a UI event into commands: sendCommand gets the command arguments for the sender and passes
' each one to ProcessCommand, once per numeric-tagged row for search results. A shift-click opens
' a script window from the SavedScript queue, at most once per call, and the queue is then
' emptied.
Imports IxbeDor
Imports MireVia.Localization
Imports MireVia.Forms
Imports System.Drawing.Bitmap
Imports System.Windows.Forms
Imports System.Net.Sockets
Imports System.Collections
Imports EvvaLin.Properties
Imports System.Reflection
Imports CrystalDecisions.Shared
Imports System.Drawing.Drawing2D
Imports EvvaLin
Imports System.Net.Mail
Imports EvvaLin.Settings
Imports EvvaLin.Classes
Imports System.Data.SqlClient
Imports AlveRia
Imports EvvaLin.Connections
Imports System.Data.DataTableExtensions
Imports Microsoft.Win32
Imports System.Management
Imports Microsoft.VisualBasic.FileIO
Imports MireVia.Classes
Imports MELVERO
Imports VeltaVel
Imports DevExpress.Utils

Module modCommands
    Private _localizer As LocalizationService = LocalizationService.Instance
    Private bCommandSent As Boolean
    ''' <summary>
    ''' Queue that sendCommand checks on a shift-click and clears once all arguments are handled.
    ''' </summary>
    Friend SavedScript As Collections.Queue

    Friend Sub sendCommand(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'Get Command Arguments
            Dim CommandArgs() As EvvaLinCommandArgs = GetCommandLocation(sender, e)
            ' Ensures at most one script window opens per call, even when several arguments are
            ' shift-clicked.
            Dim bShoppingCartSent As Boolean = False
            For Each CommandArg As EvvaLinCommandArgs In CommandArgs
                If CommandArg Is Nothing Then
                    Continue For
                Else
                    Select Case CommandArg.Nodekey
                        Case "TicketSearch\Search" 'Selecting Search Results
                            ' Each row's numeric tag is written into computerID before the same
                            ' argument object is processed again, so ProcessCommand sees one row
                            ' at a time; rows with non-numeric tags are skipped.
                            For Each objItem As ListViewItem In CommandArg.ListItems
                                If IsNumeric(objItem.Tag) Then
                                    CommandArg.computerID = CInt(objItem.Tag)
                                    ProcessCommand(CommandArg, Nothing)
                                End If
                            Next
                        Case Else
                            ProcessCommand(CommandArg, Nothing)
                    End Select
                    If CommandArg.ShiftClicked And Not bShoppingCartSent Then
                        If SavedScript.Count > 0 Then
                            objFrmMain.OpenWindow_Script(Nothing, Nothing, SaveScript())
                        End If
                        bShoppingCartSent = True
                    End If
                End If
            Next
            ' Cleared after the loop so queued entries don't carry into the next command; an
            ' exception skips this and is logged instead.
            If SavedScript IsNot Nothing Then SavedScript.Clear()
        Catch ex As Exception
            g_Logger.LogEventHandler("sendCommand", ex)
        End Try
    End Sub


End Module
