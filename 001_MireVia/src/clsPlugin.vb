' Finds, loads and owns the application's add-ons, and serves them host data. LoadPlugins reads
' the enabled rows of the Plugins table and rewrites a local add-on file when it is absent or its
' MD5 differs from the stored source. It then loads each file's assembly and files every public
' concrete type under the interfaces it implements, some of them gated by per-add-on permission.
' Initialize passes PluginHost to each collected instance and DecommissionPlugins shuts them down,
' and both log failures per instance. The Get*Info functions turn one database row into the
' objects add-ons receive, and ImportClients and ImportContacts write records the user picks and
' push the re-read rows back to every add-on of that kind.
Imports EvvaLin.Interfaces
Imports EvvaLin.Controls
Imports System.Data.SqlClient
Imports System.Management
Imports System.IO
Imports EvvaLin.Library
Imports System.Data
Imports EvvaLin.Library.Security
Imports System.Collections.Generic

''' <summary>
''' Implements IPluginAcces2; the IPluginAcces members at the end return the live collections
''' declared below. Construction already loads every add-on, but none is initialized until
''' Initialize runs. Each LoadPlugins call replaces every collection with a fresh one.
''' </summary>
Public Class clsPlugin
    Implements EvvaLin.Interfaces.IPluginAcces2


    ''' <summary>
    ''' PluginID values of the enabled database rows, added before the row's file is checked or
    ''' downloaded, so an ID stays here even when writing its file failed and the add-on never
    ''' loads. A row whose file name repeats an earlier one, or whose GUID doesn't parse, throws
    ''' before this Add and is left out.
    ''' </summary>
    Friend LoadedPlugins As System.Collections.ArrayList
    Friend UnLoadedPlugins As System.Collections.ArrayList

    ''' <summary>
    ''' Holds at most one report add-on. LoadPlugins keeps the first IReport class it finds and
    ''' shows an error box for every later one; Nothing means no report add-on was found.
    ''' </summary>
    Friend Reports As EvvaLin.Interfaces.IReport

    ''' <summary>
    ''' The ArrayList fields are filled by the PluginInterfaceSimpleDefinition entries in
    ''' LoadPlugins, in load order. One instance can sit in several of them when its class
    ''' implements several of the listed interfaces.
    ''' </summary>
    Friend TicketPlugin As System.Collections.ArrayList
    Friend ClientPlugin As System.Collections.ArrayList
    Friend ContactPlugin As System.Collections.ArrayList
    Friend TabPlugin As System.Collections.ArrayList
    Friend Tab2Plugin As System.Collections.ArrayList
    Friend Tab3Plugin As System.Collections.ArrayList
    Friend MenuPlugin As System.Collections.ArrayList
    Friend PolicyPlugin As System.Collections.ArrayList
    Friend ExportPlugin As System.Collections.ArrayList
    Friend TimePlugin As System.Collections.ArrayList
    Friend AlertPlugin As System.Collections.ArrayList
    ''' <summary>
    ''' Keyed by the Integer that PluginInterfaceControlMonitorKeyProvider gives each instance;
    ''' CommandPlugin below uses PluginInterfaceControlCommandKeyProvider the same way. Initialize
    ''' and DecommissionPlugins walk both through Values, so their order is the Hashtable's and not
    ''' load order.
    ''' </summary>
    Friend MonitorPlugin As System.Collections.Hashtable
    Friend CommandPlugin As System.Collections.Hashtable
    Friend TimerPlugin As System.Collections.ArrayList
    Friend SpellPlugin As System.Collections.ArrayList
    Friend AvPlugin As System.Collections.ArrayList
    ' The add-on views (IViewProvider(Of FrameworkElement, Object)) the computer screen's tiles host.
    Friend PluginViewProviders As System.Collections.ArrayList
    ' The add-ons' entries of the category explorer (ICategoryExplorerItem) and of the New menu
    ' (INewActionItem), by their Guid.
    Friend CategoryExplorerPlugins As System.Collections.Hashtable
    Friend NewActionPlugins As System.Collections.Hashtable

    ''' <summary>
    ''' Emptied at the start of LoadPlugins and, through modMain.objPlugin, at the start of
    ''' Initialize; nothing else in this class writes it.
    ''' </summary>
    Friend Plugins As String
    ''' <summary>
    ''' Counts stores, not types. The report add-on adds one, and every definition that stores an
    ''' instance adds one, so a class implementing both ITicket and IMenu (with menu access granted)
    ''' adds 2.
    ''' </summary>
    Friend PluginCount As Integer



    ''' <summary>
    ''' Created once in the constructor; Initialize passes this same object to every add-on's
    ''' Initialize.
    ''' </summary>
    Friend PluginHost As clsPluginHost
    Friend ConnectwisePlugin As Integer
    ''' <summary>
    ''' These keyed tables are filled in LoadPlugins. Custom menus, functions, schedules and URL
    ''' handlers are keyed by String, service commands by Integer, and custom permissions by Guid,
    ''' each key coming from the matching key provider type.
    ''' </summary>
    Friend CustomMenuPlugin As System.Collections.Hashtable
    Friend FunctionsPlugin As System.Collections.Hashtable
    ''' <summary>
    ''' After all files load, its values are copied into objCache.Commands by CommandNumber, and for
    ''' each number the first value seen is kept.
    ''' </summary>
    Friend SvcCommandsList As System.Collections.Hashtable
    Friend SchedulePlugin As System.Collections.Hashtable
    Friend UrlPlugin As System.Collections.Hashtable
    ''' <summary>
    ''' Instances of the general IPlugin interface, handed out through the IPluginAcces2.Plugins
    ''' property.
    ''' </summary>
    Friend IPlugins As System.Collections.ArrayList
    ''' <summary>
    ''' Filled only for add-ons the current user may access, because the backup definition checks
    ''' permission. Initialize labels these add-ons by SolutionName rather than by Name.
    ''' </summary>
    Friend BackupPlugins As System.Collections.ArrayList
    Friend CustomPermissionPlugins As System.Collections.Hashtable

    ''' <summary>
    ''' Builds the host object and loads the add-ons at once from objdbfrm. No add-on is initialized
    ''' until a caller runs Initialize.
    ''' </summary>
    Sub New()
        PluginHost = New clsPluginHost
        LoadPlugins(objdbfrm)
    End Sub

    ''' <summary>
    ''' Calls Initialize(PluginHost) on every collected add-on in a fixed group order: policy, the
    ''' three tab kinds, alerts, monitors, commands, exports, spell checkers, clients, contacts,
    ''' menus, tickets, time, timers, custom menus, functions, AV, the report, URL handlers, then
    ''' backups. Each call has its own Try, so a failing add-on is logged and the rest still start.
    ''' It must run after LoadPlugins has created the collections. An exception outside the per-item
    ''' Try blocks, such as a collection that is Nothing, ends all remaining groups through the
    ''' outer Catch.
    ''' </summary>
    Sub Initialize() Implements IPluginAcces2.Initialize
        Try
            Dim Num As Integer = 100

            ' Clears the Plugins text through modMain.objPlugin rather than Me; the two are the
            ' same object only when the module holds this instance.
            modMain.objPlugin.Plugins = ""
            For Each objPolicy As EvvaLin.Interfaces.IPolicy In Me.PolicyPlugin
                Try
                    ' The loading form is optional. When objFrmLoading is Nothing the status
                    ' updates are skipped, and failures are still logged.
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objPolicy.Name)
                    ' Sleep(0) gives the rest of the thread's time slice to any other ready thread
                    ' before the add-on's own Initialize runs; every group below repeats this
                    ' after each status update.
                    System.Threading.Thread.Sleep(0)
                    objPolicy.Initialize(PluginHost)
                Catch ex As Exception
                    ' On failure the status line switches to Error with the add-on's name and the
                    ' exception message is logged, after which the loop moves on to the next
                    ' policy.
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objPolicy.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objPolicy.Name & " " & ex.Message)
                End Try
            Next
            For Each objTickets As EvvaLin.Interfaces.ITabs In Me.TabPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objTickets.Name)
                    System.Threading.Thread.Sleep(0)
                    objTickets.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objTickets.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objTickets.Name & " " & ex.Message)
                End Try
            Next
            For Each objTickets As EvvaLin.Interfaces.ITabs2 In Me.Tab2Plugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objTickets.Name)
                    System.Threading.Thread.Sleep(0)
                    objTickets.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objTickets.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objTickets.Name & " " & ex.Message)
                End Try
            Next
            For Each objTickets As EvvaLin.Interfaces.iTabs3 In Me.Tab3Plugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objTickets.Name)
                    System.Threading.Thread.Sleep(0)
                    objTickets.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objTickets.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objTickets.Name & " " & ex.Message)
                End Try
            Next
            For Each objAlert As EvvaLin.Interfaces.IControlAlert In Me.AlertPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objAlert.Name)
                    System.Threading.Thread.Sleep(0)
                    objAlert.Initialize(PluginHost)
                    ' The alert's number and display name are registered only after its Initialize
                    ' succeeds. If this Add throws, the alert is logged as an init error even
                    ' though its Initialize already ran.
                    objCache.AlertNames.Add(objAlert.AlertNumber, objAlert.AlertName)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objAlert.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objAlert.Name & " " & ex.Message)
                End Try
            Next
            ' Monitors and commands come from Hashtables, so they start in the table's enumeration
            ' order rather than in the order their files were loaded.
            For Each objAlert As EvvaLin.Interfaces.IControlMonitor In Me.MonitorPlugin.Values
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objAlert.Name)
                    System.Threading.Thread.Sleep(0)
                    objAlert.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objAlert.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objAlert.Name & " " & ex.Message)
                End Try

            Next
            For Each objCommand As EvvaLin.Interfaces.IControlCommand In Me.CommandPlugin.Values
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objCommand.Name)
                    System.Threading.Thread.Sleep(0)
                    objCommand.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objCommand.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objCommand.Name & " " & ex.Message)
                End Try
            Next
            For Each objExport As EvvaLin.Interfaces.IExport In Me.ExportPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objExport.Name)
                    System.Threading.Thread.Sleep(0)
                    objExport.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objExport.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objExport.Name & " " & ex.Message)
                End Try
            Next
            For Each objSpellcheck As EvvaLin.Interfaces.ISpellCheck In Me.SpellPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objSpellcheck.Name)
                    System.Threading.Thread.Sleep(0)
                    objSpellcheck.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objSpellcheck.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objSpellcheck.Name & " " & ex.Message)
                End Try
            Next
            For Each objPlugin As EvvaLin.Interfaces.IClient In Me.ClientPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objPlugin.Name)
                    System.Threading.Thread.Sleep(0)
                    objPlugin.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objPlugin.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objPlugin.Name & " " & ex.Message)
                End Try
            Next
            For Each objContact As EvvaLin.Interfaces.IContact In Me.ContactPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objContact.Name)
                    System.Threading.Thread.Sleep(0)
                    objContact.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objContact.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objContact.Name & " " & ex.Message)
                End Try
            Next
            For Each objMenu As EvvaLin.Interfaces.IMenu In Me.MenuPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objMenu.Name)
                    System.Threading.Thread.Sleep(0)
                    objMenu.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objMenu.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objMenu.Name & " " & ex.Message)
                End Try
            Next
            For Each objTicket As EvvaLin.Interfaces.ITicket In Me.TicketPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objTicket.Name)
                    System.Threading.Thread.Sleep(0)
                    objTicket.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objTicket.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objTicket.Name & " " & ex.Message)
                End Try
            Next
            For Each objTime As EvvaLin.Interfaces.ITime In Me.TimePlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objTime.Name)
                    System.Threading.Thread.Sleep(0)
                    objTime.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objTime.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objTime.Name & " " & ex.Message)
                End Try
            Next
            For Each objTimer As EvvaLin.Interfaces.ITimer In Me.TimerPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objTimer.Name)
                    System.Threading.Thread.Sleep(0)
                    objTimer.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objTimer.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objTimer.Name & " " & ex.Message)
                End Try
            Next
            ' Custom menus, functions and URL handlers are also keyed tables, walked through
            ' Values in the same way as monitors and commands.
            For Each objCustom As EvvaLin.Interfaces.ICustomMenu In CustomMenuPlugin.Values
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objCustom.Name)
                    System.Threading.Thread.Sleep(0)
                    objCustom.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objCustom.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objCustom.Name & " " & ex.Message)
                End Try
            Next
            For Each objPlugin As EvvaLin.Interfaces.IFunction In FunctionsPlugin.Values
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objPlugin.Name)
                    System.Threading.Thread.Sleep(0)
                    objPlugin.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objPlugin.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objPlugin.Name & " " & ex.Message)
                End Try
            Next
            For Each objPlugin As EvvaLin.Interfaces.IAvPlugin In AvPlugin
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objPlugin.Name)
                    System.Threading.Thread.Sleep(0)
                    objPlugin.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objPlugin.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & objPlugin.Name & " " & ex.Message)
                End Try
            Next
            ' The single report add-on is initialized only when one was found. Its failure log
            ' line carries only the exception message, without the add-on's name, and the URL and
            ' backup groups below log the same way.
            If Reports IsNot Nothing Then
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & Reports.Name)
                    System.Threading.Thread.Sleep(0)
                    Reports.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & Reports.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & ex.Message)
                End Try

            End If
            For Each objPlugin As EvvaLin.Interfaces.IPlugInUrlHandler In UrlPlugin.Values
                Try
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objPlugin.Name)
                    System.Threading.Thread.Sleep(0)
                    objPlugin.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objPlugin.Name)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & ex.Message)
                End Try
            Next
            For Each objBackup As EvvaLin.Interfaces.IBackupPlugin In BackupPlugins
                Try
                    ' Backup add-ons are labelled on the loading form by SolutionName.
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Init " & objBackup.SolutionName)
                    System.Threading.Thread.Sleep(0)
                    objBackup.Initialize(PluginHost)
                Catch ex As Exception
                    If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus("Error " & objBackup.SolutionName)
                    System.Threading.Thread.Sleep(0)
                    LogEvent("Plugin Init Error " & ex.Message)
                End Try
            Next
        Catch ex As Exception
            ' Reached only for exceptions outside the per-item Try blocks; every group after the
            ' failing one is then skipped.
            LogEvent("Plugin Main Init Error  " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Calls Decommision on each add-on group in turn, logging and skipping any that throw so that
    ''' the others still shut down. The order differs from Initialize, starting with policy, alerts,
    ''' monitors and commands, and URL handlers are called through their Decommission member. The
    ''' collections keep their instances; only a later LoadPlugins replaces them.
    ''' </summary>
    Sub DecommissionPlugins()
        Try
            For Each objPolicy As EvvaLin.Interfaces.IPolicy In Me.PolicyPlugin
                Try
                    objPolicy.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objPolicy = Nothing
            Next
            For Each objAlert As EvvaLin.Interfaces.IControlAlert In Me.AlertPlugin
                Try
                    objAlert.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objAlert = Nothing
            Next
            For Each objMonitor As EvvaLin.Interfaces.IControlMonitor In Me.MonitorPlugin.Values
                Try
                    objMonitor.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objMonitor = Nothing
            Next
            For Each objMonitor As EvvaLin.Interfaces.IControlCommand In Me.CommandPlugin.Values
                Try
                    objMonitor.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objMonitor = Nothing
            Next
            For Each objExport As EvvaLin.Interfaces.IExport In Me.ExportPlugin
                Try
                    objExport.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objExport = Nothing
            Next
            For Each objSpell As EvvaLin.Interfaces.ISpellCheck In Me.SpellPlugin
                Try
                    objSpell.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objSpell = Nothing
            Next
            For Each objPlugin As EvvaLin.Interfaces.IClient In Me.ClientPlugin
                Try
                    objPlugin.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objPlugin = Nothing
            Next
            For Each objContact As EvvaLin.Interfaces.IContact In Me.ContactPlugin
                Try
                    objContact.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objContact = Nothing
            Next
            For Each objMenu As EvvaLin.Interfaces.IMenu In Me.MenuPlugin
                Try
                    objMenu.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objMenu = Nothing
            Next
            For Each objTicket As EvvaLin.Interfaces.ITicket In Me.TicketPlugin
                Try
                    objTicket.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objTicket = Nothing
            Next
            For Each objTime As EvvaLin.Interfaces.ITime In Me.TimePlugin
                Try
                    objTime.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objTime = Nothing
            Next
            For Each objTimer As EvvaLin.Interfaces.ITimer In Me.TimerPlugin
                Try
                    objTimer.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objTimer = Nothing
            Next
            For Each objTickets As EvvaLin.Interfaces.ITabs In Me.TabPlugin
                Try
                    objTickets.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objTickets = Nothing
            Next
            For Each objTickets As EvvaLin.Interfaces.ITabs2 In Me.Tab2Plugin
                Try
                    objTickets.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objTickets = Nothing
            Next
            For Each objTickets As EvvaLin.Interfaces.iTabs3 In Me.Tab3Plugin
                Try
                    objTickets.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objTickets = Nothing
            Next
            For Each objPlugin As EvvaLin.Interfaces.IAvPlugin In AvPlugin
                Try
                    objPlugin.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objPlugin = Nothing
            Next
            For Each custommenu As EvvaLin.Interfaces.ICustomMenu In Me.CustomMenuPlugin.Values
                Try
                    custommenu.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                custommenu = Nothing
            Next
            For Each objPlugin As EvvaLin.Interfaces.IFunction In FunctionsPlugin.Values
                Try
                    objPlugin.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objPlugin = Nothing
            Next
            For Each objPlugin As EvvaLin.Interfaces.IPlugInUrlHandler In UrlPlugin.Values
                Try
                    objPlugin.Decommission()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objPlugin = Nothing
            Next
            For Each objPlugin As EvvaLin.Interfaces.IPlugin In Me.IPlugins
                objPlugin = Nothing
            Next
            For Each objPlugin As EvvaLin.Interfaces.IBackupPlugin In BackupPlugins
                Try
                    objPlugin.Decommision()
                Catch ex As Exception
                    LogEvent("Error Decomissioning Plugin - " & ex.Message)
                End Try
                objPlugin = Nothing
            Next
            ' The report add-on is shut down last and outside any per-item Try, so an exception
            ' from it goes to the outer Catch; by then no group is left to be skipped.
            If Reports IsNot Nothing Then Reports.Decommision()
        Catch ex As Exception
            LogEvent("Plugin Decommision Error " & ex.Message)
        End Try

    End Sub




    ''' <summary>
    ''' Fills PluginsToLoad (file name to PluginID), PluginGUIDs (file name to Guid) and
    ''' LoadedPlugins from the enabled rows of the Plugins table, and makes sure each listed file in
    ''' PluginFolder holds the content stored in the database. The query computes the MD5 of the
    ''' stored source, so the blob itself is fetched only for files that are missing or differ. Each
    ''' row is handled in its own Try, so a failing row is logged and the next one still runs.
    ''' PluginFolder must end with a path separator, because file names are appended to it directly.
    ''' </summary>
    Private Sub getListOfEnabledPluginsFromDatabase(ByVal objdb As db, ByVal PluginFolder As String, ByVal PluginsToLoad As Hashtable, ByVal PluginsFailedToLoad As Hashtable, PluginGUIDs As Dictionary(Of String, Guid))
        'Get List of Plugins
        ' Need to load Dll from the database 
        Using objResultset As System.Data.DataSet = objdb.ExecuteDataTable("Select `PluginID`,  convert(md5(source) using latin1) as `MD5`, `Filename`, `GUID` From Plugins Where Enable=1")
            ' When there is no table or no enabled row, all three collections stay as they were;
            ' on the call from LoadPlugins they are empty.
            If objResultset Is Nothing OrElse objResultset.Tables.Count <= 0 OrElse objResultset.Tables(0).Rows.Count <= 0 Then Exit Sub
            Dim strPluginFileName As String = String.Empty
            Dim pluginId As Integer
            Dim guidStr As String = String.Empty
            For Each dr As DataRow In objResultset.Tables(0).Rows
                Try
                    ' The file name is read first so that the error logged for this row names the
                    ' file even when a later read or Add throws.
                    strPluginFileName = dr("Filename").ToString()
                    pluginId = CInt(dr("PluginID"))
                    guidStr = dr("GUID").ToString()
                    'Is there a local copy of this file?
                    Dim bDownloadfromDatabase As Boolean = False
                    ' Entries are added before the file check, so a plugin is marked loaded even
                    ' when the download below fails. On a repeated file
                    ' name, Hashtable.Add throws and the row is logged and skipped.
                    PluginsToLoad.Add(strPluginFileName, pluginId)
                    ' The GUID text must parse. A FormatException here leaves the file in
                    ' PluginsToLoad but out of PluginGUIDs and LoadedPlugins, and the row is
                    ' logged.
                    Dim CustomGuid As New Guid(guidStr)
                    PluginGUIDs.Add(strPluginFileName, CustomGuid)
                    LoadedPlugins.Add(pluginId)
                    ' A file missing locally always has to be written from the database.
                    If Not File.Exists(PluginFolder & strPluginFileName) Then
                        bDownloadfromDatabase = True
                    Else
                        'Then Check MD5 checksum
                        If dr("MD5").ToString().Trim().ToLower() <> modUtil.MD5hash(PluginFolder & strPluginFileName).Trim().ToLower Then
                            ' Both hashes are trimmed and lower-cased before they are compared, so
                            ' a stored " AB12 " and a local "ab12" count as equal and the local
                            ' file is kept.
                            bDownloadfromDatabase = True
                        End If
                    End If
                    ' A matching local file is used as it is, and no further query is made for
                    ' this row.
                    If Not bDownloadfromDatabase Then Continue For

                    'Need to download file from the database
                    Using objResultset2 As System.Data.DataSet = objdb.ExecuteDataTable("Select `Source`,length(source) from Plugins Where PluginID=" & pluginId)
                        ' No row back means nothing is written, but the plugin stays in
                        ' PluginsToLoad, so LoadPlugins tries whatever file is on disk.
                        If objResultset2 Is Nothing OrElse objResultset2.Tables.Count <= 0 OrElse objResultset2.Tables(0).Rows.Count <= 0 Then Continue For
                        Dim blob() As Byte

                        'Create the plugin file from the database
                        For Each dr2 As DataRow In objResultset2.Tables(0).Rows
                            ' The first column is the stored source. A NULL value fails this cast,
                            ' the row's outer Catch logs it, and the plugin stays listed for
                            ' loading.
                            blob = DirectCast(dr2(0), Byte())
                            Try
                                ' FileMode.Create replaces an existing file of this name, so an
                                ' outdated copy is overwritten rather than appended to.
                                Using fs As FileStream = New FileStream(PluginFolder & strPluginFileName, FileMode.Create)
                                    fs.Write(blob, 0, blob.Length)
                                    fs.Close()
                                End Using
                            Catch ex As Exception
                                ' A failed write is recorded with the bytes that were meant to be
                                ' written. The plugin is removed from PluginsToLoad.
                                PluginsFailedToLoad.Add(strPluginFileName, blob)
                                PluginsToLoad.Remove(strPluginFileName)
                            End Try
                        Next dr2
                    End Using

                Catch ex As Exception
                    ' Covers duplicate file names, an unparsable GUID, a NULL source and database
                    ' errors. The row is skipped and the loop moves on.
                    LogEvent(String.Format("Plugin Load File Error {0} {1}", strPluginFileName, ex.Message))

                End Try
                ' Reset so that a failure while reading the next row's Filename doesn't log this
                ' row's name.
                strPluginFileName = String.Empty
                pluginId = 0
                guidStr = String.Empty
            Next dr

        End Using



    End Sub


    ''' <summary>
    ''' Rebuilds every add-on collection from scratch and fills it from the files listed by
    ''' getListOfEnabledPluginsFromDatabase. For each file the assembly is loaded, and each public
    ''' concrete type matching a known interface is instantiated once. That instance is offered to
    ''' every interface definition, so it can land in several collections. Failures are contained
    ''' per file, per type and definition pair, and overall, and each is logged. objdb is used only
    ''' to read the plugin list and the plugin sources.
    ''' </summary>
    Sub LoadPlugins(ByRef objdb As db)

        Try
            ' Each definition pairs an interface with the collection its matches go into
            ' (InstanceTracker). Simple definitions append to an ArrayList, and complex ones key a
            ' Hashtable through their key provider type. ChechPermission True makes a definition
            ' skip add-ons the current user may not access. The list is built after the
            ' collections are created, so the trackers point at these new objects; a field
            ' replaced later would leave its definition storing into the old collection.
            Dim InterfaceList As IPluginInterfaceDefinition()

            ' All collections are replaced rather than cleared, so references handed out earlier
            ' through the IPluginAcces properties keep pointing at the previous lists.
            LoadedPlugins = New ArrayList
            UnLoadedPlugins = New ArrayList
            AlertPlugin = New ArrayList
            CommandPlugin = New Hashtable
            MonitorPlugin = New Hashtable
            ExportPlugin = New ArrayList
            TabPlugin = New ArrayList
            Tab2Plugin = New ArrayList
            Tab3Plugin = New ArrayList
            TicketPlugin = New ArrayList
            ClientPlugin = New ArrayList
            ContactPlugin = New ArrayList
            MenuPlugin = New ArrayList
            TimePlugin = New ArrayList
            TimerPlugin = New ArrayList
            PolicyPlugin = New ArrayList
            SpellPlugin = New ArrayList
            AvPlugin = New ArrayList
            PluginViewProviders = New ArrayList
            CategoryExplorerPlugins = New Hashtable
            NewActionPlugins = New Hashtable
            FunctionsPlugin = New Hashtable
            CustomMenuPlugin = New Hashtable
            SvcCommandsList = New Hashtable
            SchedulePlugin = New Hashtable
            UrlPlugin = New Hashtable
            IPlugins = New ArrayList
            BackupPlugins = New ArrayList
            CustomPermissionPlugins = New Hashtable
            ' Called before any file is loaded; LoadControlCenterItems then runs once for each
            ' file that loads without a type load error.
            InitControlCenterItems()
            Plugins = ""

            ' Reports and PluginCount start over together with the collections; the first IReport
            ' class found below becomes the report add-on.
            Reports = Nothing
            PluginCount = 0
            ' The folder is created when absent so that the download step can write add-on files
            ' into it.
            Dim PluginFolder As String = getPluginsFolder()
            If Not Directory.Exists(PluginFolder) Then
                Directory.CreateDirectory(PluginFolder)
            End If

            'Checks database files agains local files and refresh them if necessary
            'Mark all active plugins as loaded immediately, unless we detected an error downloading them from the DB
            Dim PluginsToLoad As New Hashtable()
            ' Non-Critical, can be Nothing
            Dim PluginsFailedToLoad As New Hashtable()

            ' Keyed by file name like PluginsToLoad; the permission checks below look up an
            ' add-on's GUID here.
            Dim PluginGUIDs As New Dictionary(Of String, Guid)
            getListOfEnabledPluginsFromDatabase(objdb, PluginFolder, PluginsToLoad, PluginsFailedToLoad, PluginGUIDs)
            'Find all Classes in this DLL of the  necessary Interfaces
            InterfaceList = New IPluginInterfaceDefinition() {
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.ITicket) With {.LoadingName = "ticket", .InstanceTracker = Me.TicketPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IClient) With {.LoadingName = "client", .InstanceTracker = Me.ClientPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IContact) With {.LoadingName = "contact", .InstanceTracker = Me.ContactPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IMenu) With {.LoadingName = "menu", .InstanceTracker = Me.MenuPlugin, .ChechPermission = True},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.ITime) With {.LoadingName = "time", .InstanceTracker = Me.TimePlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.ITimer) With {.LoadingName = "timer", .InstanceTracker = Me.TimerPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.ITabs) With {.LoadingName = "tabs", .InstanceTracker = Me.TabPlugin, .ChechPermission = True},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.ISpellCheck) With {.LoadingName = "spellcheck", .InstanceTracker = Me.SpellPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IExport) With {.LoadingName = "export", .InstanceTracker = Me.ExportPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IControlAlert) With {.LoadingName = "controlalert", .InstanceTracker = Me.AlertPlugin},
                New PluginInterfaceComplexDefinition(Of EvvaLin.Interfaces.IControlCommand, Integer, PluginInterfaceControlCommandKeyProvider) With {.LoadingName = "controlcommand", .InstanceTracker = Me.CommandPlugin},
                New PluginInterfaceComplexDefinition(Of EvvaLin.Interfaces.IControlMonitor, Integer, PluginInterfaceControlMonitorKeyProvider) With {.LoadingName = "controlmonitor", .InstanceTracker = Me.MonitorPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IPolicy) With {.LoadingName = "policy", .InstanceTracker = Me.PolicyPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.ITabs2) With {.LoadingName = "tabs2", .InstanceTracker = Me.Tab2Plugin, .ChechPermission = True},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.iTabs3) With {.LoadingName = "tabs3", .InstanceTracker = Me.Tab3Plugin, .ChechPermission = True},
                New PluginInterfaceComplexDefinition(Of EvvaLin.Interfaces.IFunction, String, PluginInterfaceFunctionKeyProvider) With {.LoadingName = "function", .InstanceTracker = Me.FunctionsPlugin},
                New PluginInterfaceComplexDefinition(Of EvvaLin.Interfaces.ICustomMenu, String, PluginInterfaceCustomMenuKeyProvider) With {.LoadingName = "custommenu", .InstanceTracker = Me.CustomMenuPlugin, .ChechPermission = True},
                New PluginInterfaceComplexDefinition(Of EvvaLin.Interfaces.ISvcCommand, Integer, PluginInterfaceServiceCommandKeyProvider) With {.LoadingName = "command", .InstanceTracker = Me.SvcCommandsList},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IAvPlugin) With {.LoadingName = "avplugin", .InstanceTracker = Me.AvPlugin},
                New PluginInterfaceSimpleDefinition(Of IxbeDor.Integrations.ViewProvider.Interfaces.IViewProvider(Of System.Windows.FrameworkElement, Object)) With {.LoadingName = "viewprovider", .InstanceTracker = Me.PluginViewProviders},
                New PluginInterfaceComplexDefinition(Of IxbeDor.Integrations.Interfaces.ICategoryExplorerItem, Guid, PluginInterfaceCategoryExplorerItemKeyProvider) With {.LoadingName = "categoryexplorer", .InstanceTracker = Me.CategoryExplorerPlugins},
                New PluginInterfaceComplexDefinition(Of IxbeDor.Integrations.Interfaces.INewActionItem, Guid, PluginInterfaceNewActionItemKeyProvider) With {.LoadingName = "newaction", .InstanceTracker = Me.NewActionPlugins},
                New PluginInterfaceComplexDefinition(Of EvvaLin.Interfaces.IRemoteSchedule, String, PluginInterfaceRemoteScheduleKeyProvider) With {.LoadingName = "remoteschedule", .InstanceTracker = Me.SchedulePlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IPlugin) With {.LoadingName = "plugin", .InstanceTracker = Me.IPlugins},
                New PluginInterfaceComplexDefinition(Of EvvaLin.Interfaces.IPlugInUrlHandler, String, PluginInterfacePluginUrlHandlerKeyProvider) With {.LoadingName = "urlhandler", .InstanceTracker = Me.UrlPlugin},
                New PluginInterfaceSimpleDefinition(Of EvvaLin.Interfaces.IBackupPlugin) With {.LoadingName = "backup", .InstanceTracker = Me.BackupPlugins, .ChechPermission = True},
                New PluginInterfaceComplexDefinition(Of EvvaLin.Interfaces.ICustomPermissions, Guid, PluginInterfaceCustomPermissionKeyProvider) With {.LoadingName = "pluginpermissions", .InstanceTracker = Me.CustomPermissionPlugins}
            }

            ' PluginsToLoad is a Hashtable, so files load in its enumeration order rather than in
            ' database order. Files whose download failed were removed from it and aren't tried.
            For Each strFileName As String In PluginsToLoad.Keys
                Dim testPlugin As Reflection.Assembly = CType(Nothing, Reflection.Assembly)

                Try
                    Try
                        ' A file that can't be loaded is logged and skipped, and nothing else
                        ' about it is recorded.
                        testPlugin = modPlugin.getPluginDLL(strFileName)
                    Catch ex As Exception
                        LogEvent("Plugin Load Error: " & strFileName & " " & ex.Message)
                        Continue For
                    End Try

                    ' GetTypes throws ReflectionTypeLoadException when some types can't be loaded.
                    ' That ends this file's processing, including LoadControlCenterItems, and the
                    ' details are logged below.
                    For Each PluginType As Type In testPlugin.GetTypes
                        If Not PluginType.IsPublic Then Continue For
                        ' Interfaces also carry the Abstract attribute, so only concrete classes
                        ' and structures pass this test.
                        If (PluginType.Attributes And System.Reflection.TypeAttributes.Abstract) <> System.Reflection.TypeAttributes.Abstract Then

                            ' The report interface is checked first, so a class implementing
                            ' IReport goes only to Reports, even when it also implements an
                            ' interface from InterfaceList.
                            If GetType(EvvaLin.Interfaces.IReport).IsAssignableFrom(PluginType) Then
                                If Reports IsNot Nothing Then
                                    ' Only the first report class found is created; each later one
                                    ' only raises this message box and is never instantiated.
                                    MessageBox.Show("Duplicate Report Plugins Detected", "Plugin Failed " & PluginType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    Reports = CType(testPlugin.CreateInstance(PluginType.FullName), EvvaLin.Interfaces.IReport)
                                    PluginCount += 1

                                End If
                            Else
                                ' A type that matches no definition is skipped before
                                ' CreateInstance, so helper classes inside an add-on are never
                                ' constructed.
                                Dim FoundValidPlugin As Boolean = False
                                For Each t3 In InterfaceList
                                    If t3.IsAssignableFrom(PluginType) Then
                                        FoundValidPlugin = True
                                        Exit For
                                    End If
                                Next
                                If Not FoundValidPlugin Then Continue For
                                ' One instance per type, and every definition below receives this
                                ' same object. CreateInstance by full name uses the type's public
                                ' parameterless constructor.
                                Dim pluginInstance As Object = testPlugin.CreateInstance(PluginType.FullName)
                                For Each t2 In InterfaceList
                                    ' Each definition gets its own Try, so a failure for one
                                    ' doesn't stop the instance being offered to the rest. A
                                    ' definition that stores the instance adds one to PluginCount.
                                    Try
                                        ' Check for access
                                        If t2.ChechPermission AndAlso Not modMain.g_Permissions.PluginAccess(PluginGUIDs(strFileName)) Then
                                            Continue For
                                        End If

                                        ' Might return NULL on CustomPermissionPlugins for undefined instances
                                        If (t2.DoInterfaceCheckAndStore(pluginInstance)) Then PluginCount += 1

                                    Catch ex As Exception
                                        LogEvent("Plugin Loading Error: " & ex.Message)
                                    End Try
                                Next t2
                            End If
                        End If
                    Next PluginType
                    ' Runs once per file after all its types are processed, with the file's
                    ' PluginID taken from PluginsToLoad.
                    LoadControlCenterItems(testPlugin, strFileName, PluginGUIDs, CInt(PluginsToLoad(strFileName)))
                Catch ex As Reflection.ReflectionTypeLoadException
                    LogEvent("Plugin Type Load Error: " & strFileName & " " & ex.Message)
                    ' Logged in detail, including the inner exception and every loader exception,
                    ' which name the types that failed.
                    If (ex.InnerException IsNot Nothing) Then
                        LogEvent("Plugin Type Load Inner Error: " & strFileName & " " & ex.InnerException.Message)
                    End If
                    If ex.LoaderExceptions IsNot Nothing Then
                        For Each lEx As Exception In ex.LoaderExceptions
                            LogEvent("LoaderException: " & lEx.Message)
                        Next
                    End If
                Catch ex As Exception
                    ' Any other failure for this file is logged without the file name, and the
                    ' next file is tried.
                    LogEvent("Error Loading DLL: " & ex.Message)
                End Try
            Next strFileName

            ' Service commands from all files are merged into objCache.Commands by CommandNumber.
            ' For each number the first command seen wins, and later ones with the same number are
            ' only logged.
            For Each commandObj As EvvaLin.Interfaces.ISvcCommand In SvcCommandsList.Values
                If Not objCache.Commands.Contains(commandObj.CommandNumber) Then
                    objCache.Commands.Add(commandObj.CommandNumber, commandObj)
                Else
                    LogEvent(String.Format("Unable to add command #{0} from {1}. Id already taken.", commandObj.CommandNumber, commandObj.Name))
                End If
            Next

            PluginFolder = Nothing
            PluginsToLoad = Nothing
            PluginsFailedToLoad = Nothing
        Catch ex As Exception
            LogEvent("Error Loading Plugins: " & ex.Message)
        End Try
        ' Logged after the Try, so it appears even when loading stopped on an error.
        LogEvent("Finished Loading Plugins")
    End Sub

    ''' <summary>
    ''' Reads one clients row into a new ClientInfo and always returns an object. When the row is
    ''' missing, ClientID stays at its default; when a read fails, the fields set before the failure
    ''' come back. Columns are read by position in the select list, so the list and the indexes must
    ''' change together.
    ''' </summary>
    Friend Function GetClientInfo(ByVal ID As Integer) As EvvaLin.Interfaces.ClientInfo
        Dim objItem As New EvvaLin.Interfaces.ClientInfo, objds As Data.DataSet
        Try
            objds = objdbtmr.ExecuteDataTable("select `ClientID`, `Name`, `Firstname`, `LastName`, `Company`, `Address1`, `Address2`, `City`, `State`, `Zip`, `Phone`, `Fax`, `Comment`, `Last_Date`, `Last_User`, `Country`, `SupportMins`, `ExternalID`, `Flags`, `GUID`, `Permissions` From clients where ClientID= " & ID & " Limit 1")
            If objds IsNot Nothing AndAlso objds.Tables(0).Rows.Count > 0 Then
                For Each objRow As DataRow In objds.Tables(0).Rows
                    ' Name keeps its default when NULL, while the other text fields fall back to
                    ' an empty string.
                    If Not objRow.IsNull(1) Then objItem.Name = objRow(1).ToString
                    objItem.ClientID = ID
                    If Not objRow.IsNull(2) Then objItem.FirstName = objRow(2).ToString Else objItem.FirstName = ""
                    If Not objRow.IsNull(3) Then objItem.LastName = objRow(3).ToString Else objItem.LastName = ""
                    If Not objRow.IsNull(4) Then objItem.Company = objRow(4).ToString Else objItem.Company = ""
                    If Not objRow.IsNull(5) Then objItem.Address1 = objRow(5).ToString Else objItem.Address1 = ""
                    If Not objRow.IsNull(6) Then objItem.Address2 = objRow(6).ToString Else objItem.Address2 = ""
                    If Not objRow.IsNull(7) Then objItem.City = objRow(7).ToString Else objItem.City = ""
                    If Not objRow.IsNull(8) Then objItem.State = objRow(8).ToString Else objItem.State = ""
                    If Not objRow.IsNull(9) Then objItem.Zipcode = objRow(9).ToString Else objItem.Zipcode = ""
                    If Not objRow.IsNull(10) Then objItem.Phone = objRow(10).ToString Else objItem.Phone = ""
                    If Not objRow.IsNull(11) Then objItem.Fax = objRow(11).ToString Else objItem.Fax = ""
                    If Not objRow.IsNull(12) Then objItem.Comment = objRow(12).ToString Else objItem.Comment = ""
                    ' Last_Date goes through its string form before the Date conversion, so it
                    ' relies on that text parsing back as a date.
                    If Not objRow.IsNull(13) Then objItem.Last_Date = CType(objRow(13).ToString, Date)
                    Try
                        ' Last_User keeps the part before the first "@", so "user@host" gives
                        ' "user". A value without "@" makes Substring throw, which is swallowed
                        ' and leaves Last_User unset.
                        If Not objRow.IsNull(14) Then objItem.Last_User = objRow(14).ToString.Substring(0, objRow(14).ToString.IndexOf("@"c))
                    Catch ex As Exception
                    End Try
                    If Not objRow.IsNull(15) Then objItem.Country = objRow(15).ToString Else objItem.Country = ""
                    ' SupportMins and Flags are cast without a NULL check. A NULL there throws,
                    ' the outer Catch logs it, and the object comes back without the fields read
                    ' after it.
                    objItem.SupportMins = CType(objRow(16), Integer)
                    If Not objRow.IsNull(17) Then objItem.ExternalID = CType(objRow(17), Integer) Else objItem.ExternalID = 0
                    objItem.Flags = CType(objRow(18), Integer)
                    If Not objRow.IsNull(19) Then objItem.GUID = objRow(19).ToString
                Next
            End If
            objds.Dispose()
            objds = Nothing
        Catch ex As Exception
            LogEvent("Get Client: " & ex.Message)
        End Try

        Return objItem

    End Function

    ''' <summary>
    ''' Reads one contact row, joined to its client for the client's name, into a new ContactInfo.
    ''' On a missing row or a failed read the object comes back with whatever was filled before. As
    ''' in GetClientInfo, columns are read by position in the select list.
    ''' </summary>
    Friend Function GetContactInfo(ByVal ID As Integer) As EvvaLin.Interfaces.ContactInfo
        Dim objItem As New EvvaLin.Interfaces.ContactInfo, objds As Data.DataSet
        Try
            objdbtmr.SQLString = "select  contacts.`ContactID`, contacts.`LocationID`, contacts.`ClientID`, contacts.`Firstname`, contacts.`LastName`, contacts.`Address1`, contacts.`Address2`, contacts.`City`, contacts.`State`, contacts.`Zip`, contacts.`Phone`, contacts.`Cell`, contacts.`Fax`, contacts.`Pager`, contacts.`Email`, contacts.`MSN`, contacts.`AIM`, contacts.`ICQ`, contacts.`NetBiosName`, contacts.`Last_Date`, contacts.`Last_User`, contacts.`ExternalID`, contacts.`GUID`, contacts.`password`,Clients.Name " & _
                            " From contacts left join clients using(clientid) where ContactID= " & ID
            objds = objdbtmr.ExecuteDataTable(objdbtmr.SQLString)
            If objds IsNot Nothing AndAlso objds.Tables(0).Rows.Count > 0 Then
                For Each objRow As DataRow In objds.Tables(0).Rows
                    objItem.ContactID = ID
                    objItem.LocationID = CType(objRow(1), Integer)
                    objItem.ClientID = CType(objRow(2), Integer)
                    ' The joined client name is taken only for a positive ClientID, so a contact
                    ' without a client keeps ClientName at its default.
                    If objItem.ClientID > 0 Then
                        objItem.ClientName = objRow(24).ToString
                    End If
                    objItem.FirstName = objRow(3).ToString
                    objItem.LastName = objRow(4).ToString
                    objItem.Address1 = objRow(5).ToString
                    objItem.Address2 = objRow(6).ToString
                    objItem.City = objRow(7).ToString
                    objItem.State = objRow(8).ToString
                    objItem.Zipcode = objRow(9).ToString
                    objItem.Phone = objRow(10).ToString
                    objItem.Cell = objRow(11).ToString
                    objItem.Fax = objRow(12).ToString
                    objItem.Pager = objRow(13).ToString
                    objItem.Email = objRow(14).ToString
                    objItem.MSN = objRow(15).ToString
                    objItem.AIM = objRow(16).ToString
                    objItem.ICQ = objRow(17).ToString
                    objItem.NetBiosName = objRow(18).ToString
                    ' ExternalID goes through ToString, so a NULL becomes text that won't convert.
                    ' The outer Catch then logs the error, and GUID, Last_User and Last_Date stay
                    ' unset.
                    objItem.ExternalID = CType(objRow(21).ToString, Integer)
                    If Not objRow.IsNull(22) Then objItem.GUID = objRow(22).ToString
                    Try
                        ' Math.Max clamps a missing "@" (IndexOf gives -1) to 0, so "user@host"
                        ' gives "user" and a value without "@" gives an empty string instead of
                        ' throwing. Last_Date sits in the same Try, so a NULL date is ignored
                        ' without logging.
                        objItem.Last_User = objRow(20).ToString.Substring(0, Math.Max(objRow(20).ToString.IndexOf("@"c), 0))
                        objItem.Last_Date = CType(objRow(19), Date)
                    Catch
                    End Try
                Next
            End If
            Try
                objds.Dispose()
            Catch
            End Try
            objds = Nothing
        Catch ex As Exception
            LogEvent("Get Contact: " & ex.Message)
        End Try

        Return objItem

    End Function

    ''' <summary>
    ''' Reads one ticket with its client, computer, project, user, status text and location into a
    ''' new TicketInfo, and a missing ticket returns a default object. Fields are read partly by
    ''' position and partly by column name, so the order of the select list matters for the
    ''' positional ones.
    ''' </summary>
    Friend Function GetTicketInfo(ByVal ID As Integer) As EvvaLin.Interfaces.TicketInfo
        Dim objItem As New EvvaLin.Interfaces.TicketInfo, objds As Data.DataSet
        Try
            objdbtmr.SQLString = "select tickets.TicketID,clients.name as ClientName,tickets.ClientID,Computers.Name as ComputerName,Tickets.Computerid,tickets.status,tickets.subject,tickets.time,tickets.priority,users.name as Username,tickets.userid,tickets.DueDate,tickets.StartedDate,tickets.ContactDate,tickets.UpdateDate,tickets.requestoremail,tickets.CCEmail,ticketstatus.ticketstatus,tickets.ProjectID,Projects.Name as proname,Tickets.Level,Clients.Company,Locations.Name as LocationName,IFNULL(C2.LastName,IFNULL(C1.LastName,Clients.LastName)) as LastName,IFNULL(C2.FirstName,IFNULL(C1.FirstName,Clients.FirstName)) as FirstName,IFNULL(C2.Phone,IFNULL(C1.Phone,Clients.Phone)) as Phone,(Select Data From TicketData Where DataType=1 and TicketID=Tickets.TicketID Limit 1) as TicketRequest,Tickets.Category,Tickets.ExternalID,Tickets.LocationID,IFNULL(Locations.LocationID,Tickets.LocationID) as Location,Tickets.GUID" & _
                        " from ((((Tickets LEFT JOIN clients ON Clients.ClientID=Tickets.clientid) LEFT JOIN Computers ON Computers.ComputerID=Tickets.ComputerID) LEFT JOIN Projects ON Projects.ProjectID=Tickets.ProjectID)  LEFT JOIN Users ON Users.UserID=Tickets.UserID) LEFT JOIN ticketstatus ON ticketstatus.ticketstatusID=tickets.Status " & _
                        "LEFT Join Locations ON Locations.LocationID=Computers.LocationID LEFT Join Contacts C1 on Locations.ContactID=C1.ContactID  LEFT Join Contacts C2 on Computers.ContactID=C2.ContactID" & _
                        " Where Tickets.TicketID=" & ID
            objds = objdbtmr.ExecuteDataTable(objdbtmr.SQLString)
            If objds IsNot Nothing AndAlso objds.Tables(0).Rows.Count > 0 Then
                For Each objRow As DataRow In objds.Tables(0).Rows
                    objItem.TicketID = ID
                    objItem.Status = CType(objRow("Status"), Integer)
                    ' Position 17 is the status text joined from ticketstatus, while Status above
                    ' is the numeric code.
                    objItem.Statusname = objRow(17).ToString
                    objItem.Level = CType(objRow(20), Integer)

                    objItem.UserID = CType(objRow("userid"), Integer)
                    objItem.Subject = objRow(6).ToString

                    objItem.Priority = CType(objRow(8), Integer)

                    objItem.ClientID = CType(objRow(2), Integer)

                    objItem.Category = CType(objRow("Category"), Integer)
                    ' ComputerID and ProjectID go through ToString, so a NULL makes the conversion
                    ' throw. The outer Catch logs it, and every field after it stays at its
                    ' default.
                    objItem.ComputerID = CType(objRow(4).ToString, Integer)

                    objItem.ProjectID = CType(objRow(18).ToString, Integer)
                    ' The four dates are cast without NULL checks, and a NULL date ends the read
                    ' in the same way.
                    objItem.DueDate = CType(objRow(11), Date)
                    objItem.StartedDate = CType(objRow(12), Date)
                    objItem.ContactDate = CType(objRow(13), Date)
                    objItem.UpdateDate = CType(objRow(14), Date)
                    objItem.RequestorEmail = objRow(15).ToString
                    objItem.CCEmail = objRow(16).ToString
                    If Not objRow.IsNull("GUID") Then objItem.GUID = objRow("GUID").ToString
                    ' Keeps only the text before the "<-Message Headers->" marker, or all of it
                    ' when the marker is absent, so "Printer jammed<-Message Headers->From" gives
                    ' "Printer jammed". IIf evaluates both branches, and both are plain string
                    ' lengths here.
                    If Not objRow.IsNull("TicketRequest") Then objItem.TicketRequest = objRow("TicketRequest").ToString.Substring(0, CType(IIf(objRow("TicketRequest").ToString.IndexOf("<-Message Headers->") = -1, objRow("TicketRequest").ToString.Length, objRow("TicketRequest").ToString.IndexOf("<-Message Headers->")), Integer))

                    objItem.ExternalID = CType(objRow("ExternalID"), Integer)
                    ' Location is the computer's location when the ticket's computer has one, and
                    ' the ticket's own LocationID otherwise, through the IFNULL in the query.
                    objItem.LocationID = CType(objRow("Location"), Integer)
                Next
            End If
            Try
                objds.Dispose()
            Catch
            End Try
            objds = Nothing
        Catch ex As Exception
            LogEvent("Get Ticket: " & ex.Message)
        End Try

        Return objItem

    End Function


    ''' <summary>
    ''' Reads one location row, joined to Routers, into a new LocationInfo2, with fields read by
    ''' column name. Unlike the other readers it logs when no row matches, and it disposes the
    ''' result set through Using.
    ''' </summary>
    Friend Function GetLocationInfo(ByVal ID As Integer) As EvvaLin.Interfaces.LocationInfo2
        Dim objItem As New EvvaLin.Interfaces.LocationInfo2
        Try
            Using objResultSet As Data.DataSet = objdbtmr.ExecuteDataTable("SELECT `ClientID`, `locations`.`Name`, `Address`, `Address2`, `City`, `State`, `Zip`, `Phone`, `Country`," &
                                                                      " `Fax`, `ContactID`, `PasswordID`, `Comments`, locations.`Router`, locations.`RouterPort`, locations.`Last_Date`," &
                                                                      " locations.`Last_User`, `Data1`, `Data2` FROM `locations` LEFT JOIN `Routers` ON Locations.`Router` = Routers.`Routerid`" &
                                                                      " WHERE `LocationID` = " & ID)

                If objResultSet IsNot Nothing AndAlso objResultSet.Tables(0).Rows.Count > 0 Then
                    For Each objRow As DataRow In objResultSet.Tables(0).Rows
                        objItem.LocationID = ID
                        ' ClientID, Data1 and Data2 are cast without NULL checks. A NULL there
                        ' goes to the outer Catch, and the fields after it stay unset.
                        objItem.ClientID = CType(objRow("ClientID"), Integer)

                        If Not objRow.IsNull("Name") Then objItem.Name = objRow("Name").ToString
                        If Not objRow.IsNull("Address") Then objItem.Address = objRow("Address").ToString
                        If Not objRow.IsNull("Address2") Then objItem.Address2 = objRow("Address2").ToString
                        If Not objRow.IsNull("City") Then objItem.City = objRow("City").ToString
                        If Not objRow.IsNull("State") Then objItem.State = objRow("State").ToString
                        If Not objRow.IsNull("Zip") Then objItem.Zipcode = objRow("Zip").ToString
                        If Not objRow.IsNull("Phone") Then objItem.Phone = objRow("Phone").ToString
                        If Not objRow.IsNull("Country") Then objItem.Country = objRow("Country").ToString
                        If Not objRow.IsNull("Fax") Then objItem.Fax = objRow("Fax").ToString
                        If Not objRow.IsNull("ContactID") Then objItem.ContactID = CType(objRow("ContactID"), Integer)
                        If Not objRow.IsNull("PasswordID") Then objItem.PasswordID = CType(objRow("PasswordID"), Integer)
                        If Not objRow.IsNull("Comments") Then objItem.Comments = objRow("Comments").ToString
                        If Not objRow.IsNull("Router") Then objItem.Router = objRow("Router").ToString
                        If Not objRow.IsNull("RouterPort") Then objItem.RouterPort = CType(objRow("RouterPort"), Integer)
                        Try
                            ' Last_User keeps the text before "@". Without "@", Substring throws
                            ' and the error is logged here, and Last_Date is then not set because
                            ' it comes second in the same Try.
                            objItem.Last_User = objRow("Last_User").ToString.Substring(0, objRow("Last_User").ToString.IndexOf("@"c))
                            objItem.Last_Date = CType(objRow("Last_Date"), Date)
                        Catch ex As Exception
                            LogEvent(String.Format("Error getting Last_User or Last_Date in GetLocationInfo: {0}", ex.Message))
                        End Try
                        objItem.Data1 = CType(objRow("Data1"), Integer)
                        objItem.Data2 = CType(objRow("Data2"), Integer)

                    Next
                Else
                    LogEvent("Could not load location info for location " & ID)
                End If
            End Using
        Catch ex As Exception
            LogEvent("Get Location: " & ex.Message)
        End Try
        Return objItem
    End Function


    ''' <summary>
    ''' Reads one computer row into a new ComputerInfo. The query selects many more columns than are
    ''' copied; only the fields assigned below are filled, and each is guarded against NULL except
    ''' ClientID.
    ''' </summary>
    Friend Function GetComputerInfo(ByVal ID As Integer) As EvvaLin.Interfaces.ComputerInfo

        Dim objItem As New EvvaLin.Interfaces.ComputerInfo, objds As Data.DataSet
        Try
            objds = objdbtmr.ExecuteDataTable("select `ComputerID`, `ClientID`, `LocationID`, `Name`, `Domain`, `Username`, `PCDate`, `TimeZone`, `OS`, `WinDir`, `Version`, `BiosName`, `BiosVer`, `BiosMFG`, `BiosFlash`, `USB`, `Tape`, `Sound`, `SCSI`, `Serial`, `Parallel`, `IRQ`, `DMA`, `Address`, `Ports`, `Comment`, `Permissions`, `ServiceVersion`, `LastContact`, `Password`, `Memory`, `Video`, `Processors`, `Nic`, `DNSInfo`, `LastInventory`, `CPUUsage`, `TotalMemory`, `MemoryAvail`, `LocalAddress`, `RouterAddress`, `flags`, `Modems`, `DistributedApps`, `Shares`, `BrowseList`, `VirusScanner`, `VirusDefs`, `VirusAP`, `WindowsUpdate`, `AssetTag`, `UserAccounts`, `Licenses`, `LicensesInUse`, `ContactID`, `UpTime`, `DataIn`, `DataOut`, `UPS`, `Tweaks`, `tempfiles`, `Assetdate`, `MAC`, `DateAdded`, `bandwidth` from Computers Where ComputerID=" & ID)
            If objds IsNot Nothing AndAlso objds.Tables(0).Rows.Count > 0 Then
                For Each objRow As DataRow In objds.Tables(0).Rows

                    objItem.ComputerID = ID


                    objItem.ClientID = CType(objRow("ClientID"), Integer)
                    If Not objRow.IsNull("Name") Then objItem.Name = objRow("Name").ToString
                    If Not objRow.IsNull("AssetDate") Then objItem.AssetDate = CType(objRow("AssetDate"), Date)
                    If Not objRow.IsNull("AssetTag") Then objItem.AssetTag = objRow("AssetTag").ToString
                    If Not objRow.IsNull("ContactID") Then objItem.ContactID = CType(objRow("ContactID"), Integer)
                    If Not objRow.IsNull("Comment") Then objItem.Comment = objRow("Comment").ToString
                    If Not objRow.IsNull("LastContact") Then objItem.LastContact = CType(objRow("LastContact"), Date)
                    If Not objRow.IsNull("LocationID") Then objItem.LocationID = CType(objRow("LocationID"), Integer)
                    If Not objRow.IsNull("MAC") Then objItem.MAC = objRow("MAC").ToString

                    If Not objRow.IsNull("OS") Then objItem.OS = objRow("OS").ToString
                    If Not objRow.IsNull("Domain") Then objItem.Domain = objRow("Domain").ToString
                    If Not objRow.IsNull("Username") Then objItem.Username = objRow("Username").ToString
                    If Not objRow.IsNull("Windir") Then objItem.Windir = objRow("Windir").ToString
                    If Not objRow.IsNull("BiosFlash") Then objItem.BiosFlash = objRow("BiosFlash").ToString
                    ' The DistributedApps column is exposed as Tools.
                    If Not objRow.IsNull("DistributedApps") Then objItem.Tools = objRow("DistributedApps").ToString
                    If Not objRow.IsNull("VirusScanner") Then objItem.VirusScanner = objRow("VirusScanner").ToString
                    If Not objRow.IsNull("Flags") Then objItem.Flags = CType(objRow("Flags"), Integer)
                Next
            End If
            Try
                objds.Dispose()
            Catch
            End Try
            objds = Nothing
        Catch ex As Exception
            LogEvent("Get Computer: " & ex.Message)
        End Try
        Return objItem
    End Function

    ''' <summary>
    ''' Reads one MasterGroups row into a new GroupInfo. Unlike the readers above it has no Try
    ''' around the query or the casts, so database errors and a NULL Master reach the caller as
    ''' exceptions.
    ''' </summary>
    Friend Function GetGroupInfo(ByVal ID As Integer) As EvvaLin.Interfaces.GroupInfo
        Dim objItem As New EvvaLin.Interfaces.GroupInfo, objds As Data.DataSet
        objds = objdbtmr.ExecuteDataTable("select `GroupID`, `ParentID`, `Parents`, `Children`, `depth`, `Name`, `FullName`, `Permissions`, `Template`, `AutoJoinScript`, `Master`, `LimitToParent`, `Control`, `ControlID`, `Notes` " & _
    " from MasterGroups Where GroupID=" & ID)

        If objds IsNot Nothing AndAlso objds.Tables(0).Rows.Count > 0 Then
            For Each objRow As DataRow In objds.Tables(0).Rows
                objItem.ID = ID
                objItem.Master = CType(objRow("Master"), Integer)

                If Not objRow.IsNull("Name") Then objItem.Name = objRow("Name").ToString
                If Not objRow.IsNull("Notes") Then objItem.Notes = objRow("Notes").ToString
                ' AutoJoinScript is stored as SearchID and Template as TemplateID.
                If Not objRow.IsNull("AutoJoinScript") Then objItem.SearchID = CType(objRow("AutoJoinScript"), Integer)
                If Not objRow.IsNull("Template") Then objItem.TemplateID = CType(objRow("Template"), Integer)
            Next
        End If

        Try
            objds.Dispose()
        Catch
        End Try

        objds = Nothing

        Return objItem
    End Function

    ''' <summary>
    ''' Reads a user's name, email and two flags into a new UserInfo. There is no Try, so failures
    ''' reach the caller, and a missing user returns a default object with ID unset.
    ''' </summary>
    Friend Function GetUserInfo(ByVal ID As Integer) As EvvaLin.Interfaces.UserInfo
        Dim objItem As New EvvaLin.Interfaces.UserInfo, objds As Data.DataSet
        objds = objdbtmr.ExecuteDataTable("select Name,Email,TicketRouter,Manager from Users Where UserID=" & ID)

        If objds IsNot Nothing AndAlso objds.Tables(0).Rows.Count > 0 Then
            For Each objRow As DataRow In objds.Tables(0).Rows
                objItem.ID = ID

                If Not objRow.IsNull("Name") Then objItem.Name = objRow("Name").ToString
                If Not objRow.IsNull("Email") Then objItem.Email = objRow("Email").ToString
                If Not objRow.IsNull("TicketRouter") Then objItem.TicketRouter = CType(objRow("TicketRouter"), Boolean)
                ' The Manager column maps to Supervisor.
                If Not objRow.IsNull("Manager") Then objItem.Supervisor = CType(objRow("Manager"), Boolean)
            Next
        End If

        Try
            objds.Dispose()
        Catch
        End Try

        objds = Nothing

        Return objItem
    End Function

    ''' <summary>
    ''' Reads one NetworkDevices row into a new DeviceInfo. The query selects every column and
    ''' fields are looked up by name, so a renamed column throws here. There is no Try, so that
    ''' exception reaches the caller.
    ''' </summary>
    Friend Function GetDeviceInfo(ByVal ID As Integer) As EvvaLin.Interfaces.DeviceInfo
        Dim objItem As New EvvaLin.Interfaces.DeviceInfo, objds As Data.DataSet
        objds = objdbtmr.ExecuteDataTable("select * from NetworkDevices Where DeviceID=" & ID)

        If objds IsNot Nothing AndAlso objds.Tables(0).Rows.Count > 0 Then
            For Each objRow As DataRow In objds.Tables(0).Rows
                objItem.ID = ID
                If Not objRow.IsNull("Name") Then objItem.Name = objRow("Name").ToString
                ' SNMPComm becomes Community, and IPAddress below becomes IP.
                If Not objRow.IsNull("SNMPComm") Then objItem.Community = objRow("SNMPComm").ToString
                If Not objRow.IsNull("DeviceType") Then objItem.DeviceType = CType(objRow("DeviceType"), Integer)
                If Not objRow.IsNull("AssetDate") Then objItem.AssetDate = CType(objRow("AssetDate"), Date)
                If Not objRow.IsNull("IPAddress") Then objItem.IP = objRow("IPAddress").ToString
                If Not objRow.IsNull("SNMP") Then objItem.SNMP = CType(objRow("SNMP"), Boolean)
                If Not objRow.IsNull("MAC") Then objItem.MAC = objRow("MAC").ToString
                If Not objRow.IsNull("OS") Then objItem.OS = objRow("OS").ToString
            Next
        End If

        Try
            objds.Dispose()
        Catch
        End Try

        objds = Nothing

        Return objItem

    End Function

    ''' <summary>
    ''' Reads one Timeslips row into a new TimeInfo, with every field guarded against NULL. There is
    ''' no Try, so errors reach the caller.
    ''' </summary>
    Friend Function GetTimeInfo(ByVal ID As Integer) As EvvaLin.Interfaces.TimeInfo
        Dim objItem As New EvvaLin.Interfaces.TimeInfo, objds As Data.DataSet
        objds = objdbtmr.ExecuteDataTable("select * from Timeslips Where TimeSlipID=" & ID)
        If objds IsNot Nothing AndAlso objds.Tables(0).Rows.Count > 0 Then
            For Each objRow As DataRow In objds.Tables(0).Rows
                objItem.ID = ID

                If Not objRow.IsNull("Mins") Then objItem.Minutes = CType(objRow("Mins"), Integer)
                If Not objRow.IsNull("Category") Then objItem.Category = CType(objRow("Category"), Integer)
                If Not objRow.IsNull("ClientID") Then objItem.ClientID = CType(objRow("ClientID"), Integer)
                If Not objRow.IsNull("Hours") Then objItem.Hours = CType(objRow("Hours"), Integer)
                ' Overwrites ID with the row's own TimeslipID, which equals the requested ID
                ' because of the WHERE clause.
                If Not objRow.IsNull("TimeslipID") Then objItem.ID = CType(objRow("TimeslipID"), Integer)
                If Not objRow.IsNull("Billed") Then objItem.Billed = CType(objRow("Billed"), Boolean)
                If Not objRow.IsNull("Notes") Then objItem.Notes = objRow("Notes").ToString
                If Not objRow.IsNull("TicketID") Then objItem.TicketID = CType(objRow("TicketID"), Integer)
                ' The Date column becomes WorkDate.
                If Not objRow.IsNull("Date") Then objItem.WorkDate = CType(objRow("Date"), Date)
            Next
        End If
        Try
            objds.Dispose()
        Catch
        End Try
        objds = Nothing
        Return objItem
    End Function

    ''' <summary>
    ''' Event-handler form, which makes the main form the dialog owner.
    ''' </summary>
    Friend Sub ImportClients(ByVal sender As Object, ByVal e As EventArgs)
        ImportClients(sender, e, modMain.objFrmMain)
    End Sub

    ''' <summary>
    ''' Asks a client add-on for its records, lists them in frmImporter, and writes each checked
    ''' one. A record with ClientID below 1 is inserted with a copied permission set and, when
    ''' chosen, a Main office location; any other record is updated in place. After each write,
    ''' every client add-on gets the row re-read by GetClientInfo. The wait cursor is set first, and
    ''' the default cursor and a full tree refresh follow on every exit path.
    ''' </summary>
    Friend Sub ImportClients(ByVal sender As Object, ByVal e As EventArgs, ByVal FORMTOP As Form)
        Try
            modMain.objFrmMain.Cursor = Cursors.WaitCursor

            Dim objPlugin As EvvaLin.Interfaces.IClient = Nothing, mnuItem As System.Windows.Forms.MenuItem
            ' From a menu the add-on is in the item's Tag and the owner is forced to the main
            ' form. Otherwise sender itself must be the IClient, and FORMTOP is used as given.
            If TypeOf (sender) Is System.Windows.Forms.MenuItem Then
                mnuItem = CType(sender, System.Windows.Forms.MenuItem)
                objPlugin = CType(mnuItem.Tag, EvvaLin.Interfaces.IClient)
                FORMTOP = modMain.objFrmMain
            Else
                objPlugin = CType(sender, EvvaLin.Interfaces.IClient)
            End If
            Dim objClients() As ClientInfo
            Try
                ' A failing add-on stops the import with a message. The cursor and tree are reset
                ' here because Exit Sub skips the end of the method.
                objClients = objPlugin.GetClients()
            Catch ex As Exception
                MessageBox.Show("Error occurred getting Clients from Plugin", "Error Importing Client", MessageBoxButtons.OK, MessageBoxIcon.Error)
                modMain.objFrmMain.Cursor = Cursors.Default
                modMain.objFrmMain.fullrefreshNodes()
                Exit Sub
            End Try
            ' Using disposes the importer form on every path, including exceptions.
            Using objFrmimporter As New frmImporter
                ' The list's column state is captured before its columns are replaced, and it is
                ' handed back to FinishListView once the rows are added.
                Dim importerColumnState As modListView.ListViewState = PrepareListView(objFrmimporter.lst)
                objFrmimporter.lst.Columns.Clear()
                objFrmimporter.lst.Columns.Add("Name")
                objFrmimporter.lst.Columns.Add("Action")
                objFrmimporter.lst.Columns.Add("FullName")
                objFrmimporter.lst.Columns.Add("Address")
                objFrmimporter.lst.Columns.Add("City")
                objFrmimporter.lst.Columns.Add("State")
                objFrmimporter.lst.Columns.Add("Zip")
                objFrmimporter.lst.Columns.Add("Phone")

                Try
                    For Each objItem As ClientInfo In objClients
                        Try
                            Dim i As ListViewItem
                            ' The first column, titled Name, shows the Company field.
                            i = objFrmimporter.lst.Items.Add(objItem.Company)

                            i.UseItemStyleForSubItems = False
                            ' The Action text uses the same test as the write below: ClientID
                            ' above 0 means update, and anything else means import.
                            If objItem.ClientID > 0 Then
                                i.SubItems.Add("Update").ForeColor = Color.Green
                            Else
                                i.SubItems.Add("Import").ForeColor = Color.Blue
                            End If
                            ' The full name shows only when both FirstName and LastName are set;
                            ' if either is Nothing the cell stays empty.
                            If objItem.FirstName Is Nothing Then
                                i.SubItems.Add("")
                            ElseIf objItem.LastName IsNot Nothing Then
                                i.SubItems.Add(objItem.FirstName & " " & objItem.LastName)
                            Else
                                i.SubItems.Add("")
                            End If

                            i.SubItems.Add(objItem.Address1)
                            i.SubItems.Add(objItem.City)
                            i.SubItems.Add(objItem.State)
                            i.SubItems.Add(objItem.Zipcode)
                            i.SubItems.Add(objItem.Phone)
                            ' The ClientInfo is kept in the Tag so that the checked rows can be
                            ' written after the dialog closes.
                            i.Tag = objItem
                            i = Nothing

                        Catch ex As Exception
                            ' A bad record is logged and left out of the list, and the other
                            ' records still appear.
                            LogEvent(String.Format("CRM2 . Error getting ClientInfo. Ex: {0}", ex.Message))
                        End Try
                    Next

                Catch ex As Exception
                    LogEvent(String.Format("CRM1 . Error getting imported clients. Ex: {0}", ex.Message))
                End Try
                FinishListView(importerColumnState, True)
                objFrmimporter.StartPosition = FormStartPosition.CenterParent
                ' Nothing is written unless the dialog returns OK, and only checked rows are
                ' processed.
                If objFrmimporter.ShowDialog(FORMTOP) = DialogResult.OK Then
                    For Each lvi As ListViewItem In objFrmimporter.lst.CheckedItems
                        Dim objItem As EvvaLin.Interfaces.ClientInfo = CType(lvi.Tag, EvvaLin.Interfaces.ClientInfo)
                        ' A row without a ClientInfo in its Tag stops the loop, so later checked
                        ' rows aren't written.
                        If objItem Is Nothing Then Exit For
                        Dim strSql As String = ""
                        If objItem.ClientID < 1 Then
                            ' The values follow this column list one by one. Each text field adds
                            ' either '' and a comma when Nothing, or CheckString of the value with
                            ' a comma as its separator argument, so the order of the If blocks
                            ' below must match the column order.
                            strSql = "Insert  into clients (Name,FirstName,LastName,Company,Address1,Address2,City,State,Zip,Country,Phone,Fax,`GUID`,SupportMins,ExternalID,Flags,Comment,Permissions) Values("
                            If objItem.Name Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.Name, ",", True)
                            End If
                            If objItem.FirstName Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.FirstName, ",", True)
                            End If
                            If objItem.LastName Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.LastName, ",", True)
                            End If
                            If objItem.Company Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.Company, ",", True)
                            End If

                            If objItem.Address1 Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.Address1, ",", True)
                            End If
                            If objItem.Address2 Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.Address2, ",", True)
                            End If

                            If objItem.City Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.City, ",", True)
                            End If

                            If objItem.State Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.State, ",", True)
                            End If
                            If objItem.Zipcode Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.Zipcode, ",", True)
                            End If

                            If objItem.Country Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.Country, ",", True)
                            End If
                            If objItem.Phone Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.Phone, ",", True)
                            End If
                            If objItem.Fax Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.Fax, ",", True)
                            End If
                            If objItem.GUID Is Nothing Then
                                strSql = strSql & "'',"
                            Else
                                strSql = strSql & CheckString(objItem.GUID, ",", True)
                            End If
                            ' -9999 marks a numeric field the add-on didn't supply. Inserts write
                            ' 0 for it and updates leave the column out, so a SupportMins of 30 is
                            ' written as 30 and -9999 as 0.
                            If objItem.SupportMins = -9999 Then
                                strSql = strSql & "0,"
                            Else
                                strSql = strSql & objItem.SupportMins & ","
                            End If
                            If objItem.ExternalID = -9999 Then
                                strSql = strSql & "0,"
                            Else
                                strSql = strSql & objItem.ExternalID.ToString & ","
                            End If
                            If objItem.Flags = -9999 Then
                                strSql = strSql & "0,"
                            Else
                                strSql = strSql & objItem.Flags & ","
                            End If
                            If objItem.Comment Is Nothing Then
                                strSql = strSql & "'', "
                            Else
                                strSql = strSql & CheckString(objItem.Comment, ",", True)
                            End If

                            Dim mPermID As Integer
                            ' The new permission set ID is one above the largest existing one,
                            ' with "0" as the default value if the query returns nothing.
                            mPermID = CInt(objdbtmr.GetValue("SELECT MAX(permid)+1 FROM Permissions;", "0"))
                            ' Copies every permission row of a template client, the one whose
                            ' ClientID is the ImportedClientPermissionID setting (default "1"),
                            ' under the new ID. When no row is copied, the client gets permission
                            ' set 0 instead.
                            If objdbtmr.Execute(String.Format("Insert Into Permissions (PermID,ClassID,Permission) (SELECT {0},Permissions.ClassID,Permissions.Permission FROM Clients JOIN Permissions ON permissions=permid WHERE Clients.ClientID={1});", mPermID, objConfig.Prop("ImportedClientPermissionID", "1"))) <= 0 Then
                                LogEvent("No permissions assigned for new imported Client")
                                mPermID = 0
                            End If

                            strSql = strSql & mPermID & ")"
                            ' The returned value is taken as the new client's ID, and only a
                            ' positive one leads on to the location insert.
                            objItem.ClientID = objdbtmr.ExecuteSQLL(strSql.TrimEnd(","c))

                            'Now Add location to that Client, under main office
                            If objItem.ClientID > 0 Then
                                ' The Main office location is added only when the importer's
                                ' location box is checked. It uses the client's own address
                                ' fields, with ContactID and GroupID set to 0.
                                If objFrmimporter.chkLocation.Checked Then
                                    strSql = "Insert ignore into locations (ClientID,Name,Address,City,State,Zip,Country,Phone,Fax,ContactID,GroupID) Values(" & objItem.ClientID & ",'Main office',"
                                    strSql = strSql & CheckString(objItem.Address1, ",", True)
                                    strSql = strSql & CheckString(objItem.City, ",", True)
                                    strSql = strSql & CheckString(objItem.State, ",", True)
                                    strSql = strSql & CheckString(objItem.Zipcode, ",", True)
                                    strSql = strSql & CheckString(objItem.Country, ",", True)
                                    strSql = strSql & CheckString(objItem.Phone, ",", True)
                                    strSql = strSql & CheckString(objItem.Fax, ",", True)
                                    strSql = strSql & "0,0);"
                                    objdbtmr.ExecuteSQLL(strSql)
                                End If
                            End If

                        Else
                            'Update Client

                            strSql = "UPDATE Clients Set "

                            ' Only text fields that aren't Nothing and numbers that aren't -9999
                            ' are set, so an add-on leaves a column untouched by not supplying it.
                            ' Each assignment ends with a comma, which TrimEnd removes before the
                            ' WHERE.
                            If objItem.FirstName IsNot Nothing Then strSql = strSql & "FirstName=" & CheckString(objItem.FirstName, ",", True)
                            If objItem.Name IsNot Nothing Then
                                strSql = strSql & "Name=" & CheckString(objItem.Name, ",", True)
                            End If
                            If objItem.LastName IsNot Nothing Then strSql = strSql & "LastName=" & CheckString(objItem.LastName, ",", True)

                            If objItem.Company IsNot Nothing Then strSql = strSql & "Company=" & CheckString(objItem.Company, ",", True)
                            If objItem.Address1 IsNot Nothing Then strSql = strSql & "Address1=" & CheckString(objItem.Address1, ",", True)
                            If objItem.Address2 IsNot Nothing Then strSql = strSql & "Address2=" & CheckString(objItem.Address2, ",", True)
                            If objItem.City IsNot Nothing Then strSql = strSql & "City=" & CheckString(objItem.City, ",", True)
                            If objItem.State IsNot Nothing Then strSql = strSql & "State=" & CheckString(objItem.State, ",", True)
                            If objItem.Zipcode IsNot Nothing Then strSql = strSql & "Zip=" & CheckString(objItem.Zipcode, ",", True)
                            If objItem.Country IsNot Nothing Then strSql = strSql & "Country=" & CheckString(objItem.Country, ",", True)
                            If objItem.ExternalID <> -9999 Then strSql = strSql & "ExternalID=" & CType(objItem.ExternalID, String) & ","
                            If objItem.Phone IsNot Nothing Then strSql = strSql & "Phone=" & CheckString(objItem.Phone, ",", True)
                            If objItem.Fax IsNot Nothing Then strSql = strSql & "Fax=" & CheckString(objItem.Fax, ",", True)
                            If objItem.GUID IsNot Nothing Then strSql = strSql & "`GUID`=" & CheckString(objItem.GUID, ",", True)
                            If objItem.SupportMins <> -9999 Then strSql = strSql & "SupportMins=" & objItem.SupportMins & ","
                            If objItem.Flags <> -9999 Then strSql = strSql & "Flags=" & objItem.Flags & ","
                            ' Comment is added with a space as its separator instead of a comma.
                            If objItem.Comment IsNot Nothing Then strSql = strSql & "Comment=" & CheckString(objItem.Comment, " ", True)

                            ' With only SupportMins 30 and Flags 5 supplied, this gives "UPDATE
                            ' Clients Set SupportMins=30,Flags=5 Where ClientID=12" once the
                            ' trailing comma is trimmed.
                            strSql = strSql.TrimEnd(","c) & " Where ClientID=" & objItem.ClientID
                            objdbtmr.Execute(strSql.TrimEnd(","c))
                        End If
                        ' Every client add-on, not only the source one, gets the freshly read row,
                        ' so each sees the database's values, including a newly assigned ClientID.
                        ' A failing add-on is logged, and the others still get the update.
                        For Each objClient As EvvaLin.Interfaces.IClient In modMain.objPlugin.ClientPlugin
                            Try
                                objClient.UpdateClient(modMain.objPlugin.GetClientInfo(objItem.ClientID))
                            Catch ex As Exception
                                LogEvent(String.Format("CRM3 . Error Updating Client on Plugin. Ex: {0}", ex.Message))
                            End Try
                        Next
                    Next
                End If
            End Using
        Catch ex As Exception
            LogEvent(String.Format("CRM . Error Importing Client. Ex: {0}", ex.Message))
        End Try

        ' Runs after success and after any logged exception.
        modMain.objFrmMain.Cursor = Cursors.Default
        modMain.objFrmMain.fullrefreshNodes()
    End Sub

    ''' <summary>
    ''' Follows the same flow as ImportClients, for contacts, always with the main form as owner.
    ''' Failures while notifying plugins are swallowed without logging; other exceptions are logged.
    ''' </summary>
    Friend Sub ImportContacts(ByVal sender As Object, ByVal e As EventArgs)
        ' Declared outside the Try so the Catch can dispose the form, since no Using block is used
        ' here.
        Dim objFrmimporter As frmImporter = Nothing
        Try
            modMain.objFrmMain.Cursor = Cursors.WaitCursor
            Dim objPlugin As EvvaLin.Interfaces.IContact = Nothing, mnuItem As System.Windows.Forms.MenuItem
            If TypeOf (sender) Is System.Windows.Forms.MenuItem Then
                mnuItem = CType(sender, System.Windows.Forms.MenuItem)
                objPlugin = CType(mnuItem.Tag, EvvaLin.Interfaces.IContact)
            Else
                objPlugin = CType(sender, EvvaLin.Interfaces.IContact)
            End If
            Dim objContacts() As ContactInfo
            Try
                objContacts = objPlugin.GetContacts()
            Catch ex As Exception
                ' On this early exit the cursor is reset, but the tree is not refreshed.
                MsgBox("Error occurred getting Contacts from Plugin", MsgBoxStyle.Critical)
                modMain.objFrmMain.Cursor = Cursors.Default
                Exit Sub
            End Try
            objFrmimporter = New frmImporter
            ' Contacts have no location step, so the importer's location box is hidden.
            objFrmimporter.chkLocation.Visible = False
            Dim importerColumnState As modListView.ListViewState = PrepareListView(objFrmimporter.lst)
            objFrmimporter.lst.Columns.Clear()
            objFrmimporter.lst.Columns.Add("Name")
            objFrmimporter.lst.Columns.Add("Action")
            objFrmimporter.lst.Columns.Add("Client")
            objFrmimporter.lst.Columns.Add("Address")
            objFrmimporter.lst.Columns.Add("City")
            objFrmimporter.lst.Columns.Add("State")
            objFrmimporter.lst.Columns.Add("Zip")
            objFrmimporter.lst.Columns.Add("Phone")
            ' There is no per-record Try in this loop, so one bad record ends the whole import
            ' through the outer Catch.
            For Each objItem As ContactInfo In objContacts
                ' The Name column shows first and last name joined by a space. The Action text
                ' below uses the same ContactID test as the write.
                Dim i As ListViewItem = objFrmimporter.lst.Items.Add(objItem.FirstName & " " & objItem.LastName)

                i.UseItemStyleForSubItems = False
                If objItem.ContactID > 0 Then
                    i.SubItems.Add("Update").ForeColor = Color.Green
                Else
                    i.SubItems.Add("Import").ForeColor = Color.Blue
                End If
                If objItem.ClientID > 0 Then
                    ' A positive ClientID shows the client's name, with "Not Selected" passed as
                    ' the fallback text.
                    i.SubItems.Add(getClientName(objItem.ClientID, "Not Selected"))
                Else
                    i.SubItems.Add("")
                End If

                i.SubItems.Add(objItem.Address1)
                i.SubItems.Add(objItem.City)
                i.SubItems.Add(objItem.State)
                i.SubItems.Add(objItem.Zipcode)
                i.SubItems.Add(objItem.Phone)
                i.Tag = objItem
                i = Nothing

            Next
            FinishListView(importerColumnState, True)
            If objFrmimporter.ShowDialog(modMain.objFrmMain) = DialogResult.OK Then

                For Each lvi As ListViewItem In objFrmimporter.lst.CheckedItems
                    Dim objItem As EvvaLin.Interfaces.ContactInfo = CType(lvi.Tag, EvvaLin.Interfaces.ContactInfo)
                    ' A row without a ContactInfo in its Tag stops the loop, so later checked rows
                    ' aren't written.
                    If objItem Is Nothing Then Exit For


                    Dim strSQL As String = ""
                    ' ContactID below 1 means insert. INSERT IGNORE makes the database skip a row
                    ' that would break a unique key rather than fail the statement.
                    If objItem.ContactID < 1 Then
                        strSQL = "Insert ignore into contacts (ClientID,LocationID,firstname,lastname,address1,address2,city,state,zip,phone,cell,fax,pager,email,msn,aim,`GUID`,icq,ExternalID,netbiosname) Values("
                        ' A ClientID or LocationID of -9999 means not supplied, and such a value
                        ' is written as 0.
                        If objItem.ClientID = -9999 Then
                            strSQL = strSQL & "0,"
                        Else
                            strSQL = strSQL & objItem.ClientID & ","
                        End If
                        If objItem.LocationID = -9999 Then
                            strSQL = strSQL & "0,"
                        Else
                            strSQL = strSQL & objItem.LocationID & ","
                        End If
                        If objItem.FirstName Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.FirstName, ",", True)
                        End If
                        If objItem.LastName Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.LastName, ",", True)
                        End If
                        If objItem.Address1 Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.Address1, ",", True)
                        End If
                        If objItem.Address2 Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.Address2, ",", True)
                        End If
                        If objItem.City Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.City, ",", True)
                        End If
                        If objItem.State Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.State, ",", True)
                        End If
                        If objItem.Zipcode Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.Zipcode, ",", True)
                        End If
                        If objItem.Phone Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.Phone, ",", True)
                        End If
                        If objItem.Cell Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.Cell, ",", True)
                        End If
                        If objItem.Fax Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.Fax, ",", True)
                        End If
                        If objItem.Pager Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.Pager, ",", True)
                        End If
                        If objItem.Email Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.Email, ",", True)
                        End If
                        If objItem.MSN Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.MSN, ",", True)
                        End If
                        If objItem.AIM Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.AIM, ",", True)
                        End If
                        If objItem.GUID Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.GUID, ",", True)
                        End If
                        If objItem.ICQ Is Nothing Then
                            strSQL = strSQL & "'',"
                        Else
                            strSQL = strSQL & CheckString(objItem.ICQ, ",", True)
                        End If
                        If objItem.ExternalID = -9999 Then
                            strSQL = strSQL & "0,"
                        Else
                            strSQL = strSQL & objItem.ExternalID & ","
                        End If
                        If objItem.NetBiosName Is Nothing Then
                            ' NetBiosName is the last value, so it ends with a space instead of a
                            ' comma before the closing parenthesis.
                            strSQL = strSQL & "'' "
                        Else

                            strSQL = strSQL & CheckString(objItem.NetBiosName, " ", True)
                        End If

                        strSQL = strSQL & ");"

                        ' The returned value becomes the contact's ID and is then used to re-read
                        ' the row for the add-ons.
                        objItem.ContactID = objdbtmr.ExecuteSQLL(strSQL)
                    Else

                        ' strSQL is still empty here, so the statement starts with UPDATE. As in
                        ' the client update, fields are set only when supplied.
                        strSQL = strSQL & "UPDATE Contacts SET "
                        If objItem.ClientID <> -9999 Then strSQL = strSQL & "ClientID=" & objItem.ClientID & ","
                        If objItem.LocationID <> -9999 Then strSQL = strSQL & "LocationID=" & objItem.LocationID & ","
                        If objItem.FirstName IsNot Nothing Then strSQL = strSQL & "firstname=" & CheckString(objItem.FirstName, ",", True)
                        If objItem.LastName IsNot Nothing Then strSQL = strSQL & "lastname=" & CheckString(objItem.LastName, ",", True)
                        If objItem.Address1 IsNot Nothing Then strSQL = strSQL & "address1=" & CheckString(objItem.Address1, ",", True)
                        If objItem.Address2 IsNot Nothing Then strSQL = strSQL & "address2=" & CheckString(objItem.Address2, ",", True)
                        If objItem.City IsNot Nothing Then strSQL = strSQL & "city=" & CheckString(objItem.City, ",", True)
                        If objItem.State IsNot Nothing Then strSQL = strSQL & "state=" & CheckString(objItem.State, ",", True)
                        If objItem.Zipcode IsNot Nothing Then strSQL = strSQL & "zip=" & CheckString(objItem.Zipcode, ",", True)
                        If objItem.Phone IsNot Nothing Then strSQL = strSQL & "phone=" & CheckString(objItem.Phone, ",", True)
                        If objItem.Cell IsNot Nothing Then strSQL = strSQL & "cell=" & CheckString(objItem.Cell, ",", True)
                        If objItem.Fax IsNot Nothing Then strSQL = strSQL & "fax=" & CheckString(objItem.Fax, ",", True)
                        If objItem.Pager IsNot Nothing Then strSQL = strSQL & "pager=" & CheckString(objItem.Pager, ",", True)
                        If objItem.Email IsNot Nothing Then strSQL = strSQL & "email=" & CheckString(objItem.Email, ",", True)
                        If objItem.MSN IsNot Nothing Then strSQL = strSQL & "msn=" & CheckString(objItem.MSN, ",", True)
                        If objItem.ExternalID <> -9999 Then strSQL = strSQL & "ExternalID=" & CType(objItem.ExternalID, String) & ","
                        If objItem.GUID IsNot Nothing Then strSQL = strSQL & "`GUID`=" & CheckString(objItem.GUID, ",", True)
                        If objItem.AIM IsNot Nothing Then strSQL = strSQL & "aim=" & CheckString(objItem.AIM, ",", True)
                        If objItem.ICQ IsNot Nothing Then strSQL = strSQL & "icq=" & CheckString(objItem.ICQ, ",", True)
                        If objItem.NetBiosName IsNot Nothing Then strSQL = strSQL & "netbiosname=" & CheckString(objItem.NetBiosName, ",", True)
                        ' The trailing comma left by the last field that was set is trimmed before
                        ' the WHERE.
                        strSQL = strSQL.TrimEnd(","c) & " WHERE ContactID=" & objItem.ContactID
                        objdbtmr.Execute(strSQL)
                    End If
                    ' One Try wraps the whole loop, so a failing add-on also stops the update for
                    ' the add-ons after it, without logging.
                    Try
                        For Each objContact As EvvaLin.Interfaces.IContact In modMain.objPlugin.ContactPlugin
                            objContact.UpdateContact(modMain.objPlugin.GetContactInfo(objItem.ContactID))
                        Next
                    Catch
                    End Try
                Next
            End If
            ' The form is disposed explicitly, both on the normal path and in the Catch.
            objFrmimporter.Dispose()
            objFrmimporter = Nothing
        Catch ex As Exception
            LogEvent(String.Format("CRM . Error Importing Contact. Ex: {0}", ex.Message))
            If objFrmimporter IsNot Nothing Then objFrmimporter.Dispose()
        End Try

        ' The cursor reset and tree refresh run after success and after a logged exception.
        modMain.objFrmMain.Cursor = Cursors.Default
        modMain.objFrmMain.fullrefreshNodes()
    End Sub


#Region "Interface"
#Region "Plugin"
    ''' <summary>
    ''' Returns the live list rather than a copy, so changes made through it affect this instance's
    ''' add-ons. After another LoadPlugins the field points at a new list, and a reference taken
    ''' earlier no longer tracks it.
    ''' </summary>
    Public ReadOnly Property AvPlugins() As System.Collections.ArrayList Implements EvvaLin.Interfaces.IPluginAcces.AvPlugins
        Get
            Return AvPlugin
        End Get
    End Property
    ''' <summary>
    ''' Returns the live client add-on list that ImportClients also notifies after each write.
    ''' </summary>
    Public ReadOnly Property ClientPlugins() As System.Collections.ArrayList Implements EvvaLin.Interfaces.IPluginAcces.ClientPlugins
        Get
            Return ClientPlugin
        End Get
    End Property
    ''' <summary>
    ''' Returns the live ticket add-on list; like the others, it is replaced on each LoadPlugins.
    ''' </summary>
    Public ReadOnly Property TicketPlugins() As System.Collections.ArrayList Implements EvvaLin.Interfaces.IPluginAcces.TicketPlugins
        Get
            Return TicketPlugin
        End Get
    End Property

    ''' <summary>
    ''' Returns the live contact add-on list that ImportContacts notifies after each write.
    ''' </summary>
    Public ReadOnly Property ContactPlugins() As System.Collections.ArrayList Implements EvvaLin.Interfaces.IPluginAcces.ContactPlugins
        Get
            Return ContactPlugin
        End Get
    End Property

    ''' <summary>
    ''' Private, so it can be reached only through IPluginAcces2.Plugins; it returns the live
    ''' IPlugins list.
    ''' </summary>
    Private ReadOnly Property Plugins2 As System.Collections.ArrayList Implements IPluginAcces2.Plugins
        Get
            Return Me.IPlugins
        End Get
    End Property

    ''' <summary>
    ''' Private, reached only through IPluginAcces2.BackupPlugins; it returns the live list of
    ''' permitted backup add-ons.
    ''' </summary>
    Private ReadOnly Property BackupPlugins2 As ArrayList Implements IPluginAcces2.BackupPlugins
        Get
            Return Me.BackupPlugins
        End Get
    End Property
#End Region

#End Region

End Class
