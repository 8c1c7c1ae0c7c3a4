Imports MireVia
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Delete Client of the navigation tree (modMainHelper.DeleteClient): refused while the client has
''' computers, else the client, its locations and its user rows go, and so does its tree node.
''' </summary>
<Collection("Forms")>
Public Class DeleteClientTests
    Implements IDisposable

    Public Sub New()
        SignIn()
        modMain.objdbfrm = New db
        CleanUp()
    End Sub

    Private Shared Sub CleanUp()
        Run("DELETE FROM computers WHERE ComputerID=990968")
        Run("DELETE FROM usersec WHERE UserID=990966")
        Run("DELETE FROM locations WHERE Name LIKE 'ktest\_del%'")
        Run("DELETE FROM clients WHERE Name LIKE 'ktest\_del%'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    ''' <summary>
    ''' Answers every message box the code opens with Yes and keeps their count.
    ''' </summary>
    Private Class YesAnswerer
        Implements IDisposable
        Private ReadOnly m_Timer As New Timer With {.Interval = 100}
        Public Answered As Integer

        Public Sub New()
            AddHandler m_Timer.Tick, Sub()
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                             If f.Modal AndAlso f.GetType().Name.Contains("MessageBox") Then
                                                 Answered += 1
                                                 f.DialogResult = DialogResult.Yes
                                             End If
                                         Next
                                     End Sub
            m_Timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
        End Sub
    End Class

    Private Shared Function ClientNode(clientId As Integer) As TreeNode
        Dim tree As New TreeView
        Dim node As New TreeNode("ktest_del client") With {.Tag = clientId}
        tree.Nodes.Add(node)
        Return node
    End Function

    <Fact>
    Public Sub ClientWithoutComputers_IsDeletedWithItsLocationsAndUserRows()
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('ktest_del client'); SELECT LAST_INSERT_ID();"))
        Run("INSERT INTO locations (Name, ClientID) VALUES ('ktest_del site', @p0)", clientId)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (990966, @p0, 0, 0), (990966, @p0, 990967, 0)", clientId)
        Dim node As TreeNode = ClientNode(clientId)

        Using answerer As New YesAnswerer()
            modMainHelper.DeleteClient(node)
            Assert.Equal(1, answerer.Answered)
        End Using

        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM clients WHERE ClientID=@p0", clientId)))
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM locations WHERE ClientID=@p0", clientId)))
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM usersec WHERE ClientID=@p0 AND ComputerID=0", clientId)))
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM usersec WHERE ClientID=@p0 AND ComputerID=990967", clientId)))
        Assert.Null(node.TreeView)
    End Sub

    <Fact>
    Public Sub ClientWithComputers_IsKept()
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('ktest_del client'); SELECT LAST_INSERT_ID();"))
        Run("INSERT INTO computers (ComputerID, Name, ClientID) VALUES (990968, 'ktest_del pc', @p0)", clientId)
        Dim node As TreeNode = ClientNode(clientId)

        Using answerer As New YesAnswerer()
            modMainHelper.DeleteClient(node)
            Assert.Equal(1, answerer.Answered)
        End Using

        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM clients WHERE ClientID=@p0", clientId)))
        Assert.NotNull(node.TreeView)
    End Sub
End Class
