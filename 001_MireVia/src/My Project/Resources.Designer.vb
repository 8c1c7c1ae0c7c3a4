'------------------------------------------------------------------------------
' The project's resources (My.Resources). The strings come from Resources.resx; the images and
' icons the code names have no artwork here, so each is a blank (transparent) placeholder of a
' fitting size, made when it is read.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("MireVia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Private Function BlankBitmap(ByVal width As Integer, ByVal height As Integer) As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(width, height, Global.System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        End Function

        Private Function BlankIcon(ByVal size As Integer) As Global.System.Drawing.Icon
            Using bmp As Global.System.Drawing.Bitmap = BlankBitmap(size, size)
                Return Global.System.Drawing.Icon.FromHandle(bmp.GetHicon())
            End Using
        End Function

        Friend ReadOnly Property add() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property AdvancedSearchIcon() As Global.System.Drawing.Icon
            Get
                Return BlankIcon(16)
            End Get
        End Property

        Friend ReadOnly Property Alerts() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property arrowlsm() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property arrowrsm() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Automate_Logo() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(200, 60)
            End Get
        End Property

        Friend ReadOnly Property breakpoint() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property bullet_arrow_down() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property bullet_arrow_up() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property bullet_green() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property bullet_red() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Cancel() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Client() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ClientSummary() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property color_swatch() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ContactInfo() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ContactInfoDelete() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ContactInfoEdit() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ContactInfoRemove() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property cs__0000_Master() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0001_LocalUser() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0002_NetworkProbe() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0003_Fastalk() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0004_reboot_needed() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0005_locked() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0006_VM() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0007_Run() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0008_CMD() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0009_Inventory() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0010_Network() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0011_Telnet() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0012_history() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0013_Gear() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0014_Maintenance() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property cs__0015_Screenshot2() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property CS_workspaces_AddWorkspace() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property CS_workspaces_Automation() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property CS_workspaces_Dashboard() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property CS_workspaces_Device() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property CS_workspaces_Exchange() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property CS_workspaces_patching() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property CS_workspaces_Plugins() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property CS_workspaces_security() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property Dataviews() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Default_Avatar() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(64, 64)
            End Get
        End Property

        '''<summary>The built-in navigation menu, gzipped as the database copies are (ucNavigationMenu.CreateDefaultMenu).</summary>
        Friend ReadOnly Property DefaultNavigationMenu() As Byte()
            Get
                Using ms As New Global.System.IO.MemoryStream()
                    Using gz As New Global.System.IO.Compression.GZipStream(ms, Global.System.IO.Compression.CompressionMode.Compress)
                        Dim xml As Byte() = Global.System.Text.Encoding.UTF8.GetBytes(ResourceManager.GetString("DefaultNavigationMenu", resourceCulture))
                        gz.Write(xml, 0, xml.Length)
                    End Using
                    Return ms.ToArray()
                End Using
            End Get
        End Property

        Friend ReadOnly Property delete() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Delete_002() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(2, 2)
            End Get
        End Property

        Friend ReadOnly Property DeleteMessage() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property DeleteOption() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property DeleteResponses() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property duck() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property EditMessage() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property fileprint() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property find() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property folder_16() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property groups() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property groups2() As Global.System.Drawing.Icon
            Get
                Return BlankIcon(16)
            End Get
        End Property

        Friend ReadOnly Property Location() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Locations() As Global.System.Drawing.Icon
            Get
                Return BlankIcon(16)
            End Get
        End Property

        Friend ReadOnly Property Message() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property MonitorData() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property NavTree() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property network_16() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property network_16a() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property network_16g() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Next_Arrow() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property notification_info() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Options() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property phone() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Previous_Arrow() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Pulses() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Refresh_16x16() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property resultset_next() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property resultset_previous() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Save() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Script_Copy() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Script_Edit() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Script_New() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Script_Paste() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Script_Schedule() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Script_Search_32x32() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property scriptdebugger() As Global.System.Drawing.Icon
            Get
                Return BlankIcon(16)
            End Get
        End Property

        Friend ReadOnly Property ScriptFolder_New() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property SendEmail() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property SendMessage() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Shortcut() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property sub_alerts() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_antivirus() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_commands() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_detectedroles() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_effectivepolicy() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_info() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_logs() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_monitors() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_network() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_networkprobe() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_patching() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_processes() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_scripts() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_services() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_software() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_startup() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_system() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property sub_tickets() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property task_completed_32() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property Tickets() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Tickets_All() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Tickets_CreateNew() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property tile_Processes() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property tile_Software() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property tiles_Printers() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property tiles_System() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property tiles_Tasks() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property tiles_Users() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property time() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipClientDrag() As String
            Get
                Return ResourceManager.GetString("tipClientDrag", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerCommand1() As String
            Get
                Return ResourceManager.GetString("tipComputerCommand1", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerCommand2() As String
            Get
                Return ResourceManager.GetString("tipComputerCommand2", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerCommand3() As String
            Get
                Return ResourceManager.GetString("tipComputerCommand3", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerCommand4() As String
            Get
                Return ResourceManager.GetString("tipComputerCommand4", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerCommand5() As String
            Get
                Return ResourceManager.GetString("tipComputerCommand5", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerHotfixes() As String
            Get
                Return ResourceManager.GetString("tipComputerHotfixes", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerInfo() As String
            Get
                Return ResourceManager.GetString("tipComputerInfo", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerLogs() As String
            Get
                Return ResourceManager.GetString("tipComputerLogs", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerPush() As String
            Get
                Return ResourceManager.GetString("tipComputerPush", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerRSOP() As String
            Get
                Return ResourceManager.GetString("tipComputerRSOP", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipComputerWelcome() As String
            Get
                Return ResourceManager.GetString("tipComputerWelcome", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipDoVNC1() As String
            Get
                Return ResourceManager.GetString("tipDoVNC1", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipFasTalk() As String
            Get
                Return ResourceManager.GetString("tipFasTalk", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipGroupDrag() As String
            Get
                Return ResourceManager.GetString("tipGroupDrag", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipInstallTool() As String
            Get
                Return ResourceManager.GetString("tipInstallTool", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipLocationInfo1() As String
            Get
                Return ResourceManager.GetString("tipLocationInfo1", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipLocationInfo2() As String
            Get
                Return ResourceManager.GetString("tipLocationInfo2", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipLocationInfo3() As String
            Get
                Return ResourceManager.GetString("tipLocationInfo3", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipLocationVisio() As String
            Get
                Return ResourceManager.GetString("tipLocationVisio", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipMonitorDrag() As String
            Get
                Return ResourceManager.GetString("tipMonitorDrag", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipNetworkMap() As String
            Get
                Return ResourceManager.GetString("tipNetworkMap", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipScheduleDrag() As String
            Get
                Return ResourceManager.GetString("tipScheduleDrag", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipScriptDrag() As String
            Get
                Return ResourceManager.GetString("tipScriptDrag", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipTemplateDrag() As String
            Get
                Return ResourceManager.GetString("tipTemplateDrag", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipTreeAsset() As String
            Get
                Return ResourceManager.GetString("tipTreeAsset", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipTreeFirstPCClick() As String
            Get
                Return ResourceManager.GetString("tipTreeFirstPCClick", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipTreeMonitor() As String
            Get
                Return ResourceManager.GetString("tipTreeMonitor", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipTreeMultiClick() As String
            Get
                Return ResourceManager.GetString("tipTreeMultiClick", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipTreeNetwork() As String
            Get
                Return ResourceManager.GetString("tipTreeNetwork", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipTreeRefresh() As String
            Get
                Return ResourceManager.GetString("tipTreeRefresh", resourceCulture)
            End Get
        End Property

        '''<summary>The tip shown by modTips.ShowTipToUser.</summary>
        Friend ReadOnly Property tipTreeSyncGroupClick() As String
            Get
                Return ResourceManager.GetString("tipTreeSyncGroupClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToggleChecks() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Trend() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Trend_Edit() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Trend_New() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property view_sort_ascending() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property view_sort_descending() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Windows_Card_Space() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property Windows_Live_Language_Setting() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property Windows_Media_Center() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property world() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ws_addworkspace_48() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property ws_exchange_48() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property ws_patching_48() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

        Friend ReadOnly Property ws_security_48() As Global.System.Drawing.Bitmap
            Get
                Return BlankBitmap(48, 48)
            End Get
        End Property

    End Module
End Namespace
