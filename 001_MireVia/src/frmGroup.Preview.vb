Imports EvvaLin.Interfaces

''' <summary>
''' A small window that previews the members of a group: the computers that belong to it (with
''' its sub groups), by client and location.
''' </summary>
Public Class GroupPreview
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_GroupID As Integer
    Private ReadOnly lstMembers As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}

    Public Sub New(ByVal groupID As Integer)
        m_GroupID = groupID
        Me.Text = "Group Preview"
        Me.Size = New Size(600, 400)
        lstMembers.Columns.Add("Computer", 200)
        lstMembers.Columns.Add("Client", 180)
        lstMembers.Columns.Add("Location", 180)
        Me.Controls.Add(lstMembers)
    End Sub

    Private Sub GroupPreview_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim query As New ParameterizedQuery With {.Query = "SELECT computers.ComputerID, computers.Name, clients.Name, locations.Name FROM subgroupwchildren JOIN computers ON computers.ComputerID=subgroupwchildren.ComputerID LEFT JOIN clients ON clients.ClientID=computers.ClientID LEFT JOIN locations ON locations.LocationID=computers.LocationID WHERE subgroupwchildren.GroupID=@group ORDER BY clients.Name, locations.Name, computers.Name"}
        query.Parameters.Add(New QueryParameter("@group", m_GroupID.ToString()))
        Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        For Each row As DataRow In ds.Tables(0).Rows
            Dim item As New ListViewItem(row(1).ToString()) With {.Tag = row(0)}
            item.SubItems.Add(row(2).ToString())
            item.SubItems.Add(row(3).ToString())
            lstMembers.Items.Add(item)
        Next
        Me.Text = "Group Preview - " & lstMembers.Items.Count & " computers"
        ds.Dispose()
    End Sub

End Class
