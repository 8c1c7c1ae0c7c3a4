' Backs a WPF settings page for patch management: it reads per-user and shared PatchManagerSetting
' rows into bindable properties, writes the per-user ones back, and queues database-agent
' commands. AfterInitialCreationSetup, or Refresh, must run first, because it builds the settings
' queryable that ShowSettings and SaveSettings both search. The _loading flag gates every editable
' setter, so values pushed in during a load do not turn on ChangeEnabled, while user edits and the
' threshold child model's callback do. Saving runs on a background task. The host passes in the
' overlay and loading-indicator actions through the constructor.
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.DataTransformation
Imports EvvaLin.Extensions
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.EvvaLinConnection
Imports MireVia.PatchManagerResources
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Input

Namespace ViewModels
	Public Class PatchManagerGeneralSettingsViewModel
		Inherits PageViewModelBase

#Region "private vars"

		ReadOnly _unitOfWorkFactory As IUnitOfWorkFactory
		''' <summary>
		''' Built at each setup or refresh from its own unit of work. SaveSettings expects the
		''' per-user rows that ShowSettings creates when they are missing.
		''' </summary>
		Private _settingsQueryable As IQueryable(Of PatchManagerSetting)
		''' <summary>
		''' Starts True so the setters fired by the first ShowSettings do not mark the page as
		''' changed. AfterInitialCreationSetup clears it once all values are in.
		''' </summary>
		Private _loading As Boolean = True
		''' <summary>
		''' Handed to ThresholdViewModel. Unlike the setters here, it sets ChangeEnabled without
		''' checking _loading. It is declared before _thresholdVM, so it is already assigned when
		''' that field's initializer passes it.
		''' </summary>
		Private ReadOnly _setChanges As Action = Sub()
													ChangeEnabled = True
												 End Sub
		Private ReadOnly _backAction As Action
		Private ReadOnly _showOverlayAction As Action
		Private ReadOnly _hideOverlayAction As Action
		Private ReadOnly _hideLoadAction As Action
		Private ReadOnly _showLoadAction As Action
		Private _initialSetupNeeded As Boolean

#End Region

		Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, backAction As Action, showOverlayAction As Action, hideOverlayAction As Action,
		               showLoad As Action, hideLoad As Action)
			Me._unitOfWorkFactory = UnitOfWorkFactory
			Me._backAction = backAction
			Me._showOverlayAction = showOverlayAction
			Me._hideOverlayAction = hideOverlayAction
			Me._showLoadAction = showLoad
			Me._hideLoadAction = hideLoad
			' Makes the first AfterInitialCreationSetup call load even without refresh.
			Me._initialSetupNeeded = True
		End Sub

		Public Sub AfterInitialCreationSetup(Optional refresh As Boolean = False)
			' After the first pass only a refresh reloads. A repeat call without refresh does
			' nothing, and that includes not hiding the loading indicator.
			If Me._initialSetupNeeded OrElse refresh Then
				If refresh Then
					' A refresh puts the page back in loading mode so the re-read values do not
					' set ChangeEnabled.
					Me._loading = True
				End If
				Me._settingsQueryable = Me.GetUnitOfWork().PatchManagerSettings.GetAll()
				' Order matters here: ShowSettings sets SoftwareStatus, and LoadAppCareLicensing
				' checks it before reading licence usage.
				Me.ShowSettings()
				Me.LoadAppCareLicensing()
				Me.ConfigEnabled = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.eEditSystemServerStatus)
				' Loading ends only after every value is in place. From here on, user edits
				' through the setters mark the page as changed.
				Me._loading = False
				Me._initialSetupNeeded = False
				Me._hideLoadAction.Invoke()
			End If
		End Sub
		Public Sub Refresh()
			Me.AfterInitialCreationSetup(True)
		End Sub

#Region "Commands"

		Private ReadOnly _loadSettings As New RelayCommand(AddressOf LoadSettingsAction)
		Public ReadOnly Property LoadSettingsCommand As ICommand
			Get
				Return Me._loadSettings
			End Get
		End Property
		Private Sub LoadSettingsAction(prop As Object)
			' Re-reads from the queryable built at the last setup, with loading on so the reload
			' does not count as an edit.
			Me._loading = True
			Me.ShowSettings()
			Me._loading = False
		End Sub


		Private ReadOnly _saveSettings As New RelayCommand(AddressOf SaveSettingsAction)
		Public ReadOnly Property SaveSettingsCommand As ICommand
			Get
				Return Me._saveSettings
			End Get
		End Property
		''' <summary>
		''' The save runs off the UI thread. The loading indicator shown here is hidden at the end
		''' of SaveSettings, or by the continuation below if the save fails.
		''' </summary>
		Private Sub SaveSettingsAction(prop As Object)
			Me._showLoadAction.Invoke()
			' TaskScheduler.FromCurrentSynchronizationContext is captured when this line runs, so
			' the action must be started on the UI thread for the failure dialog to appear there.
			' OnlyOnFaulted runs the continuation just when SaveSettings throws, for example when
			' a per-user row is missing and tmpSetting is Nothing.
			Task.Factory.StartNew(Sub() Me.SaveSettings()).ContinueWith(Sub(t)
																			LogEvent("Error saving Patch Manager Settings: " & t.Exception.GetBaseException().Message)
																			Me._hideLoadAction.Invoke()
																			Me.DialogService.ShowDialog("Unable to save Patch Manager settings.", "Error")
																		End Sub, System.Threading.CancellationToken.None, TaskContinuationOptions.OnlyOnFaulted, TaskScheduler.FromCurrentSynchronizationContext())
		End Sub


		Private ReadOnly _cancel As New RelayCommand(AddressOf CancelAction)
		Public ReadOnly Property CancelCommand As ICommand
			Get
				Return Me._cancel
			End Get
		End Property
		Private Sub CancelAction(prop As Object)
			' Cleared first. The reload then runs with loading on, so the reverted values leave
			' the page unchanged.
			Me.ChangeEnabled = False
			Me.LoadSettingsAction(Nothing)
		End Sub

		Private ReadOnly _gatherPatchInformation As New RelayCommand(AddressOf GatherPatchInformationAction)
		Public ReadOnly Property GatherPatchInformationCommand As ICommand
			Get
				Return Me._gatherPatchInformation
			End Get
		End Property
		Private Sub GatherPatchInformationAction(prop As Object)
			' Queues agent command 22 with parameter "3". DoAdminCommand checks the permission and
			' shows the outcome dialog.
			Me.DoAdminCommand(22, Param:="3")
		End Sub

		Private ReadOnly _applyPatchPolicies As New RelayCommand(AddressOf ApplyPatchPoliciesAction)
		Public ReadOnly Property ApplyPatchPoliciesCommand As ICommand
			Get
				Return Me._applyPatchPolicies
			End Get
		End Property
		Private Sub ApplyPatchPoliciesAction(prop As Object)
			' Same agent command as the gather action but with parameter "2".
			' ApplyPatchApprovalsAction queues this same pair after its reset.
			Me.DoAdminCommand(22, Param:="2")
		End Sub

		Private ReadOnly _applyPatchApprovals As New RelayCommand(AddressOf ApplyPatchApprovalsAction)
		Public ReadOnly Property ApplyPatchApprovalsCommand As ICommand
			Get
				Return Me._applyPatchApprovals
			End Get
		End Property
		Private Sub ApplyPatchApprovalsAction(prop As Object)
			Dim message As String = "Warning: This will evaluate all patch approval settings for all " +
									  "computers, ensuring that computers with multiple approval policies receive the correct settings for " +
									  "each patch. This is done automatically for each computer as their group membership changes, or when " +
									  "policies are added/removed from groups." + Environment.NewLine + Environment.NewLine +
									  "Running this command during a patch install window is not advised." + Environment.NewLine +
									  Environment.NewLine + "Run the command now?"

			' Nothing below runs unless the user answers Yes.
			If Me.DialogService.ShowDialog(message, "Warning", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then

				Try
					Dim fact As New EvvaLinConnectionFactory
					Using Conman As IEvvaLinConnection = fact.CreateConnection(objConfig)
						' Resets approved and stage to 0 on every hotfix that has an Auto approval
						' setting for its own os or an empty os. String.Format gets no arguments
						' here, so the text is used as written, and each doubled quote becomes one
						' quote character around Auto in the SQL.
						Dim CacheAutoApprovalSql As String = String.Format("UPDATE hotfix hf " &
															" JOIN Patchapprovalsettings pas ON pas.hotfixid=hf.hotfixid " &
															"SET hf.approved = 0, hf.stage = 0 " &
															" WHERE pas.setby=""Auto"" " &
															"AND (hf.os=pas.os or pas.os='' );")
						Conman.ExecuteNonQuery(CacheAutoApprovalSql)
						' Queued only after the reset statement has executed on this connection.
						Me.DoAdminCommand(22, Param:="2")
						' UserId 0 makes this a shared row, which ShowSettings reads without a user
						' filter. The value is Now in the local culture's text form.
						If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.eDBAgentThrottle) Then
							objdbCMD.Execute(String.Format("REPLACE INTO PatchManagerSettings (`Name`, `UserId`, `Value`) VALUES('LastApprovalRun', 0, '{0}')", Now.ToString), False)
						End If
					End Using
				Catch ex As Exception
					' Any failure in the reset, the queueing or the timestamp write is only
					' logged, with no error dialog. DoAdminCommand may already have shown its own
					' dialog by then.
					LogEvent("Unable to update Hotfix Auto Approvals: " & ex.Message)
				End Try

			End If
		End Sub


		Private Function GetUnitOfWork() As IUnitOfWork
			' Each call returns a fresh unit of work from the factory. Setup queries through one
			' instance and SaveSettings commits through another.
			Return (Me._unitOfWorkFactory.CreateUnitOfWork)
		End Function

#End Region

		Private Sub ShowSettings()

			' Shared by every loader below so the outer catch can name the last row that was
			' found.
			Dim tmpSetting As PatchManagerSetting = Nothing
			Try
				' Each LoadSetting call catches its own failure, so one bad row does not stop the
				' other settings from loading. A missing per-user row falls back to a default and
				' is created with that value, which is what lets SaveSettings find it later.
				Me.LoadSetting("Low", Sub()
				tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "Low" AndAlso c.UserId = g_Permissions.User.UserID)
				If tmpSetting IsNot Nothing Then
					' The stored value goes into both OrigRed and RedValue, so the threshold model
					' starts with the two equal.
					Me.ThresholdVM.OrigRed = tmpSetting.Value
					Me.ThresholdVM.RedValue = Me.ThresholdVM.OrigRed
				Else
					Me.ThresholdVM.OrigRed = 60
					Me.ThresholdVM.RedValue = 60
					PatchManagerEnums.CreateUserSetting("Low", g_Permissions.User.UserID, "60", Me._unitOfWorkFactory)
				End If
				End Sub)
				Me.LoadSetting("Medium", Sub()
				tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "Medium" AndAlso c.UserId = g_Permissions.User.UserID)
				If tmpSetting IsNot Nothing Then
					Me.ThresholdVM.OrigYellow = tmpSetting.Value
					Me.ThresholdVM.YellowValue = Me.ThresholdVM.OrigYellow
				Else
					Me.ThresholdVM.OrigYellow = 80
					Me.ThresholdVM.YellowValue = 80
					PatchManagerEnums.CreateUserSetting("Medium", g_Permissions.User.UserID, "80", Me._unitOfWorkFactory)
				End If
				End Sub)

				Me.LoadSetting("Compliance", Sub()
				tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "Compliance" AndAlso c.UserId = g_Permissions.User.UserID)
				If tmpSetting IsNot Nothing Then
					' 1 and 2 select One or Two; any other number, including 0, selects None. A
					' non-numeric value makes CInt throw, which skips only this setting.
					Select Case CInt(tmpSetting.Value)
						Case 1
							Me.ComplianceOne = True
						Case 2
							Me.ComplianceTwo = True
						Case Else
							Me.ComplianceNone = True
					End Select
				Else
					Me.ComplianceNone = True
					PatchManagerEnums.CreateUserSetting("Compliance", g_Permissions.User.UserID, "0", Me._unitOfWorkFactory)
				End If
				End Sub)
				Me.LoadSetting("Deployment", Sub()
				tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "Deployment" AndAlso c.UserId = g_Permissions.User.UserID)
				If tmpSetting IsNot Nothing Then
					Select Case CInt(tmpSetting.Value)
						Case 1
							Me.DeploymentOne = True
						Case 2
							Me.DeploymentTwo = True
						Case Else
							Me.DeploymentNone = True
					End Select
				Else
					Me.DeploymentNone = True
					PatchManagerEnums.CreateUserSetting("Deployment", g_Permissions.User.UserID, "0", Me._unitOfWorkFactory)
				End If
				End Sub)

				' Not a stored setting: the licence flag alone decides it. The SoftwareStatus
				' setter also raises the change notice for LicenseStatusVisibility.
				If objConfig.IsLicensedForAppCare Then
					Me.SoftwareStatus = "Enabled"
				Else
					Me.SoftwareStatus = "Disabled"
				End If


				' The three run timestamps are matched by name only, with no UserId filter, so the
				' first row with that name is used. A missing row shows "None" and, unlike the
				' per-user settings, is not created.
				Me.LoadSetting("LastGatherRun", Sub()
				tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "LastGatherRun")
				If tmpSetting IsNot Nothing Then
					Me.LastGatherRun = tmpSetting.Value
				Else
					Me.LastGatherRun = "None"
				End If
				End Sub)
				Me.LoadSetting("LastPolicyRun", Sub()
				tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "LastPolicyRun")
				If tmpSetting IsNot Nothing Then
					Me.LastPolicyRun = tmpSetting.Value
				Else
					Me.LastPolicyRun = "None"
				End If
				End Sub)
				Me.LoadSetting("LastApprovalRun", Sub()
				tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "LastApprovalRun")
				If tmpSetting IsNot Nothing Then
					Me.LastApprovalRun = tmpSetting.Value
				Else
					Me.LastApprovalRun = "None"
				End If
				End Sub)

				Me.LoadSetting("UseComputerBasedComplianceCalculations", Sub()
				tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "UseComputerBasedComplianceCalculations" AndAlso c.UserId = g_Permissions.User.UserID)
				If tmpSetting IsNot Nothing Then
					' Convert.ToBoolean accepts "True" or "False" in any letter case. Other text
					' throws, and LoadSetting logs it, leaving the property at its previous value.
					Me.UseComputerBasedComplianceCalculations = Convert.ToBoolean(tmpSetting.Value)
				Else
					PatchManagerEnums.CreateUserSetting("UseComputerBasedComplianceCalculations", g_Permissions.User.UserID, "False", Me._unitOfWorkFactory)
					Me.UseComputerBasedComplianceCalculations = False
				End If
				End Sub)
			Catch ex As Exception
				' Reached only for failures outside the LoadSetting wrappers, such as the licence
				' check. tmpSetting then names whatever row the last loader found.
				LogEvent("Error getting Patch Manager Setting: " & If(tmpSetting IsNot Nothing, tmpSetting.Name & " ", "") & ex.Message)
			End Try
		End Sub

		''' <summary>
		''' Runs one loader and turns any exception into a log entry tagged with the setting name,
		''' so the caller carries on with the next setting.
		''' </summary>
		Private Sub LoadSetting(name As String, load As Action)
			Try
				load()
			Catch ex As Exception
				LogEvent("Error getting Patch Manager Setting: " & name & " " & ex.Message)
			End Try
		End Sub

		Private _useComputerBasedComplianceCalculations As Boolean
		Public Property UseComputerBasedComplianceCalculations As Boolean
			Get
				Return Me._useComputerBasedComplianceCalculations
			End Get
			Set(value As Boolean)
				' The same guard appears in every editable setter below: values set while _loading
				' is True do not turn on ChangeEnabled.
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._useComputerBasedComplianceCalculations, value)
			End Set
		End Property


		Private _complianceNone As Boolean
		Public Property ComplianceNone As Boolean
			Get
				Return Me._complianceNone
			End Get
			Set(value As Boolean)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._complianceNone, value)
			End Set
		End Property
		Private _complianceOne As Boolean
		Public Property ComplianceOne As Boolean
			Get
				Return Me._complianceOne
			End Get
			Set(value As Boolean)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._complianceOne, value)
			End Set
		End Property
		Private _complianceTwo As Boolean
		Public Property ComplianceTwo As Boolean
			Get
				Return Me._complianceTwo
			End Get
			Set(value As Boolean)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._complianceTwo, value)
			End Set
		End Property

		Private _deploymentNone As Boolean
		Public Property DeploymentNone As Boolean
			Get
				Return Me._deploymentNone
			End Get
			Set(value As Boolean)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._deploymentNone, value)
			End Set
		End Property
		Private _deploymentOne As Boolean
		Public Property DeploymentOne As Boolean
			Get
				Return Me._deploymentOne
			End Get
			Set(value As Boolean)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._deploymentOne, value)
			End Set
		End Property
		Private _deploymentTwo As Boolean
		Public Property DeploymentTwo As Boolean
			Get
				Return Me._deploymentTwo
			End Get
			Set(value As Boolean)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._deploymentTwo, value)
			End Set
		End Property

		Private _windowsEnabled As Boolean
		Public Property WindowsEnabled As Boolean
			Get
				Return Me._windowsEnabled
			End Get
			Set(value As Boolean)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._windowsEnabled, value)
			End Set
		End Property
		Private _thirdPartyEnabled As Boolean
		Public Property ThirdPartyEnabled As Boolean
			Get
				Return Me._thirdPartyEnabled
			End Get
			Set(value As Boolean)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._thirdPartyEnabled, value)
			End Set
		End Property

		''' <summary>
		''' Created during field initialization with the callback that marks the page as changed.
		''' </summary>
		Private _thresholdVM As New ThresholdViewModel(Me._setChanges)
		Public Property ThresholdVM As ThresholdViewModel
			Get
				Return Me._thresholdVM
			End Get
			Set(value As ThresholdViewModel)
				If Not Me._loading Then Me.ChangeEnabled = True
				Me.SetProperty(Me._thresholdVM, value)
			End Set
		End Property

		Private _softwareStatus As String
		Public Property SoftwareStatus As String
			Get
				Return Me._softwareStatus
			End Get
			Set(value As String)
				Me.SetProperty(Me._softwareStatus, value)
				Me.NotifyPropertyChanged("LicenseStatusVisibility")
			End Set
		End Property

		Private _agentsInUse As Integer
		Public Property AgentsInUse As Integer
			Get
				Return Me._agentsInUse
			End Get
			Set(value As Integer)
				Me.SetProperty(Me._agentsInUse, value)
			End Set
		End Property

		Private _agentsUsed As Integer
		Public Property AgentsUsed As Integer
			Get
				Return Me._agentsUsed
			End Get
			Set(value As Integer)
				Me.SetProperty(Me._agentsUsed, value)
			End Set
		End Property

		Private _configEnabled As Boolean
		Public Property ConfigEnabled As Boolean
			Get
				Return Me._configEnabled
			End Get
			Set(value As Boolean)
				Me.SetProperty(Me._configEnabled, value)
			End Set
		End Property

		Private _licenseStatusVisibility As Visibility
		Public ReadOnly Property LicenseStatusVisibility As Visibility
			Get
				' Collapsed only for the exact text "Disabled". Nothing or "Enabled" leaves it
				' visible.
				Return If(Me.SoftwareStatus = "Disabled", Visibility.Collapsed, Visibility.Visible)
			End Get
		End Property

		Private _changeEnabled As Boolean

		Public Property ChangeEnabled As Boolean
			Get
				Return Me._changeEnabled
			End Get
			Set(value As Boolean)
				changes = value
				Me.SetProperty(Me._changeEnabled, value)
			End Set
		End Property

		Private _lastGatherRun As String
		Public Property LastGatherRun As String
			Get
				Return Me._lastGatherRun
			End Get
			Set(value As String)
				Me.SetProperty(Me._lastGatherRun, value)
			End Set
		End Property

		Private _lastPolicyRun As String
		Public Property LastPolicyRun As String
			Get
				Return Me._lastPolicyRun
			End Get
			Set(value As String)
				Me.SetProperty(Me._lastPolicyRun, value)
			End Set
		End Property

		Private _lastApprovalRun As String
		Public Property LastApprovalRun As String
			Get
				Return Me._lastApprovalRun
			End Get
			Set(value As String)
				Me.SetProperty(Me._lastApprovalRun, value)
			End Set
		End Property

		Public Sub LoadAppCareLicensing()
			' Depends on ShowSettings having set SoftwareStatus. Before that the status is
			' Nothing, so no usage is loaded.
			If Me.SoftwareStatus = "Enabled" Then
				' Keeps records dated strictly after midnight on the first of the current month,
				' so one stamped exactly at that moment is left out. ToList never returns Nothing,
				' so only the Count check below has any effect.
				Dim tmpList = Me.GetUnitOfWork().AppCareLicense.GetAll().Where(Function(l) l.Date > New Date(Now.Year, Now.Month, 1)).ToList()
				If tmpList IsNot Nothing AndAlso tmpList.Count > 0 Then
					' Example: rows with AppCareUsageId 5 and UsageCount 40, and with
					' AppCareUsageId 7 and UsageCount 30, give AgentsUsed 40, the month's peak.
					' They give AgentsInUse 30, the count on the highest id.
					Me.AgentsUsed = tmpList.Max(Function(l) l.UsageCount)
					Dim tmp = tmpList.Where(Function(l) l.AppCareUsageId = tmpList.Max(Function(m) m.AppCareUsageId)).FirstOrDefault
					If tmp IsNot Nothing Then Me.AgentsInUse = tmp.UsageCount
				End If
			End If
		End Sub

		Public Sub SaveSettings()
			' Runs on the background task started by SaveSettingsAction. Rows come from the
			' setup-time queryable and are passed to Update on this new unit of work, with one
			' commit after all five.
			Dim contextWatch As IUnitOfWork = Me.GetUnitOfWork()
			Dim tmpSetting As New PatchManagerSetting
			' If this user's row is missing, FirstOrDefault returns Nothing and the next line
			' throws, faulting the task. ShowSettings creates these rows, so it must have run for
			' the current user first.
			tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "Low" AndAlso c.UserId = g_Permissions.User.UserID)
			tmpSetting.Value = Me.ThresholdVM.RedValue.ToString
			contextWatch.PatchManagerSettings.Update(tmpSetting)


			tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "Medium" AndAlso c.UserId = g_Permissions.User.UserID)
			tmpSetting.Value = Me.ThresholdVM.YellowValue.ToString
			contextWatch.PatchManagerSettings.Update(tmpSetting)

			tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "Compliance" AndAlso c.UserId = g_Permissions.User.UserID)
			' One takes priority over Two. When neither is set, including when None is selected,
			' "0" is saved, which matches the decode in ShowSettings where any other number
			' selects None.
			If Me.ComplianceOne Then
				tmpSetting.Value = "1"
			ElseIf Me.ComplianceTwo Then
				tmpSetting.Value = "2"
			Else
				tmpSetting.Value = "0"
			End If
			contextWatch.PatchManagerSettings.Update(tmpSetting)

			tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "Deployment" AndAlso c.UserId = g_Permissions.User.UserID)
			If Me.DeploymentOne Then
				tmpSetting.Value = "1"
			ElseIf Me.DeploymentTwo Then
				tmpSetting.Value = "2"
			Else
				tmpSetting.Value = "0"
			End If
			contextWatch.PatchManagerSettings.Update(tmpSetting)

			tmpSetting = Me._settingsQueryable.FirstOrDefault(Function(c) c.Name = "UseComputerBasedComplianceCalculations" AndAlso c.UserId = g_Permissions.User.UserID)
			tmpSetting.Value = Me.UseComputerBasedComplianceCalculations.ToString
			contextWatch.PatchManagerSettings.Update(tmpSetting)
			contextWatch.CommitChanges(False)
			' Started without awaiting, so ChangeEnabled is cleared and the indicator hidden
			' without waiting for the reload to finish.
			PatchManagerSettingsRepository.Instance.ReloadSettingsAsync()
			Me.ChangeEnabled = False
			Me._hideLoadAction.Invoke()
		End Sub

		Public Sub DoAdminCommand(ByVal command As Integer, Optional ByVal Param As String = "")
			' Requires the database-agent throttle permission, not the permission that sets
			' ConfigEnabled.
			If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.eDBAgentThrottle) Then
				' INSERT IGNORE makes MySQL skip a row that would break a unique key instead of
				' raising an error. Example: command 22 yields "VALUES (22," followed by whatever
				' CheckString returns for Param and the closing text.
				objdbCMD.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (" & CStr(command) & "," & CheckString(Param, ");", True), False)
				' The dialog confirms only that the row was queued, not that the agent has run it.
				Me.DialogService.ShowDialog("Issued command to Database Agent. Please wait 60 seconds for the command to execute.", "Sent Command")
			Else
				Me.DialogService.ShowDialog("Permission Denied, you must have the Server Status Access permission to control the Database Agent.", "Permission Denied")
			End If
		End Sub
		Public Overrides Sub SaveChanges()
			' The overlay covers the page while the Yes/No prompt is open.
			Me._showOverlayAction.Invoke()
			If Me.DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
				' Yes starts the background save and returns at once, so the overlay is hidden
				' below while the save may still be running.
				Me.SaveSettingsAction(Nothing)
			Else
				' No re-reads the stored values. _loading is not set here, so the setters may turn
				' ChangeEnabled on, and the line after the prompt clears it again.
				Me.ShowSettings()
			End If
			Me._hideOverlayAction.Invoke()
			Me.ChangeEnabled = False
		End Sub

		''' <summary>
		''' Defaults to a new DialogService. Because the property is settable, another
		''' IDialogService can be assigned.
		''' </summary>
		Public Property DialogService As IDialogService = New DialogService

	End Class
End Namespace
