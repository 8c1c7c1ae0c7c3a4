' Builds read-only TreeNode summaries of a group and of a contact from database rows fetched
' through objDB. Each method puts its query in the shared objDB.SQLString, overwriting the
' previous one, and reads the single matching row by column position. It fills the parent node's
' text, image and child lines, and tags the node with a letter prefix plus the ID. Exceptions are
' swallowed, so the caller always gets a node, possibly only partly filled.
Imports System.Data.SqlClient
Imports LTServiceKeys
Imports System.Security
Imports System.Numerics
Imports System.EnterpriseServices
Imports System.Web
Imports System.Web.Services
Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Management
Imports System.ServiceProcess
Imports MireVia.monitoring_Classes
Imports MySql.Data.MySqlClient
Imports EvvaLin.Data
Imports LTSOAP
Imports LTSOAP2

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

Public Function GetGroupNodes(ByVal GroupID As Integer) As TreeNode
        Dim tnParent As New TreeNode
        Try
            ' The LEFT JOINs keep the group row even without a matching sensor check or
            ' maintenance window; those names then come back null and their child lines are
            ' skipped. Children are read by index 0-4, so reordering the select list changes the
            ' mapping.
            objDB.SQLString = "SELECT Fullname,MASTER,Template,SensorChecks.Name, maintenancewindow.Name FROM mastergroups LEFT JOIN SensorChecks ON SensorChecks.SensID=MasterGroups.AutoJoinScript LEFT JOIN maintenancewindow ON mastergroups.maintenanceid = maintenancewindow.maintenanceid where GroupID= " & GroupID
            Dim dsGroup As DataSet = objDB.ExecuteDataTable(objDB.SQLString)

            If Not dsGroup Is Nothing AndAlso dsGroup.Tables(0).Rows.Count > 0 Then
                ' If several rows matched, each pass overwrites the text but appends more
                ' children.
                For Each drGroup As DataRow In dsGroup.Tables(0).Rows
                    tnParent.Text = drGroup(0).ToString
                    tnParent.ImageIndex = 61
                    tnParent.SelectedImageIndex = tnParent.ImageIndex
                    ' A null Template adds no template node, and the remaining lines
                    ' are still added.
                    If Not drGroup.IsNull(2) AndAlso CInt(drGroup(2)) > 0 Then
                        tnParent.Nodes.Add(GetTemplateNodes(CInt(drGroup(2))))
                    End If
                    ' Values of MASTER other than 0, 1 or 2 keep the default "False". A null
                    ' MASTER makes CInt throw, and the outer Catch returns the node built so far.
                    Dim master As String = "False"
                    Select Case CInt(drGroup(1))
                        Case 0
                            master = "False"
                        Case 1
                            master = "True"
                        Case 2
                            master = "Grey Master"
                    End Select
                    tnParent.Nodes.Add("Master Group: " & master)
                    If Not drGroup.IsNull(3) Then
                        tnParent.Nodes.Add("Auto Join Search: " & drGroup(3).ToString)
                    End If
                    If Not drGroup.IsNull(4) Then
                        tnParent.Nodes.Add("Maintenance Mode: " & drGroup(4).ToString)
                    End If

                    ' The "G" prefix separates group nodes from contact nodes ("C"); GroupID 7
                    ' gives "G7".
                    tnParent.Tag = "G" & GroupID
                Next
            Else
                ' With no row, the node has no tag and no children.
                tnParent.Text = "Not Set"
                tnParent.ImageIndex = 61
                tnParent.SelectedImageIndex = tnParent.ImageIndex
            End If
            ' When dsGroup is Nothing, Dispose throws, and this inner Catch swallows it.
            Try
                dsGroup.Dispose()
            Catch
            End Try
            dsGroup = Nothing
        Catch ex As Exception
        End Try

        Return tnParent
    End Function

Public Function GetContactNodes(ByVal ContactID As Integer) As TreeNode
        Dim tnParent As New TreeNode
        Try

            ' Column order fixes the child lines below: index 8 (Zip) is shown last.
            objDB.SQLString = "select   `Firstname`, `LastName`, `Address1`, `City`, `State`,  `Phone`, `Cell`, `Email`,Zip  From contacts where ContactID= " & ContactID
            Dim dsContact As DataSet = objDB.ExecuteDataTable(objDB.SQLString)

            If Not dsContact Is Nothing AndAlso dsContact.Tables(0).Rows.Count > 0 Then
                For Each drContact As DataRow In dsContact.Tables(0).Rows
                    tnParent.Text = drContact(0).ToString & " " & drContact(1).ToString
                    tnParent.ImageIndex = 54
                    tnParent.SelectedImageIndex = tnParent.ImageIndex
                    ' A null field gives DBNull.ToString, which is empty, so the line reads
                    ' "Address: ".
                    tnParent.Nodes.Add("Address: " & drContact(2).ToString)
                    tnParent.Nodes.Add("City: " & drContact(3).ToString)
                    tnParent.Nodes.Add("State: " & drContact(4).ToString)
                    tnParent.Nodes.Add("Phone: " & drContact(5).ToString)
                    tnParent.Nodes.Add("Cell: " & drContact(6).ToString)
                    tnParent.Nodes.Add("Email: " & drContact(7).ToString)
                    tnParent.Nodes.Add("Zip: " & drContact(8).ToString)
                    ' ContactID 12 gives the tag "C12".
                    tnParent.Tag = "C" & ContactID
                Next
            Else
                ' With no row, the node has no tag and no children.
                tnParent.Text = "Not Set"
                tnParent.ImageIndex = 54
                tnParent.SelectedImageIndex = tnParent.ImageIndex
            End If
            Try
                dsContact.Dispose()
            Catch
            End Try
            dsContact = Nothing
        Catch ex As Exception

        End Try

        Return tnParent
    End Function


End Class
