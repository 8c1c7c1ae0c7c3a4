Partial Class frmAsset
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ColumnHeader106 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader107 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader108 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader109 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader103 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader104 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader105 = New System.Windows.Forms.ColumnHeader
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton
        Me.ColumnHeader93 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader94 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader95 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader96 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader97 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader98 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader99 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader100 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader101 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader102 = New System.Windows.Forms.ColumnHeader
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ColumnHeader69 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader70 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader71 = New System.Windows.Forms.ColumnHeader
        Me.colCPU_Name = New System.Windows.Forms.ColumnHeader
        Me.colCPU_Arch = New System.Windows.Forms.ColumnHeader
        Me.colCPU_Speed = New System.Windows.Forms.ColumnHeader
        Me.colCPU_Datawidth = New System.Windows.Forms.ColumnHeader
        Me.colCPU_Family = New System.Windows.Forms.ColumnHeader
        Me.colCPU_L2Cache = New System.Windows.Forms.ColumnHeader
        Me.colCPU_Manu = New System.Windows.Forms.ColumnHeader
        Me.colCPU_ProcID = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader37 = New System.Windows.Forms.ColumnHeader
        Me.colMemory_Size = New System.Windows.Forms.ColumnHeader
        Me.colMemory_Type = New System.Windows.Forms.ColumnHeader
        Me.colMemory_Details = New System.Windows.Forms.ColumnHeader
        Me.colMemory_Speed = New System.Windows.Forms.ColumnHeader
        Me.colMemory_Width = New System.Windows.Forms.ColumnHeader
        Me.colMemory_Form = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader29 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader30 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader31 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader32 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader
        Me.colUSB_Name = New System.Windows.Forms.ColumnHeader
        Me.colUSB_DriveName = New System.Windows.Forms.ColumnHeader
        Me.colUSB_DriverVer = New System.Windows.Forms.ColumnHeader
        Me.colUSB_DriverDate = New System.Windows.Forms.ColumnHeader
        Me.colUSB_OS_DriveVer = New System.Windows.Forms.ColumnHeader
        Me.colUSB_Manu = New System.Windows.Forms.ColumnHeader
        Me.colUSB_HardwareID = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader33 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader34 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader35 = New System.Windows.Forms.ColumnHeader
        Me.col_AttrName = New System.Windows.Forms.ColumnHeader
        Me.col_Value = New System.Windows.Forms.ColumnHeader
        Me.col_Worst = New System.Windows.Forms.ColumnHeader
        Me.col_Threshold = New System.Windows.Forms.ColumnHeader
        Me.col_Description = New System.Windows.Forms.ColumnHeader
        Me.colDrives_DriveID = New System.Windows.Forms.ColumnHeader
        Me.colDrives_Letter = New System.Windows.Forms.ColumnHeader
        Me.colDrives_Size = New System.Windows.Forms.ColumnHeader
        Me.colDrives_Free = New System.Windows.Forms.ColumnHeader
        Me.colDrives_FileSystem = New System.Windows.Forms.ColumnHeader
        Me.colDrivesModel = New System.Windows.Forms.ColumnHeader
        Me.col_NicIps = New System.Windows.Forms.ColumnHeader
        Me.col_NicSubnet = New System.Windows.Forms.ColumnHeader
        Me.colNic_Type = New System.Windows.Forms.ColumnHeader
        Me.colNic_Model = New System.Windows.Forms.ColumnHeader
        Me.colNic_MacAdd = New System.Windows.Forms.ColumnHeader
        Me.colNic_DriveDate = New System.Windows.Forms.ColumnHeader
        Me.colNic_DriverVersion = New System.Windows.Forms.ColumnHeader
        Me.colNic_Manufacturer = New System.Windows.Forms.ColumnHeader
        Me.colNic_PCIVendor = New System.Windows.Forms.ColumnHeader
        Me.colPrinters_Name = New System.Windows.Forms.ColumnHeader
        Me.colPrinters_PortName = New System.Windows.Forms.ColumnHeader
        Me.colPrinters_Resolution = New System.Windows.Forms.ColumnHeader
        Me.colPrinters_PaperTypes = New System.Windows.Forms.ColumnHeader
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colProcID = New System.Windows.Forms.ColumnHeader
        Me.colPriority = New System.Windows.Forms.ColumnHeader
        Me.colCreationDate = New System.Windows.Forms.ColumnHeader
        Me.colCPUTime = New System.Windows.Forms.ColumnHeader
        Me.colMemSize = New System.Windows.Forms.ColumnHeader
        Me.colProcPath = New System.Windows.Forms.ColumnHeader
        Me.colProcessCount = New System.Windows.Forms.ColumnHeader
        Me.colInfo = New System.Windows.Forms.ColumnHeader
        Me.software_colName = New System.Windows.Forms.ColumnHeader
        Me.software_colLocation = New System.Windows.Forms.ColumnHeader
        Me.software_colDateInstalled = New System.Windows.Forms.ColumnHeader
        Me.software_colSize = New System.Windows.Forms.ColumnHeader
        Me.colService_Name = New System.Windows.Forms.ColumnHeader
        Me.colService_Display = New System.Windows.Forms.ColumnHeader
        Me.colService_State = New System.Windows.Forms.ColumnHeader
        Me.colService_Startup = New System.Windows.Forms.ColumnHeader
        Me.colStartupDefName = New System.Windows.Forms.ColumnHeader
        Me.colStartup_Name = New System.Windows.Forms.ColumnHeader
        Me.colStartup_Value = New System.Windows.Forms.ColumnHeader
        Me.colStartup_Filename = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader49 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader50 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader51 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader52 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader53 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader44 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader45 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader46 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader47 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader48 = New System.Windows.Forms.ColumnHeader
        Me.colLog_Log = New System.Windows.Forms.ColumnHeader
        Me.colLog_Device = New System.Windows.Forms.ColumnHeader
        Me.colLog_DateTime = New System.Windows.Forms.ColumnHeader
        Me.colLog_Details = New System.Windows.Forms.ColumnHeader
        Me.colLog_EventID = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader54 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader55 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader56 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader57 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader58 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader59 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader60 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader61 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader62 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader63 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader64 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader65 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader66 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader67 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader68 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader76 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader77 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader78 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader79 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader80 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader81 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader82 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader83 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader92 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader86 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader87 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader84 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader85 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader91 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader88 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader89 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader90 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader72 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader73 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader74 = New System.Windows.Forms.ColumnHeader
        Me.colApps_Name = New System.Windows.Forms.ColumnHeader
        Me.colApps_Filename = New System.Windows.Forms.ColumnHeader
        Me.colApps_Description = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader75 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader36 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader38 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader39 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader40 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader41 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader42 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader43 = New System.Windows.Forms.ColumnHeader
        Me.colCMD_Command = New System.Windows.Forms.ColumnHeader
        Me.colCMD_Status = New System.Windows.Forms.ColumnHeader
        Me.colCMD_Ouput = New System.Windows.Forms.ColumnHeader
        Me.colCMD_Date = New System.Windows.Forms.ColumnHeader
        Me.colCMD_Parameters = New System.Windows.Forms.ColumnHeader
        Me.colCMD_User = New System.Windows.Forms.ColumnHeader
        Me.colCMD_FT = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader110 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader111 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader112 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader113 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader114 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader115 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader116 = New System.Windows.Forms.ColumnHeader
        Me.ToolBarButton13 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton14 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton16 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton17 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton18 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton19 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton20 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton21 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton22 = New System.Windows.Forms.ToolBarButton
        Me.ColumnHeader117 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader118 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader119 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader120 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader121 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader122 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader123 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader124 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader125 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader126 = New System.Windows.Forms.ColumnHeader
        Me.ToolBarButton23 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton24 = New System.Windows.Forms.ToolBarButton
        Me.ColumnHeader127 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader128 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader129 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader130 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader131 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader132 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader133 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader134 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader135 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader136 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader137 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader138 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader139 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader140 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader141 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader142 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader143 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader144 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader145 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader146 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader147 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader148 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader149 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader150 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader151 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader152 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader153 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader154 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader155 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader156 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader157 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader158 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader159 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader160 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader161 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader162 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader163 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader164 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader165 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader166 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader167 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader168 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader169 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader170 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader171 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader172 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader173 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader174 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader175 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader176 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader177 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader178 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader179 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader180 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader181 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader182 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader183 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader184 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader185 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader186 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader187 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader188 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader189 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader190 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader191 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader192 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader193 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader194 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader195 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader196 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader197 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader198 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader199 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader200 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader201 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader202 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader203 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader204 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader205 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader206 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader207 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader208 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader209 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader210 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader211 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader212 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader213 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader214 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader215 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader216 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader217 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader218 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader219 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader220 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader221 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader222 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader223 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader224 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader225 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader226 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader227 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader228 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader229 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader230 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader231 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader232 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader233 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader234 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader235 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader236 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader237 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader238 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader239 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader240 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader241 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader242 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader243 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader244 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader245 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader246 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader247 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader248 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader249 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader250 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader251 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader252 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader253 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader254 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader255 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader256 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader257 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader258 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader259 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader260 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader261 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader262 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader263 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader264 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader265 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader266 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader267 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader268 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader269 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader270 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader271 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader272 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader273 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader274 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader275 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader276 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader277 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader278 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader279 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader280 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader281 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader282 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader283 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader284 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader285 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader286 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader287 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader288 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader289 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader290 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader291 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader292 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader293 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader294 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader295 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader296 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader297 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader298 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader299 = New System.Windows.Forms.ColumnHeader
        Me.tabClients = New System.Windows.Forms.TabControl
        Me.tabHardware = New System.Windows.Forms.TabPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.boxRetiredComments = New System.Windows.Forms.GroupBox
        Me.txtRetiredComments = New System.Windows.Forms.TextBox
        Me.Splitter18 = New System.Windows.Forms.Splitter
        Me.boxComment = New System.Windows.Forms.GroupBox
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.Splitter9 = New System.Windows.Forms.Splitter
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.boxCPU = New System.Windows.Forms.GroupBox
        Me.pnlProcessors = New System.Windows.Forms.Panel
        Me.lstProcessors = New System.Windows.Forms.ListView
        Me.ColumnHeader320 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader321 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader322 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader323 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader324 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader325 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader326 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader327 = New System.Windows.Forms.ColumnHeader
        Me.Splitter8 = New System.Windows.Forms.Splitter
        Me.pnlOsBios = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.boxAssetTag = New System.Windows.Forms.GroupBox
        Me.txtAssetTag = New System.Windows.Forms.TextBox
        Me.Splitter5 = New System.Windows.Forms.Splitter
        Me.boxCOMPorts = New System.Windows.Forms.GroupBox
        Me.lstCOMPorts = New System.Windows.Forms.ListView
        Me.ColumnHeader328 = New System.Windows.Forms.ColumnHeader
        Me.boxMemory = New System.Windows.Forms.GroupBox
        Me.lstMemory = New System.Windows.Forms.ListView
        Me.ColumnHeader329 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader330 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader331 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader332 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader333 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader334 = New System.Windows.Forms.ColumnHeader
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.boxOS = New System.Windows.Forms.GroupBox
        Me.pnlBios_txts = New System.Windows.Forms.Panel
        Me.txtBiosFlash = New System.Windows.Forms.TextBox
        Me.txtBiosMFG = New System.Windows.Forms.TextBox
        Me.txtBiosVer = New System.Windows.Forms.TextBox
        Me.txtBiosName = New System.Windows.Forms.TextBox
        Me.txtWinDir = New System.Windows.Forms.TextBox
        Me.txtVersion = New System.Windows.Forms.TextBox
        Me.txtOS = New System.Windows.Forms.TextBox
        Me.txtRetiredDate = New System.Windows.Forms.TextBox
        Me.txtAssetDate = New System.Windows.Forms.TextBox
        Me.pnlBios_lbls = New System.Windows.Forms.Panel
        Me.lblBiosFlash = New System.Windows.Forms.Label
        Me.lblBiosMFG = New System.Windows.Forms.Label
        Me.lblBoisVer = New System.Windows.Forms.Label
        Me.lblBiosName = New System.Windows.Forms.Label
        Me.lblWinDir = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblOS = New System.Windows.Forms.Label
        Me.lblRetiredDate = New System.Windows.Forms.Label
        Me.lblAssetDate = New System.Windows.Forms.Label
        Me.tabClients.SuspendLayout()
        Me.tabHardware.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.boxRetiredComments.SuspendLayout()
        Me.boxComment.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.boxCPU.SuspendLayout()
        Me.pnlProcessors.SuspendLayout()
        Me.pnlOsBios.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.boxAssetTag.SuspendLayout()
        Me.boxCOMPorts.SuspendLayout()
        Me.boxMemory.SuspendLayout()
        Me.boxOS.SuspendLayout()
        Me.pnlBios_txts.SuspendLayout()
        Me.pnlBios_lbls.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColumnHeader106
        '
        Me.ColumnHeader106.Text = "Timing"
        '
        'ColumnHeader107
        '
        Me.ColumnHeader107.Text = "Module"
        '
        'ColumnHeader108
        '
        Me.ColumnHeader108.Text = "Code"
        '
        'ColumnHeader109
        '
        Me.ColumnHeader109.Text = "Message"
        '
        'ColumnHeader103
        '
        Me.ColumnHeader103.Text = "Type"
        Me.ColumnHeader103.Width = 162
        '
        'ColumnHeader104
        '
        Me.ColumnHeader104.Text = "Status"
        Me.ColumnHeader104.Width = 99
        '
        'ColumnHeader105
        '
        Me.ColumnHeader105.Text = "Next Run Time"
        Me.ColumnHeader105.Width = 144
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 13
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Text = "Execute"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 9
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Text = "Cancel"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 12
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Text = "New"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 11
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Text = "Delete"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 7
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Text = "Edit"
        Me.ToolBarButton8.Visible = False
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.ImageIndex = 8
        Me.ToolBarButton10.Name = "ToolBarButton10"
        Me.ToolBarButton10.Text = "Details"
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.ImageIndex = 10
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Text = "Refresh"
        '
        'ColumnHeader93
        '
        Me.ColumnHeader93.Text = "Start Time"
        '
        'ColumnHeader94
        '
        Me.ColumnHeader94.Text = "End Time"
        '
        'ColumnHeader95
        '
        Me.ColumnHeader95.Text = "Type"
        '
        'ColumnHeader96
        '
        Me.ColumnHeader96.Text = "Source"
        '
        'ColumnHeader97
        '
        Me.ColumnHeader97.Text = "Destination"
        '
        'ColumnHeader98
        '
        Me.ColumnHeader98.Text = "Status"
        '
        'ColumnHeader99
        '
        Me.ColumnHeader99.Text = "Timing"
        '
        'ColumnHeader100
        '
        Me.ColumnHeader100.Text = "Module"
        '
        'ColumnHeader101
        '
        Me.ColumnHeader101.Text = "Code"
        '
        'ColumnHeader102
        '
        Me.ColumnHeader102.Text = "Message"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 11
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "Delete All"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 8
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Pushed = True
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton2.Text = "Details"
        '
        'ColumnHeader69
        '
        Me.ColumnHeader69.Text = "Product"
        Me.ColumnHeader69.Width = 160
        '
        'ColumnHeader70
        '
        Me.ColumnHeader70.Text = "Max"
        Me.ColumnHeader70.Width = 32
        '
        'ColumnHeader71
        '
        Me.ColumnHeader71.Text = "Tot"
        Me.ColumnHeader71.Width = 70
        '
        'colCPU_Name
        '
        Me.colCPU_Name.Text = "Name"
        Me.colCPU_Name.Width = 123
        '
        'colCPU_Arch
        '
        Me.colCPU_Arch.Text = "Architecture"
        Me.colCPU_Arch.Width = 72
        '
        'colCPU_Speed
        '
        Me.colCPU_Speed.Text = "Speed"
        Me.colCPU_Speed.Width = 45
        '
        'colCPU_Datawidth
        '
        Me.colCPU_Datawidth.Text = "Bits"
        Me.colCPU_Datawidth.Width = 33
        '
        'colCPU_Family
        '
        Me.colCPU_Family.Text = "Family"
        Me.colCPU_Family.Width = 75
        '
        'colCPU_L2Cache
        '
        Me.colCPU_L2Cache.Text = "Level2 Cache Size"
        Me.colCPU_L2Cache.Width = 54
        '
        'colCPU_Manu
        '
        Me.colCPU_Manu.Text = "Manufacturer"
        Me.colCPU_Manu.Width = 66
        '
        'colCPU_ProcID
        '
        Me.colCPU_ProcID.Text = "Processor ID"
        Me.colCPU_ProcID.Width = 93
        '
        'colMemory_Size
        '
        Me.colMemory_Size.Text = "Size"
        Me.colMemory_Size.Width = 87
        '
        'colMemory_Type
        '
        Me.colMemory_Type.Text = "Type"
        Me.colMemory_Type.Width = 87
        '
        'colMemory_Details
        '
        Me.colMemory_Details.Text = "Details"
        Me.colMemory_Details.Width = 93
        '
        'colMemory_Speed
        '
        Me.colMemory_Speed.Text = "Speed"
        '
        'colMemory_Width
        '
        Me.colMemory_Width.Text = "Bit"
        '
        'colMemory_Form
        '
        Me.colMemory_Form.Text = "FormFactor"
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Name"
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Driver Name"
        Me.ColumnHeader16.Width = 87
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Driver Version"
        Me.ColumnHeader17.Width = 99
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Driver Date"
        Me.ColumnHeader18.Width = 84
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "OS Driver Version"
        Me.ColumnHeader19.Width = 93
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Manufacturer"
        Me.ColumnHeader20.Width = 87
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Hardware ID"
        Me.ColumnHeader21.Width = 72
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Name"
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Chip"
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Resolution"
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "Memory"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Name"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Driver Name"
        Me.ColumnHeader9.Width = 87
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Driver Version"
        Me.ColumnHeader10.Width = 99
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Driver Date"
        Me.ColumnHeader11.Width = 84
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "OS Driver Version"
        Me.ColumnHeader12.Width = 93
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Manufacturer"
        Me.ColumnHeader13.Width = 87
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Hardware ID"
        Me.ColumnHeader14.Width = 72
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Name"
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Driver Name"
        Me.ColumnHeader23.Width = 87
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Driver Version"
        Me.ColumnHeader24.Width = 99
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Driver Date"
        Me.ColumnHeader25.Width = 84
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "OS Driver Version"
        Me.ColumnHeader26.Width = 93
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Manufacturer"
        Me.ColumnHeader27.Width = 87
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Hardware ID"
        Me.ColumnHeader28.Width = 72
        '
        'colUSB_Name
        '
        Me.colUSB_Name.Text = "Name"
        '
        'colUSB_DriveName
        '
        Me.colUSB_DriveName.Text = "Driver Name"
        Me.colUSB_DriveName.Width = 87
        '
        'colUSB_DriverVer
        '
        Me.colUSB_DriverVer.Text = "Driver Version"
        Me.colUSB_DriverVer.Width = 99
        '
        'colUSB_DriverDate
        '
        Me.colUSB_DriverDate.Text = "Driver Date"
        Me.colUSB_DriverDate.Width = 84
        '
        'colUSB_OS_DriveVer
        '
        Me.colUSB_OS_DriveVer.Text = "OS Driver Version"
        Me.colUSB_OS_DriveVer.Width = 93
        '
        'colUSB_Manu
        '
        Me.colUSB_Manu.Text = "Manufacturer"
        Me.colUSB_Manu.Width = 87
        '
        'colUSB_HardwareID
        '
        Me.colUSB_HardwareID.Text = "Hardware ID"
        Me.colUSB_HardwareID.Width = 72
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Driver Name"
        Me.ColumnHeader2.Width = 87
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Driver Version"
        Me.ColumnHeader3.Width = 99
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Driver Date"
        Me.ColumnHeader4.Width = 84
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "OS Driver Version"
        Me.ColumnHeader5.Width = 93
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Manufacturer"
        Me.ColumnHeader6.Width = 87
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Hardware ID"
        Me.ColumnHeader7.Width = 72
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "Name"
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.Text = "Port"
        Me.ColumnHeader34.Width = 87
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.Text = "Connection Type"
        Me.ColumnHeader35.Width = 99
        '
        'col_AttrName
        '
        Me.col_AttrName.Text = "Name"
        Me.col_AttrName.Width = 77
        '
        'col_Value
        '
        Me.col_Value.Text = "Value"
        Me.col_Value.Width = 45
        '
        'col_Worst
        '
        Me.col_Worst.Text = "Worst"
        Me.col_Worst.Width = 46
        '
        'col_Threshold
        '
        Me.col_Threshold.Text = "Error"
        Me.col_Threshold.Width = 41
        '
        'col_Description
        '
        Me.col_Description.Text = "Description"
        Me.col_Description.Width = 431
        '
        'colDrives_DriveID
        '
        Me.colDrives_DriveID.Text = "DriveID"
        Me.colDrives_DriveID.Width = 51
        '
        'colDrives_Letter
        '
        Me.colDrives_Letter.Text = "Letter"
        Me.colDrives_Letter.Width = 36
        '
        'colDrives_Size
        '
        Me.colDrives_Size.Text = "Size"
        Me.colDrives_Size.Width = 63
        '
        'colDrives_Free
        '
        Me.colDrives_Free.Text = "Free"
        Me.colDrives_Free.Width = 69
        '
        'colDrives_FileSystem
        '
        Me.colDrives_FileSystem.Text = "File System"
        '
        'colDrivesModel
        '
        Me.colDrivesModel.Text = "Model"
        Me.colDrivesModel.Width = 93
        '
        'col_NicIps
        '
        Me.col_NicIps.Text = "IP Address"
        '
        'col_NicSubnet
        '
        Me.col_NicSubnet.Text = "Subnet Mask"
        '
        'colNic_Type
        '
        Me.colNic_Type.Text = "Type"
        '
        'colNic_Model
        '
        Me.colNic_Model.Text = "Model"
        '
        'colNic_MacAdd
        '
        Me.colNic_MacAdd.Text = "MAC Address"
        Me.colNic_MacAdd.Width = 78
        '
        'colNic_DriveDate
        '
        Me.colNic_DriveDate.Text = "Driver Date"
        '
        'colNic_DriverVersion
        '
        Me.colNic_DriverVersion.Text = "DriverVersion"
        '
        'colNic_Manufacturer
        '
        Me.colNic_Manufacturer.Text = "Manufacturer"
        '
        'colNic_PCIVendor
        '
        Me.colNic_PCIVendor.Text = "PCI Vendor String"
        '
        'colPrinters_Name
        '
        Me.colPrinters_Name.Text = "Name"
        Me.colPrinters_Name.Width = 102
        '
        'colPrinters_PortName
        '
        Me.colPrinters_PortName.Text = "Port Name"
        Me.colPrinters_PortName.Width = 114
        '
        'colPrinters_Resolution
        '
        Me.colPrinters_Resolution.Text = "Resolution"
        '
        'colPrinters_PaperTypes
        '
        Me.colPrinters_PaperTypes.Text = "Paper Types"
        Me.colPrinters_PaperTypes.Width = 93
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 132
        '
        'colProcID
        '
        Me.colProcID.Text = "Process ID"
        Me.colProcID.Width = 66
        '
        'colPriority
        '
        Me.colPriority.Text = "Priority"
        Me.colPriority.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'colCreationDate
        '
        Me.colCreationDate.Text = "Creation Date"
        Me.colCreationDate.Width = 123
        '
        'colCPUTime
        '
        Me.colCPUTime.Text = "CPU Time"
        '
        'colMemSize
        '
        Me.colMemSize.Text = "Memory Usage"
        '
        'colProcPath
        '
        Me.colProcPath.Text = "Process Path"
        Me.colProcPath.Width = 100
        '
        'colProcessCount
        '
        Me.colProcessCount.Text = "Count"
        '
        'colInfo
        '
        Me.colInfo.Text = "Info"
        '
        'software_colName
        '
        Me.software_colName.Text = "Name"
        Me.software_colName.Width = 123
        '
        'software_colLocation
        '
        Me.software_colLocation.Text = "Location"
        Me.software_colLocation.Width = 216
        '
        'software_colDateInstalled
        '
        Me.software_colDateInstalled.Text = "Date of Installation"
        Me.software_colDateInstalled.Width = 153
        '
        'software_colSize
        '
        Me.software_colSize.Text = "Size"
        '
        'colService_Name
        '
        Me.colService_Name.Text = "Name"
        '
        'colService_Display
        '
        Me.colService_Display.Text = "Description"
        '
        'colService_State
        '
        Me.colService_State.Text = "State"
        '
        'colService_Startup
        '
        Me.colService_Startup.Text = "Startup"
        '
        'colStartupDefName
        '
        Me.colStartupDefName.Text = "Definition"
        Me.colStartupDefName.Width = 81
        '
        'colStartup_Name
        '
        Me.colStartup_Name.Text = "Name"
        Me.colStartup_Name.Width = 179
        '
        'colStartup_Value
        '
        Me.colStartup_Value.Text = "Value"
        Me.colStartup_Value.Width = 258
        '
        'colStartup_Filename
        '
        Me.colStartup_Filename.Text = "Filename"
        Me.colStartup_Filename.Width = 132
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "Log"
        '
        'ColumnHeader50
        '
        Me.ColumnHeader50.Text = "Source"
        Me.ColumnHeader50.Width = 84
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "Date / Time"
        Me.ColumnHeader51.Width = 156
        '
        'ColumnHeader52
        '
        Me.ColumnHeader52.Text = "Details"
        Me.ColumnHeader52.Width = 294
        '
        'ColumnHeader53
        '
        Me.ColumnHeader53.Text = "EventID"
        '
        'ColumnHeader44
        '
        Me.ColumnHeader44.Text = "Log"
        '
        'ColumnHeader45
        '
        Me.ColumnHeader45.Text = "Source"
        Me.ColumnHeader45.Width = 84
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "Date / Time"
        Me.ColumnHeader46.Width = 156
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Details"
        Me.ColumnHeader47.Width = 294
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "EventID"
        '
        'colLog_Log
        '
        Me.colLog_Log.Text = "Log"
        '
        'colLog_Device
        '
        Me.colLog_Device.Text = "Source"
        Me.colLog_Device.Width = 84
        '
        'colLog_DateTime
        '
        Me.colLog_DateTime.Text = "Date / Time"
        Me.colLog_DateTime.Width = 156
        '
        'colLog_Details
        '
        Me.colLog_Details.Text = "Details"
        Me.colLog_Details.Width = 294
        '
        'colLog_EventID
        '
        Me.colLog_EventID.Text = "EventID"
        '
        'ColumnHeader54
        '
        Me.ColumnHeader54.Text = "Log"
        '
        'ColumnHeader55
        '
        Me.ColumnHeader55.Text = "Source"
        Me.ColumnHeader55.Width = 84
        '
        'ColumnHeader56
        '
        Me.ColumnHeader56.Text = "Date / Time"
        Me.ColumnHeader56.Width = 156
        '
        'ColumnHeader57
        '
        Me.ColumnHeader57.Text = "Details"
        Me.ColumnHeader57.Width = 294
        '
        'ColumnHeader58
        '
        Me.ColumnHeader58.Text = "EventID"
        '
        'ColumnHeader59
        '
        Me.ColumnHeader59.Text = "Log"
        '
        'ColumnHeader60
        '
        Me.ColumnHeader60.Text = "Source"
        Me.ColumnHeader60.Width = 84
        '
        'ColumnHeader61
        '
        Me.ColumnHeader61.Text = "Date / Time"
        Me.ColumnHeader61.Width = 156
        '
        'ColumnHeader62
        '
        Me.ColumnHeader62.Text = "Details"
        Me.ColumnHeader62.Width = 294
        '
        'ColumnHeader63
        '
        Me.ColumnHeader63.Text = "EventID"
        '
        'ColumnHeader64
        '
        Me.ColumnHeader64.Text = "Log"
        '
        'ColumnHeader65
        '
        Me.ColumnHeader65.Text = "Source"
        Me.ColumnHeader65.Width = 84
        '
        'ColumnHeader66
        '
        Me.ColumnHeader66.Text = "Date / Time"
        Me.ColumnHeader66.Width = 156
        '
        'ColumnHeader67
        '
        Me.ColumnHeader67.Text = "Details"
        Me.ColumnHeader67.Width = 294
        '
        'ColumnHeader68
        '
        Me.ColumnHeader68.Text = "EventID"
        '
        'ColumnHeader76
        '
        Me.ColumnHeader76.Text = "Name"
        '
        'ColumnHeader77
        '
        Me.ColumnHeader77.Text = "IPAddress"
        '
        'ColumnHeader78
        '
        Me.ColumnHeader78.Text = "Facility"
        '
        'ColumnHeader79
        '
        Me.ColumnHeader79.Text = "Severity"
        '
        'ColumnHeader80
        '
        Me.ColumnHeader80.Text = "Comparison"
        '
        'ColumnHeader81
        '
        Me.ColumnHeader81.Text = "Result"
        '
        'ColumnHeader82
        '
        Me.ColumnHeader82.Text = "Name"
        '
        'ColumnHeader83
        '
        Me.ColumnHeader83.Text = "IPAddress"
        '
        'ColumnHeader92
        '
        Me.ColumnHeader92.Text = "Object ID"
        '
        'ColumnHeader86
        '
        Me.ColumnHeader86.Text = "Comparison"
        '
        'ColumnHeader87
        '
        Me.ColumnHeader87.Text = "Result"
        '
        'ColumnHeader84
        '
        Me.ColumnHeader84.Text = "Name"
        '
        'ColumnHeader85
        '
        Me.ColumnHeader85.Text = "Size"
        '
        'ColumnHeader91
        '
        Me.ColumnHeader91.Text = "Last Modified"
        '
        'ColumnHeader88
        '
        Me.ColumnHeader88.Text = "Name"
        '
        'ColumnHeader89
        '
        Me.ColumnHeader89.Text = "Size"
        '
        'ColumnHeader90
        '
        Me.ColumnHeader90.Text = "Last Modified"
        '
        'ColumnHeader72
        '
        Me.ColumnHeader72.Text = "HotFix Name"
        Me.ColumnHeader72.Width = 118
        '
        'ColumnHeader73
        '
        Me.ColumnHeader73.Text = "Install Date"
        Me.ColumnHeader73.Width = 149
        '
        'ColumnHeader74
        '
        Me.ColumnHeader74.Text = "Description"
        Me.ColumnHeader74.Width = 489
        '
        'colApps_Name
        '
        Me.colApps_Name.Text = "App Name"
        Me.colApps_Name.Width = 123
        '
        'colApps_Filename
        '
        Me.colApps_Filename.Text = "Filename"
        '
        'colApps_Description
        '
        Me.colApps_Description.Text = "Description"
        Me.colApps_Description.Width = 112
        '
        'ColumnHeader75
        '
        Me.ColumnHeader75.Text = "Tweak Name"
        Me.ColumnHeader75.Width = 149
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Text = "Ticket"
        Me.ColumnHeader36.Width = 49
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.Text = "Subject"
        Me.ColumnHeader38.Width = 170
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.Text = "Priority"
        Me.ColumnHeader39.Width = 45
        '
        'ColumnHeader40
        '
        Me.ColumnHeader40.Text = "Email"
        Me.ColumnHeader40.Width = 100
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "Started"
        Me.ColumnHeader41.Width = 61
        '
        'ColumnHeader42
        '
        Me.ColumnHeader42.Text = "Technician"
        Me.ColumnHeader42.Width = 67
        '
        'ColumnHeader43
        '
        Me.ColumnHeader43.Text = "DueDate"
        Me.ColumnHeader43.Width = 75
        '
        'colCMD_Command
        '
        Me.colCMD_Command.Text = "Command"
        Me.colCMD_Command.Width = 81
        '
        'colCMD_Status
        '
        Me.colCMD_Status.Text = "Status"
        '
        'colCMD_Ouput
        '
        Me.colCMD_Ouput.Text = "Output"
        Me.colCMD_Ouput.Width = 84
        '
        'colCMD_Date
        '
        Me.colCMD_Date.Text = "DateUpdated"
        Me.colCMD_Date.Width = 126
        '
        'colCMD_Parameters
        '
        Me.colCMD_Parameters.Text = "Parameters"
        Me.colCMD_Parameters.Width = 150
        '
        'colCMD_User
        '
        Me.colCMD_User.Text = "Technician"
        Me.colCMD_User.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colCMD_User.Width = 94
        '
        'colCMD_FT
        '
        Me.colCMD_FT.Text = "FasTalk"
        Me.colCMD_FT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader110
        '
        Me.ColumnHeader110.Text = "Timing"
        '
        'ColumnHeader111
        '
        Me.ColumnHeader111.Text = "Module"
        '
        'ColumnHeader112
        '
        Me.ColumnHeader112.Text = "Code"
        '
        'ColumnHeader113
        '
        Me.ColumnHeader113.Text = "Message"
        '
        'ColumnHeader114
        '
        Me.ColumnHeader114.Text = "Type"
        Me.ColumnHeader114.Width = 162
        '
        'ColumnHeader115
        '
        Me.ColumnHeader115.Text = "Status"
        Me.ColumnHeader115.Width = 99
        '
        'ColumnHeader116
        '
        Me.ColumnHeader116.Text = "Next Run Time"
        Me.ColumnHeader116.Width = 144
        '
        'ToolBarButton13
        '
        Me.ToolBarButton13.ImageIndex = 13
        Me.ToolBarButton13.Name = "ToolBarButton13"
        Me.ToolBarButton13.Text = "Execute"
        '
        'ToolBarButton14
        '
        Me.ToolBarButton14.ImageIndex = 9
        Me.ToolBarButton14.Name = "ToolBarButton14"
        Me.ToolBarButton14.Text = "Cancel"
        '
        'ToolBarButton15
        '
        Me.ToolBarButton15.Name = "ToolBarButton15"
        Me.ToolBarButton15.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton16
        '
        Me.ToolBarButton16.ImageIndex = 12
        Me.ToolBarButton16.Name = "ToolBarButton16"
        Me.ToolBarButton16.Text = "New"
        '
        'ToolBarButton17
        '
        Me.ToolBarButton17.ImageIndex = 11
        Me.ToolBarButton17.Name = "ToolBarButton17"
        Me.ToolBarButton17.Text = "Delete"
        '
        'ToolBarButton18
        '
        Me.ToolBarButton18.ImageIndex = 7
        Me.ToolBarButton18.Name = "ToolBarButton18"
        Me.ToolBarButton18.Text = "Edit"
        Me.ToolBarButton18.Visible = False
        '
        'ToolBarButton19
        '
        Me.ToolBarButton19.Name = "ToolBarButton19"
        Me.ToolBarButton19.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton20
        '
        Me.ToolBarButton20.ImageIndex = 8
        Me.ToolBarButton20.Name = "ToolBarButton20"
        Me.ToolBarButton20.Text = "Details"
        '
        'ToolBarButton21
        '
        Me.ToolBarButton21.Name = "ToolBarButton21"
        Me.ToolBarButton21.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton22
        '
        Me.ToolBarButton22.ImageIndex = 10
        Me.ToolBarButton22.Name = "ToolBarButton22"
        Me.ToolBarButton22.Text = "Refresh"
        '
        'ColumnHeader117
        '
        Me.ColumnHeader117.Text = "Start Time"
        '
        'ColumnHeader118
        '
        Me.ColumnHeader118.Text = "End Time"
        '
        'ColumnHeader119
        '
        Me.ColumnHeader119.Text = "Type"
        '
        'ColumnHeader120
        '
        Me.ColumnHeader120.Text = "Source"
        '
        'ColumnHeader121
        '
        Me.ColumnHeader121.Text = "Destination"
        '
        'ColumnHeader122
        '
        Me.ColumnHeader122.Text = "Status"
        '
        'ColumnHeader123
        '
        Me.ColumnHeader123.Text = "Timing"
        '
        'ColumnHeader124
        '
        Me.ColumnHeader124.Text = "Module"
        '
        'ColumnHeader125
        '
        Me.ColumnHeader125.Text = "Code"
        '
        'ColumnHeader126
        '
        Me.ColumnHeader126.Text = "Message"
        '
        'ToolBarButton23
        '
        Me.ToolBarButton23.ImageIndex = 11
        Me.ToolBarButton23.Name = "ToolBarButton23"
        Me.ToolBarButton23.Text = "Delete All"
        '
        'ToolBarButton24
        '
        Me.ToolBarButton24.ImageIndex = 8
        Me.ToolBarButton24.Name = "ToolBarButton24"
        Me.ToolBarButton24.Pushed = True
        Me.ToolBarButton24.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton24.Text = "Details"
        '
        'ColumnHeader127
        '
        Me.ColumnHeader127.Text = "Product"
        Me.ColumnHeader127.Width = 160
        '
        'ColumnHeader128
        '
        Me.ColumnHeader128.Text = "Max"
        Me.ColumnHeader128.Width = 32
        '
        'ColumnHeader129
        '
        Me.ColumnHeader129.Text = "Tot"
        Me.ColumnHeader129.Width = 70
        '
        'ColumnHeader130
        '
        Me.ColumnHeader130.Text = "Name"
        Me.ColumnHeader130.Width = 123
        '
        'ColumnHeader131
        '
        Me.ColumnHeader131.Text = "Architecture"
        Me.ColumnHeader131.Width = 72
        '
        'ColumnHeader132
        '
        Me.ColumnHeader132.Text = "Speed"
        Me.ColumnHeader132.Width = 45
        '
        'ColumnHeader133
        '
        Me.ColumnHeader133.Text = "Bits"
        Me.ColumnHeader133.Width = 33
        '
        'ColumnHeader134
        '
        Me.ColumnHeader134.Text = "Family"
        Me.ColumnHeader134.Width = 75
        '
        'ColumnHeader135
        '
        Me.ColumnHeader135.Text = "Level2 Cache Size"
        Me.ColumnHeader135.Width = 54
        '
        'ColumnHeader136
        '
        Me.ColumnHeader136.Text = "Manufacturer"
        Me.ColumnHeader136.Width = 66
        '
        'ColumnHeader137
        '
        Me.ColumnHeader137.Text = "Processor ID"
        Me.ColumnHeader137.Width = 93
        '
        'ColumnHeader138
        '
        '
        'ColumnHeader139
        '
        Me.ColumnHeader139.Text = "Size"
        Me.ColumnHeader139.Width = 87
        '
        'ColumnHeader140
        '
        Me.ColumnHeader140.Text = "Type"
        Me.ColumnHeader140.Width = 87
        '
        'ColumnHeader141
        '
        Me.ColumnHeader141.Text = "Details"
        Me.ColumnHeader141.Width = 93
        '
        'ColumnHeader142
        '
        Me.ColumnHeader142.Text = "Speed"
        '
        'ColumnHeader143
        '
        Me.ColumnHeader143.Text = "Bit"
        '
        'ColumnHeader144
        '
        Me.ColumnHeader144.Text = "FormFactor"
        '
        'ColumnHeader145
        '
        Me.ColumnHeader145.Text = "Name"
        '
        'ColumnHeader146
        '
        Me.ColumnHeader146.Text = "Driver Name"
        Me.ColumnHeader146.Width = 87
        '
        'ColumnHeader147
        '
        Me.ColumnHeader147.Text = "Driver Version"
        Me.ColumnHeader147.Width = 99
        '
        'ColumnHeader148
        '
        Me.ColumnHeader148.Text = "Driver Date"
        Me.ColumnHeader148.Width = 84
        '
        'ColumnHeader149
        '
        Me.ColumnHeader149.Text = "OS Driver Version"
        Me.ColumnHeader149.Width = 93
        '
        'ColumnHeader150
        '
        Me.ColumnHeader150.Text = "Manufacturer"
        Me.ColumnHeader150.Width = 87
        '
        'ColumnHeader151
        '
        Me.ColumnHeader151.Text = "Hardware ID"
        Me.ColumnHeader151.Width = 72
        '
        'ColumnHeader152
        '
        Me.ColumnHeader152.Text = "Name"
        '
        'ColumnHeader153
        '
        Me.ColumnHeader153.Text = "Chip"
        '
        'ColumnHeader154
        '
        Me.ColumnHeader154.Text = "Resolution"
        '
        'ColumnHeader155
        '
        Me.ColumnHeader155.Text = "Memory"
        '
        'ColumnHeader156
        '
        Me.ColumnHeader156.Text = "Name"
        '
        'ColumnHeader157
        '
        Me.ColumnHeader157.Text = "Driver Name"
        Me.ColumnHeader157.Width = 87
        '
        'ColumnHeader158
        '
        Me.ColumnHeader158.Text = "Driver Version"
        Me.ColumnHeader158.Width = 99
        '
        'ColumnHeader159
        '
        Me.ColumnHeader159.Text = "Driver Date"
        Me.ColumnHeader159.Width = 84
        '
        'ColumnHeader160
        '
        Me.ColumnHeader160.Text = "OS Driver Version"
        Me.ColumnHeader160.Width = 93
        '
        'ColumnHeader161
        '
        Me.ColumnHeader161.Text = "Manufacturer"
        Me.ColumnHeader161.Width = 87
        '
        'ColumnHeader162
        '
        Me.ColumnHeader162.Text = "Hardware ID"
        Me.ColumnHeader162.Width = 72
        '
        'ColumnHeader163
        '
        Me.ColumnHeader163.Text = "Name"
        '
        'ColumnHeader164
        '
        Me.ColumnHeader164.Text = "Driver Name"
        Me.ColumnHeader164.Width = 87
        '
        'ColumnHeader165
        '
        Me.ColumnHeader165.Text = "Driver Version"
        Me.ColumnHeader165.Width = 99
        '
        'ColumnHeader166
        '
        Me.ColumnHeader166.Text = "Driver Date"
        Me.ColumnHeader166.Width = 84
        '
        'ColumnHeader167
        '
        Me.ColumnHeader167.Text = "OS Driver Version"
        Me.ColumnHeader167.Width = 93
        '
        'ColumnHeader168
        '
        Me.ColumnHeader168.Text = "Manufacturer"
        Me.ColumnHeader168.Width = 87
        '
        'ColumnHeader169
        '
        Me.ColumnHeader169.Text = "Hardware ID"
        Me.ColumnHeader169.Width = 72
        '
        'ColumnHeader170
        '
        Me.ColumnHeader170.Text = "Name"
        '
        'ColumnHeader171
        '
        Me.ColumnHeader171.Text = "Driver Name"
        Me.ColumnHeader171.Width = 87
        '
        'ColumnHeader172
        '
        Me.ColumnHeader172.Text = "Driver Version"
        Me.ColumnHeader172.Width = 99
        '
        'ColumnHeader173
        '
        Me.ColumnHeader173.Text = "Driver Date"
        Me.ColumnHeader173.Width = 84
        '
        'ColumnHeader174
        '
        Me.ColumnHeader174.Text = "OS Driver Version"
        Me.ColumnHeader174.Width = 93
        '
        'ColumnHeader175
        '
        Me.ColumnHeader175.Text = "Manufacturer"
        Me.ColumnHeader175.Width = 87
        '
        'ColumnHeader176
        '
        Me.ColumnHeader176.Text = "Hardware ID"
        Me.ColumnHeader176.Width = 72
        '
        'ColumnHeader177
        '
        Me.ColumnHeader177.Text = "Name"
        '
        'ColumnHeader178
        '
        Me.ColumnHeader178.Text = "Driver Name"
        Me.ColumnHeader178.Width = 87
        '
        'ColumnHeader179
        '
        Me.ColumnHeader179.Text = "Driver Version"
        Me.ColumnHeader179.Width = 99
        '
        'ColumnHeader180
        '
        Me.ColumnHeader180.Text = "Driver Date"
        Me.ColumnHeader180.Width = 84
        '
        'ColumnHeader181
        '
        Me.ColumnHeader181.Text = "OS Driver Version"
        Me.ColumnHeader181.Width = 93
        '
        'ColumnHeader182
        '
        Me.ColumnHeader182.Text = "Manufacturer"
        Me.ColumnHeader182.Width = 87
        '
        'ColumnHeader183
        '
        Me.ColumnHeader183.Text = "Hardware ID"
        Me.ColumnHeader183.Width = 72
        '
        'ColumnHeader184
        '
        Me.ColumnHeader184.Text = "Name"
        '
        'ColumnHeader185
        '
        Me.ColumnHeader185.Text = "Port"
        Me.ColumnHeader185.Width = 87
        '
        'ColumnHeader186
        '
        Me.ColumnHeader186.Text = "Connection Type"
        Me.ColumnHeader186.Width = 99
        '
        'ColumnHeader187
        '
        Me.ColumnHeader187.Text = "Name"
        Me.ColumnHeader187.Width = 77
        '
        'ColumnHeader188
        '
        Me.ColumnHeader188.Text = "Value"
        Me.ColumnHeader188.Width = 45
        '
        'ColumnHeader189
        '
        Me.ColumnHeader189.Text = "Worst"
        Me.ColumnHeader189.Width = 46
        '
        'ColumnHeader190
        '
        Me.ColumnHeader190.Text = "Error"
        Me.ColumnHeader190.Width = 41
        '
        'ColumnHeader191
        '
        Me.ColumnHeader191.Text = "Description"
        Me.ColumnHeader191.Width = 431
        '
        'ColumnHeader192
        '
        Me.ColumnHeader192.Text = "DriveID"
        Me.ColumnHeader192.Width = 51
        '
        'ColumnHeader193
        '
        Me.ColumnHeader193.Text = "Letter"
        Me.ColumnHeader193.Width = 36
        '
        'ColumnHeader194
        '
        Me.ColumnHeader194.Text = "Size"
        Me.ColumnHeader194.Width = 63
        '
        'ColumnHeader195
        '
        Me.ColumnHeader195.Text = "Free"
        Me.ColumnHeader195.Width = 69
        '
        'ColumnHeader196
        '
        Me.ColumnHeader196.Text = "File System"
        '
        'ColumnHeader197
        '
        Me.ColumnHeader197.Text = "Model"
        Me.ColumnHeader197.Width = 93
        '
        'ColumnHeader198
        '
        Me.ColumnHeader198.Text = "IP Address"
        '
        'ColumnHeader199
        '
        Me.ColumnHeader199.Text = "Subnet Mask"
        '
        'ColumnHeader200
        '
        Me.ColumnHeader200.Text = "Type"
        '
        'ColumnHeader201
        '
        Me.ColumnHeader201.Text = "Model"
        '
        'ColumnHeader202
        '
        Me.ColumnHeader202.Text = "MAC Address"
        Me.ColumnHeader202.Width = 78
        '
        'ColumnHeader203
        '
        Me.ColumnHeader203.Text = "Driver Date"
        '
        'ColumnHeader204
        '
        Me.ColumnHeader204.Text = "DriverVersion"
        '
        'ColumnHeader205
        '
        Me.ColumnHeader205.Text = "Manufacturer"
        '
        'ColumnHeader206
        '
        Me.ColumnHeader206.Text = "PCI Vendor String"
        '
        'ColumnHeader207
        '
        Me.ColumnHeader207.Text = "Name"
        Me.ColumnHeader207.Width = 102
        '
        'ColumnHeader208
        '
        Me.ColumnHeader208.Text = "Port Name"
        Me.ColumnHeader208.Width = 114
        '
        'ColumnHeader209
        '
        Me.ColumnHeader209.Text = "Resolution"
        '
        'ColumnHeader210
        '
        Me.ColumnHeader210.Text = "Paper Types"
        Me.ColumnHeader210.Width = 93
        '
        'ColumnHeader211
        '
        Me.ColumnHeader211.Text = "Name"
        Me.ColumnHeader211.Width = 132
        '
        'ColumnHeader212
        '
        Me.ColumnHeader212.Text = "Process ID"
        Me.ColumnHeader212.Width = 66
        '
        'ColumnHeader213
        '
        Me.ColumnHeader213.Text = "Priority"
        Me.ColumnHeader213.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader214
        '
        Me.ColumnHeader214.Text = "Creation Date"
        Me.ColumnHeader214.Width = 123
        '
        'ColumnHeader215
        '
        Me.ColumnHeader215.Text = "CPU Time"
        '
        'ColumnHeader216
        '
        Me.ColumnHeader216.Text = "Memory Usage"
        '
        'ColumnHeader217
        '
        Me.ColumnHeader217.Text = "Process Path"
        Me.ColumnHeader217.Width = 100
        '
        'ColumnHeader218
        '
        Me.ColumnHeader218.Text = "Count"
        '
        'ColumnHeader219
        '
        Me.ColumnHeader219.Text = "Info"
        '
        'ColumnHeader220
        '
        Me.ColumnHeader220.Text = "Name"
        Me.ColumnHeader220.Width = 123
        '
        'ColumnHeader221
        '
        Me.ColumnHeader221.Text = "Location"
        Me.ColumnHeader221.Width = 216
        '
        'ColumnHeader222
        '
        Me.ColumnHeader222.Text = "Date of Installation"
        Me.ColumnHeader222.Width = 153
        '
        'ColumnHeader223
        '
        Me.ColumnHeader223.Text = "Size"
        '
        'ColumnHeader224
        '
        Me.ColumnHeader224.Text = "Name"
        '
        'ColumnHeader225
        '
        Me.ColumnHeader225.Text = "Description"
        '
        'ColumnHeader226
        '
        Me.ColumnHeader226.Text = "State"
        '
        'ColumnHeader227
        '
        Me.ColumnHeader227.Text = "Startup"
        '
        'ColumnHeader228
        '
        Me.ColumnHeader228.Text = "Definition"
        Me.ColumnHeader228.Width = 81
        '
        'ColumnHeader229
        '
        Me.ColumnHeader229.Text = "Name"
        Me.ColumnHeader229.Width = 179
        '
        'ColumnHeader230
        '
        Me.ColumnHeader230.Text = "Value"
        Me.ColumnHeader230.Width = 258
        '
        'ColumnHeader231
        '
        Me.ColumnHeader231.Text = "Filename"
        Me.ColumnHeader231.Width = 132
        '
        'ColumnHeader232
        '
        Me.ColumnHeader232.Text = "Log"
        '
        'ColumnHeader233
        '
        Me.ColumnHeader233.Text = "Source"
        Me.ColumnHeader233.Width = 84
        '
        'ColumnHeader234
        '
        Me.ColumnHeader234.Text = "Date / Time"
        Me.ColumnHeader234.Width = 156
        '
        'ColumnHeader235
        '
        Me.ColumnHeader235.Text = "Details"
        Me.ColumnHeader235.Width = 294
        '
        'ColumnHeader236
        '
        Me.ColumnHeader236.Text = "EventID"
        '
        'ColumnHeader237
        '
        Me.ColumnHeader237.Text = "Log"
        '
        'ColumnHeader238
        '
        Me.ColumnHeader238.Text = "Source"
        Me.ColumnHeader238.Width = 84
        '
        'ColumnHeader239
        '
        Me.ColumnHeader239.Text = "Date / Time"
        Me.ColumnHeader239.Width = 156
        '
        'ColumnHeader240
        '
        Me.ColumnHeader240.Text = "Details"
        Me.ColumnHeader240.Width = 294
        '
        'ColumnHeader241
        '
        Me.ColumnHeader241.Text = "EventID"
        '
        'ColumnHeader242
        '
        Me.ColumnHeader242.Text = "Log"
        '
        'ColumnHeader243
        '
        Me.ColumnHeader243.Text = "Source"
        Me.ColumnHeader243.Width = 84
        '
        'ColumnHeader244
        '
        Me.ColumnHeader244.Text = "Date / Time"
        Me.ColumnHeader244.Width = 156
        '
        'ColumnHeader245
        '
        Me.ColumnHeader245.Text = "Details"
        Me.ColumnHeader245.Width = 294
        '
        'ColumnHeader246
        '
        Me.ColumnHeader246.Text = "EventID"
        '
        'ColumnHeader247
        '
        Me.ColumnHeader247.Text = "Log"
        '
        'ColumnHeader248
        '
        Me.ColumnHeader248.Text = "Source"
        Me.ColumnHeader248.Width = 84
        '
        'ColumnHeader249
        '
        Me.ColumnHeader249.Text = "Date / Time"
        Me.ColumnHeader249.Width = 156
        '
        'ColumnHeader250
        '
        Me.ColumnHeader250.Text = "Details"
        Me.ColumnHeader250.Width = 294
        '
        'ColumnHeader251
        '
        Me.ColumnHeader251.Text = "EventID"
        '
        'ColumnHeader252
        '
        Me.ColumnHeader252.Text = "Log"
        '
        'ColumnHeader253
        '
        Me.ColumnHeader253.Text = "Source"
        Me.ColumnHeader253.Width = 84
        '
        'ColumnHeader254
        '
        Me.ColumnHeader254.Text = "Date / Time"
        Me.ColumnHeader254.Width = 156
        '
        'ColumnHeader255
        '
        Me.ColumnHeader255.Text = "Details"
        Me.ColumnHeader255.Width = 294
        '
        'ColumnHeader256
        '
        Me.ColumnHeader256.Text = "EventID"
        '
        'ColumnHeader257
        '
        Me.ColumnHeader257.Text = "Log"
        '
        'ColumnHeader258
        '
        Me.ColumnHeader258.Text = "Source"
        Me.ColumnHeader258.Width = 84
        '
        'ColumnHeader259
        '
        Me.ColumnHeader259.Text = "Date / Time"
        Me.ColumnHeader259.Width = 156
        '
        'ColumnHeader260
        '
        Me.ColumnHeader260.Text = "Details"
        Me.ColumnHeader260.Width = 294
        '
        'ColumnHeader261
        '
        Me.ColumnHeader261.Text = "EventID"
        '
        'ColumnHeader262
        '
        Me.ColumnHeader262.Text = "Name"
        '
        'ColumnHeader263
        '
        Me.ColumnHeader263.Text = "IPAddress"
        '
        'ColumnHeader264
        '
        Me.ColumnHeader264.Text = "Facility"
        '
        'ColumnHeader265
        '
        Me.ColumnHeader265.Text = "Severity"
        '
        'ColumnHeader266
        '
        Me.ColumnHeader266.Text = "Comparison"
        '
        'ColumnHeader267
        '
        Me.ColumnHeader267.Text = "Result"
        '
        'ColumnHeader268
        '
        Me.ColumnHeader268.Text = "Name"
        '
        'ColumnHeader269
        '
        Me.ColumnHeader269.Text = "IPAddress"
        '
        'ColumnHeader270
        '
        Me.ColumnHeader270.Text = "Object ID"
        '
        'ColumnHeader271
        '
        Me.ColumnHeader271.Text = "Comparison"
        '
        'ColumnHeader272
        '
        Me.ColumnHeader272.Text = "Result"
        '
        'ColumnHeader273
        '
        Me.ColumnHeader273.Text = "Name"
        '
        'ColumnHeader274
        '
        Me.ColumnHeader274.Text = "Size"
        '
        'ColumnHeader275
        '
        Me.ColumnHeader275.Text = "Last Modified"
        '
        'ColumnHeader276
        '
        Me.ColumnHeader276.Text = "Name"
        '
        'ColumnHeader277
        '
        Me.ColumnHeader277.Text = "Size"
        '
        'ColumnHeader278
        '
        Me.ColumnHeader278.Text = "Last Modified"
        '
        'ColumnHeader279
        '
        Me.ColumnHeader279.Text = "HotFix Name"
        Me.ColumnHeader279.Width = 118
        '
        'ColumnHeader280
        '
        Me.ColumnHeader280.Text = "Install Date"
        Me.ColumnHeader280.Width = 149
        '
        'ColumnHeader281
        '
        Me.ColumnHeader281.Text = "Description"
        Me.ColumnHeader281.Width = 489
        '
        'ColumnHeader282
        '
        Me.ColumnHeader282.Text = "App Name"
        Me.ColumnHeader282.Width = 123
        '
        'ColumnHeader283
        '
        Me.ColumnHeader283.Text = "Filename"
        '
        'ColumnHeader284
        '
        Me.ColumnHeader284.Text = "Description"
        Me.ColumnHeader284.Width = 112
        '
        'ColumnHeader285
        '
        Me.ColumnHeader285.Text = "Tweak Name"
        Me.ColumnHeader285.Width = 149
        '
        'ColumnHeader286
        '
        Me.ColumnHeader286.Text = "Ticket"
        Me.ColumnHeader286.Width = 49
        '
        'ColumnHeader287
        '
        Me.ColumnHeader287.Text = "Subject"
        Me.ColumnHeader287.Width = 170
        '
        'ColumnHeader288
        '
        Me.ColumnHeader288.Text = "Priority"
        Me.ColumnHeader288.Width = 45
        '
        'ColumnHeader289
        '
        Me.ColumnHeader289.Text = "Email"
        Me.ColumnHeader289.Width = 100
        '
        'ColumnHeader290
        '
        Me.ColumnHeader290.Text = "Started"
        Me.ColumnHeader290.Width = 61
        '
        'ColumnHeader291
        '
        Me.ColumnHeader291.Text = "Technician"
        Me.ColumnHeader291.Width = 67
        '
        'ColumnHeader292
        '
        Me.ColumnHeader292.Text = "DueDate"
        Me.ColumnHeader292.Width = 75
        '
        'ColumnHeader293
        '
        Me.ColumnHeader293.Text = "Command"
        Me.ColumnHeader293.Width = 81
        '
        'ColumnHeader294
        '
        Me.ColumnHeader294.Text = "Status"
        '
        'ColumnHeader295
        '
        Me.ColumnHeader295.Text = "Output"
        Me.ColumnHeader295.Width = 84
        '
        'ColumnHeader296
        '
        Me.ColumnHeader296.Text = "DateUpdated"
        Me.ColumnHeader296.Width = 126
        '
        'ColumnHeader297
        '
        Me.ColumnHeader297.Text = "Parameters"
        Me.ColumnHeader297.Width = 150
        '
        'ColumnHeader298
        '
        Me.ColumnHeader298.Text = "Technician"
        Me.ColumnHeader298.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader298.Width = 94
        '
        'ColumnHeader299
        '
        Me.ColumnHeader299.Text = "FasTalk"
        Me.ColumnHeader299.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tabClients
        '
        Me.tabClients.Controls.Add(Me.tabHardware)
        Me.tabClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabClients.HotTrack = True
        Me.tabClients.ItemSize = New System.Drawing.Size(81, 18)
        Me.tabClients.Location = New System.Drawing.Point(0, 0)
        Me.tabClients.Multiline = True
        Me.tabClients.Name = "tabClients"
        Me.tabClients.SelectedIndex = 0
        Me.tabClients.ShowToolTips = True
        Me.tabClients.Size = New System.Drawing.Size(624, 469)
        Me.tabClients.TabIndex = 1
        '
        'tabHardware
        '
        Me.tabHardware.AutoScroll = True
        Me.tabHardware.BackColor = System.Drawing.Color.Gray
        Me.tabHardware.Controls.Add(Me.Panel5)
        Me.tabHardware.Controls.Add(Me.Splitter9)
        Me.tabHardware.Controls.Add(Me.Panel4)
        Me.tabHardware.Controls.Add(Me.Splitter8)
        Me.tabHardware.Controls.Add(Me.pnlOsBios)
        Me.tabHardware.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tabHardware.ImageIndex = 7
        Me.tabHardware.Location = New System.Drawing.Point(4, 22)
        Me.tabHardware.Name = "tabHardware"
        Me.tabHardware.Size = New System.Drawing.Size(616, 443)
        Me.tabHardware.TabIndex = 0
        Me.tabHardware.Tag = "General"
        Me.tabHardware.Text = "Hardware"
        Me.tabHardware.ToolTipText = "Physical Hardware and Comments For the Computer"
        Me.tabHardware.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel9)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 344)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel5.Size = New System.Drawing.Size(616, 99)
        Me.Panel5.TabIndex = 21
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.boxRetiredComments)
        Me.Panel9.Controls.Add(Me.Splitter18)
        Me.Panel9.Controls.Add(Me.boxComment)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(5, 5)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(606, 89)
        Me.Panel9.TabIndex = 3
        '
        'boxRetiredComments
        '
        Me.boxRetiredComments.BackColor = System.Drawing.Color.Gray
        Me.boxRetiredComments.Controls.Add(Me.txtRetiredComments)
        Me.boxRetiredComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxRetiredComments.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxRetiredComments.Location = New System.Drawing.Point(311, 0)
        Me.boxRetiredComments.Name = "boxRetiredComments"
        Me.boxRetiredComments.Size = New System.Drawing.Size(295, 89)
        Me.boxRetiredComments.TabIndex = 20
        Me.boxRetiredComments.TabStop = False
        Me.boxRetiredComments.Text = "Retired Comments"
        '
        'txtRetiredComments
        '
        Me.txtRetiredComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRetiredComments.Location = New System.Drawing.Point(3, 16)
        Me.txtRetiredComments.Multiline = True
        Me.txtRetiredComments.Name = "txtRetiredComments"
        Me.txtRetiredComments.Size = New System.Drawing.Size(289, 70)
        Me.txtRetiredComments.TabIndex = 0
        '
        'Splitter18
        '
        Me.Splitter18.Location = New System.Drawing.Point(304, 0)
        Me.Splitter18.Name = "Splitter18"
        Me.Splitter18.Size = New System.Drawing.Size(7, 89)
        Me.Splitter18.TabIndex = 21
        Me.Splitter18.TabStop = False
        '
        'boxComment
        '
        Me.boxComment.BackColor = System.Drawing.Color.Gray
        Me.boxComment.Controls.Add(Me.txtComment)
        Me.boxComment.Dock = System.Windows.Forms.DockStyle.Left
        Me.boxComment.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxComment.Location = New System.Drawing.Point(0, 0)
        Me.boxComment.Name = "boxComment"
        Me.boxComment.Size = New System.Drawing.Size(304, 89)
        Me.boxComment.TabIndex = 0
        Me.boxComment.TabStop = False
        Me.boxComment.Text = "Comments"
        '
        'txtComment
        '
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Location = New System.Drawing.Point(3, 16)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(298, 70)
        Me.txtComment.TabIndex = 0
        '
        'Splitter9
        '
        Me.Splitter9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter9.Location = New System.Drawing.Point(0, 343)
        Me.Splitter9.Name = "Splitter9"
        Me.Splitter9.Size = New System.Drawing.Size(616, 1)
        Me.Splitter9.TabIndex = 19
        Me.Splitter9.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.boxCPU)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 220)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel4.Size = New System.Drawing.Size(616, 123)
        Me.Panel4.TabIndex = 20
        '
        'boxCPU
        '
        Me.boxCPU.BackColor = System.Drawing.Color.Gray
        Me.boxCPU.Controls.Add(Me.pnlProcessors)
        Me.boxCPU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxCPU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxCPU.Location = New System.Drawing.Point(5, 5)
        Me.boxCPU.Name = "boxCPU"
        Me.boxCPU.Size = New System.Drawing.Size(606, 113)
        Me.boxCPU.TabIndex = 16
        Me.boxCPU.TabStop = False
        Me.boxCPU.Tag = "v_Processors||||Computers.Name||1"
        Me.boxCPU.Text = "Processors"
        '
        'pnlProcessors
        '
        Me.pnlProcessors.Controls.Add(Me.lstProcessors)
        Me.pnlProcessors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProcessors.Location = New System.Drawing.Point(3, 16)
        Me.pnlProcessors.Name = "pnlProcessors"
        Me.pnlProcessors.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlProcessors.Size = New System.Drawing.Size(600, 94)
        Me.pnlProcessors.TabIndex = 1
        '
        'lstProcessors
        '
        Me.lstProcessors.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader320, Me.ColumnHeader321, Me.ColumnHeader322, Me.ColumnHeader323, Me.ColumnHeader324, Me.ColumnHeader325, Me.ColumnHeader326, Me.ColumnHeader327})
        Me.lstProcessors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProcessors.FullRowSelect = True
        Me.lstProcessors.Location = New System.Drawing.Point(5, 5)
        Me.lstProcessors.Name = "lstProcessors"
        Me.lstProcessors.Size = New System.Drawing.Size(590, 84)
        Me.lstProcessors.TabIndex = 0
        Me.lstProcessors.UseCompatibleStateImageBehavior = False
        Me.lstProcessors.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader320
        '
        Me.ColumnHeader320.Text = "Name"
        Me.ColumnHeader320.Width = 123
        '
        'ColumnHeader321
        '
        Me.ColumnHeader321.Text = "Architecture"
        Me.ColumnHeader321.Width = 72
        '
        'ColumnHeader322
        '
        Me.ColumnHeader322.Text = "Speed"
        Me.ColumnHeader322.Width = 45
        '
        'ColumnHeader323
        '
        Me.ColumnHeader323.Text = "Bits"
        Me.ColumnHeader323.Width = 33
        '
        'ColumnHeader324
        '
        Me.ColumnHeader324.Text = "Family"
        Me.ColumnHeader324.Width = 75
        '
        'ColumnHeader325
        '
        Me.ColumnHeader325.Text = "Level2 Cache Size"
        Me.ColumnHeader325.Width = 54
        '
        'ColumnHeader326
        '
        Me.ColumnHeader326.Text = "Manufacturer"
        Me.ColumnHeader326.Width = 66
        '
        'ColumnHeader327
        '
        Me.ColumnHeader327.Text = "Processor ID"
        Me.ColumnHeader327.Width = 93
        '
        'Splitter8
        '
        Me.Splitter8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter8.Location = New System.Drawing.Point(0, 219)
        Me.Splitter8.Name = "Splitter8"
        Me.Splitter8.Size = New System.Drawing.Size(616, 1)
        Me.Splitter8.TabIndex = 18
        Me.Splitter8.TabStop = False
        '
        'pnlOsBios
        '
        Me.pnlOsBios.Controls.Add(Me.Panel1)
        Me.pnlOsBios.Controls.Add(Me.boxMemory)
        Me.pnlOsBios.Controls.Add(Me.Splitter3)
        Me.pnlOsBios.Controls.Add(Me.boxOS)
        Me.pnlOsBios.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOsBios.Location = New System.Drawing.Point(0, 0)
        Me.pnlOsBios.Name = "pnlOsBios"
        Me.pnlOsBios.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlOsBios.Size = New System.Drawing.Size(616, 219)
        Me.pnlOsBios.TabIndex = 17
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.boxAssetTag)
        Me.Panel1.Controls.Add(Me.Splitter5)
        Me.Panel1.Controls.Add(Me.boxCOMPorts)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(316, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(295, 105)
        Me.Panel1.TabIndex = 11
        '
        'boxAssetTag
        '
        Me.boxAssetTag.Controls.Add(Me.txtAssetTag)
        Me.boxAssetTag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxAssetTag.Location = New System.Drawing.Point(0, 0)
        Me.boxAssetTag.Name = "boxAssetTag"
        Me.boxAssetTag.Size = New System.Drawing.Size(162, 105)
        Me.boxAssetTag.TabIndex = 18
        Me.boxAssetTag.TabStop = False
        Me.boxAssetTag.Text = "Asset Tag"
        '
        'txtAssetTag
        '
        Me.txtAssetTag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAssetTag.Location = New System.Drawing.Point(3, 16)
        Me.txtAssetTag.Multiline = True
        Me.txtAssetTag.Name = "txtAssetTag"
        Me.txtAssetTag.Size = New System.Drawing.Size(156, 86)
        Me.txtAssetTag.TabIndex = 0
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter5.Location = New System.Drawing.Point(162, 0)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(5, 105)
        Me.Splitter5.TabIndex = 17
        Me.Splitter5.TabStop = False
        '
        'boxCOMPorts
        '
        Me.boxCOMPorts.BackColor = System.Drawing.Color.Gray
        Me.boxCOMPorts.Controls.Add(Me.lstCOMPorts)
        Me.boxCOMPorts.Dock = System.Windows.Forms.DockStyle.Right
        Me.boxCOMPorts.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxCOMPorts.Location = New System.Drawing.Point(167, 0)
        Me.boxCOMPorts.Name = "boxCOMPorts"
        Me.boxCOMPorts.Size = New System.Drawing.Size(128, 105)
        Me.boxCOMPorts.TabIndex = 12
        Me.boxCOMPorts.TabStop = False
        Me.boxCOMPorts.Tag = "computers|Ports|||Computers.Name||1"
        Me.boxCOMPorts.Text = "Ports"
        '
        'lstCOMPorts
        '
        Me.lstCOMPorts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader328})
        Me.lstCOMPorts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCOMPorts.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstCOMPorts.Location = New System.Drawing.Point(3, 16)
        Me.lstCOMPorts.Name = "lstCOMPorts"
        Me.lstCOMPorts.Size = New System.Drawing.Size(122, 86)
        Me.lstCOMPorts.TabIndex = 3
        Me.lstCOMPorts.UseCompatibleStateImageBehavior = False
        Me.lstCOMPorts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader328
        '
        '
        'boxMemory
        '
        Me.boxMemory.BackColor = System.Drawing.Color.Gray
        Me.boxMemory.Controls.Add(Me.lstMemory)
        Me.boxMemory.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.boxMemory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxMemory.Location = New System.Drawing.Point(316, 110)
        Me.boxMemory.Name = "boxMemory"
        Me.boxMemory.Size = New System.Drawing.Size(295, 104)
        Me.boxMemory.TabIndex = 10
        Me.boxMemory.TabStop = False
        Me.boxMemory.Tag = "v_memoryboards||||Computers.Name||1"
        Me.boxMemory.Text = "Memory"
        '
        'lstMemory
        '
        Me.lstMemory.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader329, Me.ColumnHeader330, Me.ColumnHeader331, Me.ColumnHeader332, Me.ColumnHeader333, Me.ColumnHeader334})
        Me.lstMemory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMemory.FullRowSelect = True
        Me.lstMemory.Location = New System.Drawing.Point(3, 16)
        Me.lstMemory.Name = "lstMemory"
        Me.lstMemory.Size = New System.Drawing.Size(289, 85)
        Me.lstMemory.TabIndex = 1
        Me.lstMemory.UseCompatibleStateImageBehavior = False
        Me.lstMemory.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader329
        '
        Me.ColumnHeader329.Text = "Size"
        Me.ColumnHeader329.Width = 87
        '
        'ColumnHeader330
        '
        Me.ColumnHeader330.Text = "Type"
        Me.ColumnHeader330.Width = 87
        '
        'ColumnHeader331
        '
        Me.ColumnHeader331.Text = "Details"
        Me.ColumnHeader331.Width = 93
        '
        'ColumnHeader332
        '
        Me.ColumnHeader332.Text = "Speed"
        '
        'ColumnHeader333
        '
        Me.ColumnHeader333.Text = "Bit"
        '
        'ColumnHeader334
        '
        Me.ColumnHeader334.Text = "FormFactor"
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(311, 5)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(5, 209)
        Me.Splitter3.TabIndex = 4
        Me.Splitter3.TabStop = False
        '
        'boxOS
        '
        Me.boxOS.BackColor = System.Drawing.Color.Gray
        Me.boxOS.Controls.Add(Me.pnlBios_txts)
        Me.boxOS.Controls.Add(Me.pnlBios_lbls)
        Me.boxOS.Dock = System.Windows.Forms.DockStyle.Left
        Me.boxOS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxOS.Location = New System.Drawing.Point(5, 5)
        Me.boxOS.Name = "boxOS"
        Me.boxOS.Size = New System.Drawing.Size(306, 209)
        Me.boxOS.TabIndex = 3
        Me.boxOS.TabStop = False
        Me.boxOS.Text = "Os/Bios"
        '
        'pnlBios_txts
        '
        Me.pnlBios_txts.Controls.Add(Me.txtBiosFlash)
        Me.pnlBios_txts.Controls.Add(Me.txtBiosMFG)
        Me.pnlBios_txts.Controls.Add(Me.txtBiosVer)
        Me.pnlBios_txts.Controls.Add(Me.txtBiosName)
        Me.pnlBios_txts.Controls.Add(Me.txtWinDir)
        Me.pnlBios_txts.Controls.Add(Me.txtVersion)
        Me.pnlBios_txts.Controls.Add(Me.txtOS)
        Me.pnlBios_txts.Controls.Add(Me.txtRetiredDate)
        Me.pnlBios_txts.Controls.Add(Me.txtAssetDate)
        Me.pnlBios_txts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBios_txts.Location = New System.Drawing.Point(83, 16)
        Me.pnlBios_txts.Name = "pnlBios_txts"
        Me.pnlBios_txts.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBios_txts.Size = New System.Drawing.Size(220, 190)
        Me.pnlBios_txts.TabIndex = 1
        '
        'txtBiosFlash
        '
        Me.txtBiosFlash.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtBiosFlash.Location = New System.Drawing.Point(5, 165)
        Me.txtBiosFlash.Name = "txtBiosFlash"
        Me.txtBiosFlash.ReadOnly = True
        Me.txtBiosFlash.Size = New System.Drawing.Size(210, 20)
        Me.txtBiosFlash.TabIndex = 17
        Me.txtBiosFlash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBiosMFG
        '
        Me.txtBiosMFG.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtBiosMFG.Location = New System.Drawing.Point(5, 145)
        Me.txtBiosMFG.Name = "txtBiosMFG"
        Me.txtBiosMFG.ReadOnly = True
        Me.txtBiosMFG.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBiosMFG.Size = New System.Drawing.Size(210, 20)
        Me.txtBiosMFG.TabIndex = 15
        Me.txtBiosMFG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBiosVer
        '
        Me.txtBiosVer.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtBiosVer.Location = New System.Drawing.Point(5, 125)
        Me.txtBiosVer.Name = "txtBiosVer"
        Me.txtBiosVer.ReadOnly = True
        Me.txtBiosVer.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBiosVer.Size = New System.Drawing.Size(210, 20)
        Me.txtBiosVer.TabIndex = 13
        Me.txtBiosVer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBiosName
        '
        Me.txtBiosName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtBiosName.Location = New System.Drawing.Point(5, 105)
        Me.txtBiosName.Name = "txtBiosName"
        Me.txtBiosName.ReadOnly = True
        Me.txtBiosName.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBiosName.Size = New System.Drawing.Size(210, 20)
        Me.txtBiosName.TabIndex = 11
        Me.txtBiosName.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWinDir
        '
        Me.txtWinDir.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtWinDir.Location = New System.Drawing.Point(5, 85)
        Me.txtWinDir.Name = "txtWinDir"
        Me.txtWinDir.ReadOnly = True
        Me.txtWinDir.Size = New System.Drawing.Size(210, 20)
        Me.txtWinDir.TabIndex = 7
        Me.txtWinDir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVersion
        '
        Me.txtVersion.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtVersion.Location = New System.Drawing.Point(5, 65)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.Size = New System.Drawing.Size(210, 20)
        Me.txtVersion.TabIndex = 9
        Me.txtVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOS
        '
        Me.txtOS.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtOS.Location = New System.Drawing.Point(5, 45)
        Me.txtOS.Name = "txtOS"
        Me.txtOS.ReadOnly = True
        Me.txtOS.Size = New System.Drawing.Size(210, 20)
        Me.txtOS.TabIndex = 5
        Me.txtOS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRetiredDate
        '
        Me.txtRetiredDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtRetiredDate.Location = New System.Drawing.Point(5, 25)
        Me.txtRetiredDate.Name = "txtRetiredDate"
        Me.txtRetiredDate.ReadOnly = True
        Me.txtRetiredDate.Size = New System.Drawing.Size(210, 20)
        Me.txtRetiredDate.TabIndex = 3
        Me.txtRetiredDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAssetDate
        '
        Me.txtAssetDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAssetDate.Location = New System.Drawing.Point(5, 5)
        Me.txtAssetDate.Name = "txtAssetDate"
        Me.txtAssetDate.ReadOnly = True
        Me.txtAssetDate.Size = New System.Drawing.Size(210, 20)
        Me.txtAssetDate.TabIndex = 1
        Me.txtAssetDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlBios_lbls
        '
        Me.pnlBios_lbls.Controls.Add(Me.lblBiosFlash)
        Me.pnlBios_lbls.Controls.Add(Me.lblBiosMFG)
        Me.pnlBios_lbls.Controls.Add(Me.lblBoisVer)
        Me.pnlBios_lbls.Controls.Add(Me.lblBiosName)
        Me.pnlBios_lbls.Controls.Add(Me.lblWinDir)
        Me.pnlBios_lbls.Controls.Add(Me.lblVersion)
        Me.pnlBios_lbls.Controls.Add(Me.lblOS)
        Me.pnlBios_lbls.Controls.Add(Me.lblRetiredDate)
        Me.pnlBios_lbls.Controls.Add(Me.lblAssetDate)
        Me.pnlBios_lbls.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBios_lbls.Location = New System.Drawing.Point(3, 16)
        Me.pnlBios_lbls.Name = "pnlBios_lbls"
        Me.pnlBios_lbls.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBios_lbls.Size = New System.Drawing.Size(80, 190)
        Me.pnlBios_lbls.TabIndex = 0
        '
        'lblBiosFlash
        '
        Me.lblBiosFlash.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBiosFlash.Location = New System.Drawing.Point(5, 165)
        Me.lblBiosFlash.Name = "lblBiosFlash"
        Me.lblBiosFlash.Size = New System.Drawing.Size(70, 20)
        Me.lblBiosFlash.TabIndex = 16
        Me.lblBiosFlash.Tag = "computers|BIOSFlash|%RVF%||Computers.Name|txtBiosFlash|1"
        Me.lblBiosFlash.Text = "Bios Flash"
        '
        'lblBiosMFG
        '
        Me.lblBiosMFG.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBiosMFG.Location = New System.Drawing.Point(5, 145)
        Me.lblBiosMFG.Name = "lblBiosMFG"
        Me.lblBiosMFG.Size = New System.Drawing.Size(70, 20)
        Me.lblBiosMFG.TabIndex = 14
        Me.lblBiosMFG.Tag = "computers|BIOSMFG|%RVF%||Computers.Name|txtBiosMFG|1"
        Me.lblBiosMFG.Text = "Bios MFG"
        '
        'lblBoisVer
        '
        Me.lblBoisVer.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBoisVer.Location = New System.Drawing.Point(5, 125)
        Me.lblBoisVer.Name = "lblBoisVer"
        Me.lblBoisVer.Size = New System.Drawing.Size(70, 20)
        Me.lblBoisVer.TabIndex = 12
        Me.lblBoisVer.Tag = "computers|BiosVer|%RVF%||Computers.Name|txtBiosVer|1"
        Me.lblBoisVer.Text = "Bios Ver"
        '
        'lblBiosName
        '
        Me.lblBiosName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBiosName.Location = New System.Drawing.Point(5, 105)
        Me.lblBiosName.Name = "lblBiosName"
        Me.lblBiosName.Size = New System.Drawing.Size(70, 20)
        Me.lblBiosName.TabIndex = 10
        Me.lblBiosName.Tag = "computers|BiosName|%RVF%||Computers.Name|txtBiosName|1"
        Me.lblBiosName.Text = "Main Board"
        '
        'lblWinDir
        '
        Me.lblWinDir.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblWinDir.Location = New System.Drawing.Point(5, 85)
        Me.lblWinDir.Name = "lblWinDir"
        Me.lblWinDir.Size = New System.Drawing.Size(70, 20)
        Me.lblWinDir.TabIndex = 6
        Me.lblWinDir.Tag = "computers|WinDir|%RVF%||Computers.Name|txtWinDir|1"
        Me.lblWinDir.Text = "Win Dir"
        '
        'lblVersion
        '
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVersion.Location = New System.Drawing.Point(5, 65)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(70, 20)
        Me.lblVersion.TabIndex = 8
        Me.lblVersion.Tag = "computers|Version|%RVF%||Computers.Name|txtVersion|1"
        Me.lblVersion.Text = "OS Version"
        '
        'lblOS
        '
        Me.lblOS.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblOS.Location = New System.Drawing.Point(5, 45)
        Me.lblOS.Name = "lblOS"
        Me.lblOS.Size = New System.Drawing.Size(70, 20)
        Me.lblOS.TabIndex = 4
        Me.lblOS.Tag = "computers|OS|%RVF%||Computers.Name|txtOS|1"
        Me.lblOS.Text = "OS"
        '
        'lblRetiredDate
        '
        Me.lblRetiredDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblRetiredDate.Location = New System.Drawing.Point(5, 25)
        Me.lblRetiredDate.Name = "lblRetiredDate"
        Me.lblRetiredDate.Size = New System.Drawing.Size(70, 20)
        Me.lblRetiredDate.TabIndex = 2
        Me.lblRetiredDate.Tag = "computers|TimeZone|%RVF%||Computers.Name|txtOS|1"
        Me.lblRetiredDate.Text = "Retired Date"
        '
        'lblAssetDate
        '
        Me.lblAssetDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAssetDate.Location = New System.Drawing.Point(5, 5)
        Me.lblAssetDate.Name = "lblAssetDate"
        Me.lblAssetDate.Size = New System.Drawing.Size(70, 20)
        Me.lblAssetDate.TabIndex = 0
        Me.lblAssetDate.Tag = "computers|PCDate|%RVF%||Computers.Name|txtPCDate|1"
        Me.lblAssetDate.Text = "Asset Date"
        '
        'frmAsset
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(624, 469)
        Me.Controls.Add(Me.tabClients)
        Me.KeyPreview = True
        Me.Name = "frmAsset"
        Me.Text = "n"
        Me.tabClients.ResumeLayout(False)
        Me.tabHardware.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.boxRetiredComments.ResumeLayout(False)
        Me.boxRetiredComments.PerformLayout()
        Me.boxComment.ResumeLayout(False)
        Me.boxComment.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.boxCPU.ResumeLayout(False)
        Me.pnlProcessors.ResumeLayout(False)
        Me.pnlOsBios.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.boxAssetTag.ResumeLayout(False)
        Me.boxAssetTag.PerformLayout()
        Me.boxCOMPorts.ResumeLayout(False)
        Me.boxMemory.ResumeLayout(False)
        Me.boxOS.ResumeLayout(False)
        Me.pnlBios_txts.ResumeLayout(False)
        Me.pnlBios_txts.PerformLayout()
        Me.pnlBios_lbls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
