Imports MireVia
Imports Xunit

''' <summary>
''' clsConfig.LoadConfig: the configuration of the session from the config tables.
''' </summary>
Public Class ClsConfigTests
    Public Sub New()
        SignIn()
        Run("DELETE FROM properties WHERE Name LIKE 'ftest\_cfg%'")
        Run("DELETE FROM userproperties WHERE Name LIKE 'ftest\_cfg%'")
    End Sub

    <Fact>
    Public Sub LoadConfig_ReadsSystemAndUserPropertiesByNameWhateverTheCase()
        Run("INSERT INTO properties (Name,Value) VALUES ('ftest_cfg_Site','Acme')")
        Run("INSERT INTO userproperties (Name,Value) VALUES ('ftest_cfg_Mine','yes')")
        Try
            Dim cfg As clsConfig = NewConfig()
            Using objdb As New db(cfg)
                cfg.LoadConfig(objdb, False)
            End Using
            Assert.Equal("Acme", cfg.Prop("FTEST_CFG_SITE", "none").ToString())
            Assert.Equal("yes", cfg.Prop("ltuser_ftest_cfg_mine", "none").ToString())
            Assert.Equal("none", cfg.Prop("ftest_cfg_missing", "none").ToString())
        Finally
            Run("DELETE FROM properties WHERE Name LIKE 'ftest\_cfg%'")
            Run("DELETE FROM userproperties WHERE Name LIKE 'ftest\_cfg%'")
        End Try
    End Sub

    <Fact>
    Public Sub LoadConfig_ReadsTheConfigRowIntoMain()
        Dim expected As Object = Run("SELECT SiteName FROM config LIMIT 1")
        Dim cfg As clsConfig = NewConfig()
        Using objdb As New db(cfg)
            cfg.LoadConfig(objdb, False)
        End Using
        If expected Is Nothing Then
            Assert.False(cfg.Main.ContainsKey("SiteName"))
        Else
            Assert.Equal(expected.ToString(), cfg.Main("sitename").ToString())
        End If
    End Sub
End Class
