' Loads one ticket, joined with its client, computer, project, user, status, location and contact
' data, into a TicketInfo, and writes a TicketInfo back as a partial UPDATE. GetTicketInfo builds
' one query for the given ID, copies the first returned row and logs instead of throwing.
' SetTicketInfo adds only the fields that carry a value: numeric fields equal to -9999 and string
' fields that are Nothing are left out, so a caller can change just some columns.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports EvvaLin.Common
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces
Imports EvvaLin.Library
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.RepositoryAccess
Imports EvvaLin.Settings
Imports Microsoft.OData.Client
Imports Newtonsoft.Json
Imports StructureMap

Public Module TicketInfoImplementation
	Public Function GetTicketInfo(ByVal ID As Int32, ByVal db As IDb) As TicketInfo
		Dim TicketData As New TicketInfo()
		Try
			' Nested IFNULL takes contact details from the computer's contact (C2) first, then the
			' location's contact (C1), then the client's own columns. TicketRequest is the first
			' TicketData row with DataType 1. The Location column falls back to Tickets.LocationID
			' when the computer has no location row.
			Dim sQuery As String = "select tickets.TicketID,clients.name as ClientName,tickets.ClientID,Computers.Name as ComputerName,Tickets.Computerid," &
									"tickets.status,tickets.subject,tickets.time,tickets.priority,users.name as Username,tickets.userid,tickets.DueDate," &
									"tickets.StartedDate,tickets.ContactDate,tickets.UpdateDate,tickets.requestoremail,tickets.CCEmail,ticketstatus.ticketstatus," &
									"tickets.ProjectID,Projects.Name as proname,Tickets.Level,Clients.Company,Locations.Name as LocationName," &
									"IFNULL(C2.LastName,IFNULL(C1.LastName,Clients.LastName)) as LastName," &
									"IFNULL(C2.FirstName,IFNULL(C1.FirstName,Clients.FirstName)) as FirstName," &
									"IFNULL(C2.Phone,IFNULL(C1.Phone,Clients.Phone)) as Phone," &
									"(Select Data From TicketData Where DataType=1 and TicketID=Tickets.TicketID Limit 1) as TicketRequest," &
									"Tickets.Category,Tickets.ExternalID,Tickets.LocationID,IFNULL(Locations.LocationID,Tickets.LocationID) as Location," &
									"Tickets.GUID from ((((Tickets LEFT JOIN clients ON Clients.ClientID=Tickets.clientid) LEFT JOIN Computers ON Computers.ComputerID=Tickets.ComputerID) LEFT JOIN Projects ON Projects.ProjectID=Tickets.ProjectID) " &
									" LEFT JOIN Users ON Users.UserID=Tickets.UserID) LEFT JOIN ticketstatus ON ticketstatus.ticketstatusID=tickets.Status " &
									"LEFT Join Locations ON Locations.LocationID=Computers.LocationID LEFT Join Contacts C1 on Locations.ContactID=C1.ContactID " &
									" LEFT Join Contacts C2 on Computers.ContactID=C2.ContactID Where Tickets.TicketID=" & ID
			Using Results As DataSet = db.ExecuteDataSet(sQuery, False)
				If Results IsNot Nothing AndAlso Results.Tables.Count > 0 AndAlso Results.Tables.Item(0).Rows.Count > 0 Then
					For Each dr As DataRow In Results.Tables.Item(0).Rows
						' Several reads below use column positions from the select list, such as
						' 17 for ticketstatus and 20 for Level, so reordering that list changes
						' which values land here.
						TicketData.TicketID = ID
						TicketData.Status = CInt(dr("Status"))
						TicketData.Statusname = dr(17).ToString
						TicketData.Level = dr(20)
						TicketData.UserID = CInt(dr("userid"))
						TicketData.Subject = dr(6).ToString
						TicketData.Priority = dr(8)
						TicketData.ClientID = dr(2)
						TicketData.Category = dr("Category")
						' A null ComputerID becomes an empty string and CInt throws, which sends
						' control to the Catch with only the earlier fields filled in.
						TicketData.ComputerID = CInt(dr(4).ToString)
						TicketData.ProjectID = dr(18).ToString
						TicketData.DueDate = dr(11)
						TicketData.StartedDate = dr(12)
						TicketData.ContactDate = dr(13)
						TicketData.UpdateDate = dr(14)
						TicketData.RequestorEmail = dr(15).ToString
						TicketData.CCEmail = dr(16).ToString
						If dr.IsNull("TicketRequest") = False Then
							TicketData.TicketRequest = dr("TicketRequest").ToString
						End If
						If dr.IsNull("GUID") = False Then
							TicketData.GUID = dr("GUID").ToString
						End If
						TicketData.ExternalID = dr("ExternalID")
						' This uses the derived Location column, not Tickets.LocationID, so the
						' computer's location wins when one is joined.
						TicketData.LocationID = dr("Location")
						Exit For
					Next
				Else
					Call LogEvent("Plugin Load Ticket Not Found: " & ID)
				End If
			End Using
		Catch ex As Exception
			' The exception is logged and not rethrown, so callers get whatever fields were set
			' before the failure.
			Call LogEvent("Plugin error Load Ticket Into Plugin " & ex.Message)
		End Try
		Return TicketData
	End Function
	Public Function SetTicketInfo(ByVal Ticket As TicketInfo, ByVal db As IDb) As Boolean
		' Each clause ends with a comma, and the trailing comma is trimmed before execution. For
		' example, with only Priority=3 set, the statement becomes "UPDATE Tickets SET Priority=3
		' where TicketID=…".
		Dim Query As Text.StringBuilder = New Text.StringBuilder("UPDATE Tickets SET ")
		If (Ticket.Priority <> -9999) Then
			Query.AppendFormat("Priority={0},", Ticket.Priority)
		End If
		If (Ticket.ClientID <> -9999) Then
			Query.AppendFormat("ClientID={0},", Ticket.ClientID)
		End If
		If (Ticket.LocationID <> -9999) Then
			Query.AppendFormat("LocationID={0},", Ticket.LocationID)
		End If
		If (Ticket.Level <> -9999) Then
			Query.AppendFormat("Level={0},", Ticket.Level)
		End If

		If (Ticket.ExternalID <> -9999) Then
			Query.AppendFormat("ExternalID={0},", Ticket.ExternalID)
		End If

		If (Ticket.ComputerID <> -9999) Then
			Query.AppendFormat("ComputerID={0},", Ticket.ComputerID)
		End If

		If (Ticket.Category <> -9999) Then
			Query.AppendFormat("Category={0},", Ticket.Category)
		End If

		If (Ticket.ProjectID <> -9999) Then
			Query.AppendFormat("ProjectID={0},", Ticket.ProjectID)
		End If

		' DueDate is written only when it is later than StartedDate. It is formatted as yyyy-MM-dd
		' HH:mm:ss before escaping.
		If Ticket.DueDate > Ticket.StartedDate Then
			Query.AppendFormat("DueDate='{0}',", StringUtilities.EscapeStringForSql(Ticket.DueDate.ToString("yyyy-MM-dd HH:mm:ss")))
		End If
		If (Ticket.GUID IsNot Nothing) Then
			Query.AppendFormat("GUID='{0}',", StringUtilities.EscapeStringForSql(Ticket.GUID))
		End If
		If (Ticket.Subject IsNot Nothing) Then
			Query.AppendFormat("Subject='{0}',", StringUtilities.EscapeStringForSql(Ticket.Subject))
		End If
		If (Ticket.Status <> -9999) Then
			Query.AppendFormat("Status={0},", Ticket.Status)
		End If

		If (Ticket.RequestorEmail IsNot Nothing) Then
			Query.AppendFormat("RequestorEmail='{0}',", StringUtilities.EscapeStringForSql(Ticket.RequestorEmail))
		End If

		If (Ticket.CCEmail IsNot Nothing) Then
			' This clause is appended last and has no trailing comma.
			Query.AppendFormat("CCEmail='{0}'", StringUtilities.EscapeStringForSql(Ticket.CCEmail))
		End If
		' When no field was appended, the database is not touched and the method returns False.
		If Query.ToString() <> "UPDATE Tickets SET " Then
			' Any affected-row count of zero or more counts as success, including an update that
			' matched no ticket.
			Return db.ExecuteNonQuery(String.Format("{0} where TicketID={1}", Query.ToString().TrimEnd(","c), Ticket.TicketID), False) >= 0
		End If


		Return False
	End Function
End Module
