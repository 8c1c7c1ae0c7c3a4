''' <summary>
''' Construction and loading of the retired asset window:
''' the stored record of a retired computer (retiredassets) in the fields of its designer.
''' </summary>
Partial Class frmAsset
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_AssetID As Integer

    Public Sub New(ByVal assetID As Integer)
        MyBase.New()
        InitializeComponent()
        m_AssetID = assetID
    End Sub

    Private Sub frmAsset_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT * FROM retiredassets WHERE ID=@id"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_AssetID.ToString()))
            Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Exit Sub
            Dim r As DataRow = ds.Tables(0).Rows(0)
            Me.Text = "Retired Asset - " & r("Name").ToString()
            txtAssetTag.Text = r("AssetTag").ToString()
            txtAssetDate.Text = r("AssetDate").ToString()
            txtRetiredDate.Text = r("RetiredDate").ToString()
            txtComment.Text = r("Comment").ToString()
            txtBiosFlash.Text = r("BiosFlash").ToString()
            txtBiosMFG.Text = r("BiosMFG").ToString()
            txtBiosName.Text = r("BiosName").ToString()
            txtBiosVer.Text = r("BiosVer").ToString()
            txtOS.Text = r("OS").ToString()
            txtVersion.Text = r("Version").ToString()
            txtWinDir.Text = r("WinDir").ToString()
            If r.Table.Columns.Contains("RetiredComments") Then txtRetiredComments.Text = r("RetiredComments").ToString()
        Catch ex As Exception
            LogEvent("Error at 'frmAsset -> Load'.  Message: " & ex.Message)
        End Try
    End Sub

End Class
