' Entity mappings for two tables with composite keys: workspace-to-data-tile links, and workspace
' permission rows keyed by workspace, user and class id.
Imports System.ComponentModel.DataAnnotations

Namespace Models

    <Table("Workspacedatatilerelations")>
    Public Class WorkspaceDataTileRelation

        <Key()>
        <Column(Order:=0)>
        Public Property WorkspaceId As Integer

        <Column(Order:=1)>
        <Key()>
        Public Property DataTileGUID As String

    End Class


    <Table("WorkspacePermissions")>
    Public Class WorkspacePermission

        <Key()>
        <Column(Order:=0)>
        Public Property WorkspaceId As Integer

        <Key()>
        <Column(Order:=1)>
        Public Property UserId As Integer

        <Column(Order:=2)>
        <Key()>
        Public Property ClassId As Integer

        Public Property IsDefault As Boolean

    End Class


End Namespace
