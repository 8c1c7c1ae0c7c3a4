' Loads one row from the Timeslips table for the given ID through db.ExecuteDataSet and copies
' each non-null column onto a new TimeInfo. When the query yields no rows, it logs the ID through
' LogEvent and still returns the new TimeInfo, with none of its fields set.
Imports EvvaLin.Interfaces

Public Module GetClientInfo

    Public Function GetTimeInfo(ByVal ID As Integer, ByVal db As IDb) As EvvaLin.Interfaces.TimeInfo

        Dim time As New TimeInfo

        Using Rs As DataSet = db.ExecuteDataSet("select * from Timeslips Where TimeSlipID=" & ID, False)

            If Rs IsNot Nothing AndAlso Rs.Tables.Count > 0 AndAlso Rs.Tables(0).Rows.Count > 0 Then

                ' If several rows match, each pass overwrites the fields, so the last row's
                ' non-null values win; a null column keeps whatever an earlier row set.
                For Each row As DataRow In Rs.Tables(0).Rows

                    time.ID = ID

                    If Not row.IsNull("Mins") Then time.Minutes = CInt(row("Mins"))
                    If Not row.IsNull("Category") Then time.Category = CInt(row("Category"))
                    If Not row.IsNull("ClientID") Then time.ClientID = CInt(row("ClientID"))
                    If Not row.IsNull("Hours") Then time.Hours = CInt(row("Hours"))
                    If Not row.IsNull("TimeslipID") Then time.ID = CInt(row("TimeslipID"))
                    If Not row.IsNull("Billed") Then time.Billed = CBool(row("Billed"))
                    If Not row.IsNull("Notes") Then time.Notes = row("Notes").ToString
                    If Not row.IsNull("TicketID") Then time.TicketID = CInt(row("TicketID"))
                    If Not row.IsNull("Date") Then time.WorkDate = CDate(row("Date"))

                Next
            Else
                LogEvent("Plugin error Load Time Not Found: " & ID)
            End If
        End Using

        Return time

    End Function

End Module
