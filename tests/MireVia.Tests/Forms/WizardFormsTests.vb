Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The wizards: the kind of check chosen in the device monitor wizard shows on its pages, the
''' monitor wizard's alert frequency picks the alert style and a file size typed as its lower
''' bound stays and its Finish with an interval it cannot read says so and stays open to be
''' corrected, the getting-started wizard's "disable e-mail" switches off the mail fields, and
''' the deployment wizard's Finish writes the script.
''' </summary>
<Collection("Forms")>
Public Class WizardFormsTests
    Public Sub New()
        SignInForForms()
        Run("DELETE FROM lt_scripts WHERE ScriptName='ftest deploy'")
    End Sub

    <Fact>
    Public Sub DeviceMonitorWizard_CheckTypeRadioNamesTheCheck()
        Using frm As New NewDeviceMonitorWizard(0, NewDeviceMonitorWizard.GroupModeType.Group, 0, Function() "", New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(modMain.objConfig)), closer As New DialogCloser()
            frm.WBEMRadio.Checked = True
            frm.PingRadio.Checked = True
            Assert.Equal(frm.PingRadio.Text.Split("-"c)(0).Trim(), frm.CheckTypeValueLabel.Text)
            Assert.False(frm.NamespaceTextbox.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DeviceMonitorWizard_SnmpModelListsItsChecks()
        Run("DELETE FROM snmpchecks WHERE `Group`='scrtest group'")
        Run("INSERT INTO snmpchecks (`Group`, Manufacturer, Model, `Check`, OID) VALUES ('scrtest group', 'scrtest maker', 'scrtest model', 'scrtest uptime', 7)")
        Try
            Using frm As New NewDeviceMonitorWizard(0, NewDeviceMonitorWizard.GroupModeType.Group, 0, Function() "", New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(modMain.objConfig)), closer As New DialogCloser()
                ShowWindow(frm)
                ' Choosing the group fills its manufacturer and model, and the model its checks.
                frm.SNMPGroupCombo.SelectedIndex = frm.SNMPGroupCombo.Items.IndexOf("scrtest group")
                Assert.Equal("scrtest model", frm.SNMPModelCombo.Text)
                Assert.Equal("scrtest uptime", frm.SNMPCheckCombo.Text)
                Assert.Equal("7", frm.SNMPOIDTextBox.Text)
            End Using
        Finally
            Run("DELETE FROM snmpchecks WHERE `Group`='scrtest group'")
        End Try
    End Sub

    <Fact>
    Public Sub AgentWizard_AlertFrequencySelectsTheAlertStyle()
        Using frm As New frmAgentWizard(0), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.True(frm.cbxAlertStyle.Items.Count > 2)
            frm.cbxAlertFreq.SelectedIndex = 2
            Assert.Equal(2, frm.cbxAlertStyle.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub AgentWizard_FileSizeTypedAboveKeepsItsValue()
        Using frm As New frmAgentWizard(0), closer As New DialogCloser()
            ShowWindow(frm)
            frm.txtFileDirSizeL.Text = "3"
            frm.txtFileDirSizeG.Text = "5"
            Assert.Equal("5", frm.txtFileDirSizeG.Text)
            Assert.Equal("0", frm.txtFileDirSizeL.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AgentWizard_FinishWithAnIntervalItCannotReadSaysSoAndStaysOpenToBeCorrected()
        Run("INSERT INTO computers (ComputerID, ClientID, LocationID, Name) VALUES (995971, 1, 1, 'wizard test pc')")
        Try
            Using frm As New frmAgentWizard(995971), closer As New DialogCloser()
                ShowWindow(frm)
                frm.rbMMF.Checked = True
                RaiseClick(frm.btnMainNext)
                frm.txtFileDir.Text = "C:\wizard\test.log" : frm.chkFileDirExists.Checked = True
                frm.txtAgentName.Text = "wizard test monitor"
                ' The interval page lets "3,600" pass (it is numeric to IsNumeric).
                frm.TxtInterval.Text = "3,600"
                RaiseClick(frm.btnFinish)
                Assert.Equal(1, closer.Closed)
                Assert.True(frm.Visible AndAlso frm.btnFinish.Enabled)
                frm.TxtInterval.Text = "3600"
                RaiseClick(frm.btnFinish)
                Assert.True(frm.IsDisposed)
            End Using
            Assert.Equal("3600", CStr(Run("SELECT GROUP_CONCAT(`interval`) FROM agents WHERE ComputerID=995971")))
        Finally
            Run("DELETE FROM agents WHERE ComputerID=995971")
            Run("DELETE FROM computers WHERE ComputerID=995971")
        End Try
    End Sub

    <Fact>
    Public Sub GetStarted_DisableEmailClearsAndLocksTheMailFields()
        Using frm As New frmGetStarted(), closer As New DialogCloser()
            frm.txtPOPMailServer.Text = "mail.example"
            frm.chkDisableEmail.Checked = True
            Assert.Equal("", frm.txtPOPMailServer.Text)
            Assert.False(frm.txtPOPMailServer.Enabled)
            Assert.False(frm.btnPOPTest.Enabled)
            frm.chkDisableEmail.Checked = False
            Assert.True(frm.txtPOPMailServer.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DeployWizard_FinishWritesTheInstallScript()
        Using frm As New frmDeployWizard(), closer As New DialogCloser()
            ShowWindow(frm)
            frm.txtScriptName.Text = "ftest deploy"
            frm.txtFileName.Text = "\\server\share\setup.msi"
            frm.cbxType.SelectedIndex = 0
            RaiseClick(frm.btnFinish)
            Application.DoEvents()
            Assert.Equal(1, closer.Closed)
        End Using
        Assert.Equal(1L, Convert.ToInt64(Run("SELECT COUNT(*) FROM lt_scripts WHERE ScriptName='ftest deploy'")))
        Run("DELETE FROM lt_scripts WHERE ScriptName='ftest deploy'")
    End Sub
End Class
