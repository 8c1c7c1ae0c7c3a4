' Rebuilds the Dashboards menu and the HUD buttons on the main toolstrip from the cached HUD data
' set. fillHUDS clears the menu, and when the user has dashboard access it adds a new-HUD entry
' and a disabled-HUDs submenu. It then strips toolstrip items whose Tag is numeric and adds one
' menu item per HUD row, plus a toolbar button for enabled rows flagged ShowInToolbar. Every item
' sends clicks to HUDMenuClick and carries the HudID in its Tag. Any exception ends the rebuild
' silently and keeps whatever was already added.
Option Strict On
Option Explicit On
Imports MireVia.modMain
Imports EvvaLinCommon.db
Imports IxbeDor
Imports System.Windows
Imports System.Windows.Forms
Imports EvvaLin.Data.AssignmentManager
Imports EvvaLin.Data.LabVIEW
Imports EvvaLin.Interfaces.Localization

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Methods "

    Private Sub fillHUDS( _
        ByRef objdb As db _
    )


        Try
            Dim dsHUDS As DataSet
            Dim objDR As DataRow

            Dim objMenuItem As MenuItem
            Dim objMIDisabled As MenuItem = Nothing

            'Start fresh, initialize collections...
            If DashboardsMenu IsNot Nothing Then
                DashboardsMenu.MenuItems.Clear()
                ' The new-HUD entry and the disabled-HUDs submenu exist only when DashboardsMenu
                ' is set and the Dashboard permission is granted. Otherwise objMIDisabled stays
                ' Nothing and disabled rows are left out.
                If (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Dashboard)) Then
                    DashboardsMenu.MenuItems.Add(FormLocalizer.GetString("DashboardsMenu_NewHUD.Text"), AddressOf HUDMenuClick)

                    objMIDisabled = DashboardsMenu.MenuItems.Add(FormLocalizer.GetString("DashboardsMenu_DisabledHUDs.Text"))
                End If
            End If
            Dim blnModOK As Boolean = False

            ' Removing from tsMain.Items inside For Each would break the enumeration, so each pass
            ' removes one numeric-tagged item and starts over. The loop ends after a full pass
            ' finds none, which clears the HUD buttons added by an earlier call.
            Do
                blnModOK = False
                For Each objTB As ToolStripItem In tsMain.Items
                    If IsNumeric(objTB.Tag) Then
                        tsMain.Items.RemoveByKey(objTB.Name)
                        blnModOK = True
                        Exit For
                    End If
                Next
            Loop Until Not blnModOK

            dsHUDS = objCache.RSHuds

            If dsHUDS IsNot Nothing Then
                ' Rows are read from the first table by the columns HudID, Enabled, Name,
                ' MenuTitle, ShowInToolbar and Icon.
                If dsHUDS.Tables(0).Rows.Count > 0 Then
                    For Each objDR In dsHUDS.Tables(0).Rows
                        ' Enabled and disabled items alike get the integer HudID as Tag and the
                        ' click handler.
                        objMenuItem = New MenuItem With {.Tag = CInt(objDR("HudID"))}
                        With objMenuItem
                            AddHandler .Click, AddressOf HUDMenuClick

                            If CInt(objDR("Enabled")) = 1 Then
                                ' Known built-in names get localized text, and any other name uses
                                ' its MenuTitle as stored. A row named "NOC" shows the
                                ' DashboardsMenu_NOC.Text string, while a custom row shows its
                                ' MenuTitle.
                                Select Case objDR("Name").ToString
                                    Case "Alerts and Status"
                                        .Text = FormLocalizer.GetString("DashboardsMenu_AlertsandStatus.Text")

                                    Case "Maintenance Modes"
                                        .Text = FormLocalizer.GetString("DashboardsMenu_MaintenanceModes.Text")

                                    Case "Monitors"
                                        .Text = FormLocalizer.GetString("DashboardsMenu_Monitors.Text")

                                    Case "NOC"
                                        .Text = FormLocalizer.GetString("DashboardsMenu_NOC.Text")

                                    Case "NOC Overview"
                                        .Text = FormLocalizer.GetString("DashboardsMenu_NOCOverview.Text")

                                    Case "Patch Status"
                                        .Text = FormLocalizer.GetString("DashboardsMenu_PatchStatus.Text")

                                    Case "Scripting Overview"
                                        .Text = FormLocalizer.GetString("DashboardsMenu_ScriptingOverview.Text")

                                    Case "Tickets Overview"
                                        .Text = FormLocalizer.GetString("DashboardsMenu_TicketsOverview.Text")

                                    Case Else
                                        .Text = objDR("MenuTitle").ToString
                                End Select

                                DashboardsMenu.MenuItems.Add(objMenuItem)

                                If CBool(objDR("ShowInToolbar")) Then
                                    Dim tbbHUD As New ToolStripButton(objDR("Name").ToString, Nothing, AddressOf HUDMenuClick)

                                    ' The key joins Name and HudID, so "NOC" with HudID 7 becomes
                                    ' "TbbNOC7", which the removal loop passes to RemoveByKey.
                                    tbbHUD.Name = "Tbb" & objDR("Name").ToString & objDR("HudID").ToString
                                    ' The Tag holds the HudID as a string, so IsNumeric matches it
                                    ' on the next rebuild and the button gets removed.
                                    tbbHUD.Tag = objDR("HudID").ToString
                                    If Not objDR.IsNull("Icon") Then
                                        Dim ImageArr() As Byte = CType(objDR("Icon"), Byte())
                                        Dim strm As IO.MemoryStream

                                        ' A null or empty Icon leaves the button without an image.
                                        ' Otherwise the bytes are read as an icon, and ToBitmap
                                        ' makes a separate bitmap before the icon is disposed.
                                        If ImageArr.Length > 0 Then
                                            strm = New IO.MemoryStream(ImageArr)
                                            Using icoHUD As New Drawing.Icon(strm)
                                                tbbHUD.Image = icoHUD.ToBitmap
                                            End Using
                                            strm.Close()
                                            strm.Dispose()
                                            strm = Nothing
                                        End If
                                    End If
                                    tsMain.Items.Add(tbbHUD)

                                End If
                            Else
                                ' Disabled HUDs go under the submenu with their untranslated
                                ' MenuTitle. When there is no submenu, they are not added
                                ' anywhere.
                                If objMIDisabled IsNot Nothing Then
                                    .Text = objDR("MenuTitle").ToString
                                    objMIDisabled.MenuItems.Add(objMenuItem)
                                End If
                            End If
                        End With

                    Next
                End If
            End If

            Try
                ' Any error from Dispose, including when dsHUDS is Nothing, is swallowed so the
                ' submenu check below still runs.
                dsHUDS.Dispose()
            Catch
            End Try

            dsHUDS = Nothing

            ' Hides the disabled-HUDs submenu when no disabled rows were added, so it never shows
            ' up empty.
            If objMIDisabled IsNot Nothing AndAlso objMIDisabled.MenuItems.Count = 0 Then
                objMIDisabled.Visible = False
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
