Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' Script expansions written by the program's own exports read back in: a packed script with the
''' script it runs (the editor's Export), and a script of the Scripts table (a Script expansion).
''' </summary>
<Collection("Forms")>
Public Class ScriptExpansionTests
    Private ReadOnly _file As String = IO.Path.Combine(IO.Path.GetTempPath(), "ftest-expansion.xml")

    Public Sub New()
        SignInForForms()
        RemoveRows()
    End Sub

    Private Shared Sub RemoveRows()
        Run("DELETE FROM lt_scripts WHERE ScriptName LIKE 'ftest exp%'")
        Run("DELETE FROM scripts WHERE Name LIKE 'ftest exp%'")
    End Sub

    Private Shared Function AddPackedScript(name As String, Optional runsScript As Integer = 0) As Integer
        Dim script As New clsPackedScript With {.ScriptName = name, .ComputerScript = 1, .Permission = "0,", .EditPermission = "0,"}
        script.ModifyScriptGuid(Guid.NewGuid().ToString())
        If runsScript > 0 Then script.AddStep(17, runsScript.ToString(), "")
        Return modMain.objdbfrm.ExecuteSQLL(script.BuildLtScriptsInsertStatement())
    End Function

    <Fact>
    Public Sub PackedScriptExport_WithTheScriptItRuns_ImportsBothBack()
        Dim called As Integer = AddPackedScript("ftest exp called")
        Dim caller As Integer = AddPackedScript("ftest exp caller", called)
        Assert.True(modMain.objdbfrm.MakeExpansion("lt_scripts", "ScriptID", caller.ToString(), True, _file, ""))
        Dim expansion = modExpansion.getExpansion(_file)
        Assert.Equal(modExpansion._ExpansionType.PackedScript, expansion.Type)
        Assert.Equal("ftest exp caller", expansion.Name)
        RemoveRows()
        Using closer As New DialogCloser()
            modExpansion.importExpansion(expansion, True)
        End Using
        Dim rows = Run("SELECT GROUP_CONCAT(ScriptName ORDER BY ScriptName) FROM lt_scripts WHERE ScriptName LIKE 'ftest exp%'")
        Assert.Equal("ftest exp called,ftest exp caller", rows.ToString())
        ' A second import finds the scripts by their GUIDs and adds none.
        Using closer As New DialogCloser()
            modExpansion.importExpansion(expansion, True)
        End Using
        Assert.Equal(rows, Run("SELECT GROUP_CONCAT(ScriptName ORDER BY ScriptName) FROM lt_scripts WHERE ScriptName LIKE 'ftest exp%'"))
    End Sub

    <Fact>
    Public Sub ScriptExpansion_OfAScriptsRow_ImportsBack()
        Dim id As Integer = CInt(Run("INSERT INTO scripts (Name, GUID, Permission, EditPermission, ComputerScript) VALUES ('ftest exp legacy', UUID(), '0,', '0,', 1); SELECT LAST_INSERT_ID();"))
        Assert.True(modMain.objdbfrm.MakeExpansion("scripts", "ScriptID", id.ToString(), True, _file, ""))
        RemoveRows()
        Using closer As New DialogCloser()
            modExpansion.importExpansion(modExpansion.getExpansion(_file), True)
        End Using
        Assert.Equal(1L, Convert.ToInt64(Run("SELECT COUNT(*) FROM scripts WHERE Name='ftest exp legacy'")))
        RemoveRows()
    End Sub
End Class
