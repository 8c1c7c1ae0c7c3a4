' Builds navigation tree items for the maximized monitors tile and gathers plugin data contexts
' that appear as child entries under them. CreateIntegrations produces the title-to-context
' dictionary that CreateNavItem turns into child items.
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Controls
Imports IxbeDor.Integrations.ViewProvider.Interfaces
Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized.Monitors
    Module MonitorsTileFactory
        ''' <summary>
        ''' Each dictionary entry becomes an unselected child with its key as header, the shared
        ''' childCommand, its data context as command parameter and the parent's margin; children
        ''' keep the dictionary's enumeration order.
        ''' </summary>
        Friend Function CreateNavItem(header As String, command As System.Windows.Input.ICommand,
                                      commandParameter As MonitorState?, isSelected As Boolean, margin As Windows.Thickness,
                                      children As System.Collections.Generic.IDictionary(Of String, IMaxMonitorTileDataContext),
                                      childCommand As System.Windows.Input.ICommand) As LTTreeNavItem
            Dim result As New LTTreeNavItem With {.Header = header, .Command = command, .CommandParameter = commandParameter,
                                        .IsSelected = isSelected, .Margin = margin}
            If children IsNot Nothing Then
                For Each child In children
                    result.Items.Add(New LTTreeNavItem With {.Header = child.Key, .Command = childCommand, .CommandParameter = child.Value, .IsSelected = False, .Margin = margin})
                Next
            End If
            Return result
        End Function

        Friend Function CreateIntegrations(plugins As System.Collections.ArrayList) As IDictionary(Of String, IMaxMonitorTileDataContext)
            Dim result As New Dictionary(Of String, IMaxMonitorTileDataContext)
            Dim viewTitle As String = Nothing

            If plugins IsNot Nothing AndAlso plugins.Count > 0 Then

                For Each view As IViewProvider(Of System.Windows.FrameworkElement, Object) In plugins
                    Dim createDataContextMethodInfo = view.GetType().GetMethod("CreateDataContext")
                    ' Reflection on the concrete CreateDataContext return type filters out plugins
                    ' whose contexts cannot be IMaxMonitorTileDataContext before any context is
                    ' created.
                    If GetType(IMaxMonitorTileDataContext).IsAssignableFrom(createDataContextMethodInfo.ReturnType) Then
                        Try
                            viewTitle = view.GetViewTitle()
                            ' Titles are dictionary keys, so when two plugins share a title the
                            ' first one added wins and later ones are skipped.
                            If result.ContainsKey(viewTitle) Then
                                Continue For
                            End If
                            result.Add(viewTitle, CType(view.CreateDataContext(objPlugin.PluginHost), IMaxMonitorTileDataContext))
                        Catch ex As Exception
                            ' A plugin that fails while giving its title or its context is logged
                            ' and left out, and the remaining plugins are still processed.
                            g_Logger.LogException(ex)
                        End Try
                    End If
                Next
            End If
            Return result
        End Function

    End Module

End Namespace
