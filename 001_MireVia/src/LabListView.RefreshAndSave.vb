' Reloads the list's data on a background worker, saves each named list's view settings to the
' current user's registry, and resets the list's menus and filters. RefreshListData empties the
' visible list and hands the page number, the page size and two built SQL strings to
' bgwRefreshList. If the worker is still busy, it cancels the worker and records a pending refresh
' instead. m_Loading and m_Saving stop a load or a save from starting again while one is already
' running. SaveListInfo either writes settings under a subkey named by m_SettingsName or deletes
' that subkey.
Imports System.ComponentModel
Imports Microsoft.Win32
Imports EvvaLin.Interfaces

Partial Public Class LabListView
    Inherits System.Windows.Forms.UserControl
    Implements ILabListView

    Private Sub RefreshListData()
        Try
            ' While the worker is busy, the list is left untouched; the call only requests
            ' cancellation and flags that another refresh is wanted.
            If bgwRefreshList.IsBusy Then
                bgwRefreshList.CancelAsync()
                m_PendingRefresh = True
                Return
            End If
            If m_Loading Then Exit Sub
            m_Loading = True
            Cursor = Cursors.WaitCursor
            txtPageSize.Text = m_PageSize.ToString
            With lstMain
                .BeginUpdate()
                .SelectedItems.Clear()
                .Items.Clear()
                .ListViewItemSorter = Nothing
                .EndUpdate()
            End With
            barProgress.Style = ProgressBarStyle.Blocks
            barProgress.Visible = True
            ' The worker receives the values in this order: page number, page size, then the two
            ' SQL strings.
            Dim args() As Object = {m_PageNo, m_PageSize, BuildSQLPageSize(), BuildSQL()}
            bgwRefreshList.RunWorkerAsync(args)
        Catch ex As Exception
            ' Errors are logged at information level and are not rethrown.
            g_Logger.LogEvent("refresh List " & ex.Message, EventLogEntryType.Information, 1, False)
        End Try
    End Sub
    Public Sub SaveListInfo() Implements ILabListView.SaveListInfo
        ' The flag is cleared at the end even after a failure, because every exception in between
        ' is caught.
        If m_Saving Then Exit Sub
        m_Saving = True
        Try
            ' An empty name or "Generic1" means nothing is persisted, and any stored "Generic1"
            ' tree is removed; errors such as a missing key are ignored.
            If m_SettingsName = "" OrElse m_SettingsName = "Generic1" Then
                Try
                    If m_SettingsName <> "" Then Registry.CurrentUser.DeleteSubKeyTree("Software\Evvalin\Client\Lists\" & m_SettingsName)
                Catch
                End Try
            Else
                ' The old tree is wiped first so that filter and column values from an earlier
                ' save do not linger.
                If m_SaveSearch Or m_ClearSearch Then
                    Try
                        Registry.CurrentUser.DeleteSubKeyTree("Software\Evvalin\Client\Lists\" & m_SettingsName)
                    Catch
                    End Try
                End If
                If Not m_RestoreDefault Then
                    Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Evvalin\Client\Lists\" & m_SettingsName)
                    Try
                    key.SetValue("SaveSearch", m_SaveSearch)
                    If m_SaveSearch Then
                        key.SetValue("SortField", m_SortField)
                        key.SetValue("GroupField", m_GroupField)
                        key.SetValue("PageSize", m_PageSize)
                        key.SetValue("SortOrder", m_SortOrder)
                        ' A value of 2 is written when the combo box has already been disposed.
                        key.SetValue("RefreshTime", If(cbxRefreshTime.IsDisposed, 2, cbxRefreshTime.SelectedIndex))
                        key.SetValue("AutoRefresh", m_AutoRefresh)
                        key.SetValue("SearchAll", m_SearchAll)
                        key.SetValue("WildSearch", m_WildSearch)
                        key.SetValue("ClearSearch", m_ClearSearch)
                        ' Any caption other than "No Filter" is stored as an active filter.
                        If btnFilter.Text = "No Filter" Then
                            key.SetValue("Filter", False)
                        Else
                            key.SetValue("Filter", True)
                        End If
                        ' For each checked filter, the combo box index comes from sub-item 0, and
                        ' the text of sub-item 1 is stored only when there is more than one
                        ' sub-item.
                        For Each I As ToolStripMenuItem In btnFilter.DropDownItems
                            If I.Checked Then
                                If I.DropDownItems.Count > 1 Then
                                    If TypeOf I.DropDownItems(0) Is ToolStripComboBox Then
                                        key.SetValue(I.Text & "_FilterIndex", DirectCast(I.DropDownItems(0), ToolStripComboBox).SelectedIndex)
                                    End If
                                    key.SetValue(I.Text & "_FilterText", I.DropDownItems(1).Text)
                                Else
                                    If TypeOf I.DropDownItems(0) Is ToolStripComboBox Then
                                        key.SetValue(I.Text & "_FilterIndex", DirectCast(I.DropDownItems(0), ToolStripComboBox).SelectedIndex)
                                    End If
                                End If
                            End If
                        Next
                        ' Each column title is stored at its DisplayIndex, so the array records
                        ' the order on screen rather than the order in the collection.
                        Dim Colums(lstMain.Columns.Count - 1) As String
                        For Each I As ColumnHeader In lstMain.Columns
                            Colums(I.DisplayIndex) = I.Text
                            key.SetValue(I.Text & "_Tag", CInt(I.Tag))
                            ' Tag is treated as bit flags: bit 1 skips saving the width and bit 2
                            ' skips saving the alignment. For example, a Tag of 3 saves only the
                            ' Tag itself.
                            If (CInt(I.Tag) And 1) = 0 Then
                                key.SetValue(I.Text & "_Width", I.Width)
                            End If
                            If (CInt(I.Tag) And 2) = 0 Then
                                key.SetValue(I.Text & "_Align", CInt(I.TextAlign))
                            End If
                        Next
                        key.SetValue("Columns", Colums)
                    End If
                    Finally
                        ' The key is closed even if one of the writes throws.
                        key.Close()
                        key = Nothing
                    End Try
                Else
                    ' Restoring the defaults removes all stored settings for this list.
                    Try
                        Registry.CurrentUser.DeleteSubKeyTree("Software\Evvalin\Client\Lists\" & m_SettingsName)
                    Catch
                    End Try
                End If
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Save List " & ex.Message, EventLogEntryType.Information, 1, False)
        End Try
        m_Saving = False
    End Sub
    Public Sub ClearList() Implements ILabListView.ClearList
        m_SetupRun = False

        ' Items are removed from the front, so the last seven menu items are kept.
        Do Until cmsListMenu.MenuItems.Count <= 7
            cmsListMenu.MenuItems.RemoveAt(0)
        Loop
        Dim key As ToolStripComboBox
        For Each key In tsFilter.Items
            key.Items.Clear()
        Next

        ' Paging starts again from the first page.
        m_PageNo = 1
    End Sub
End Class
