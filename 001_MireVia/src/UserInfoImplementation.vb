''' <summary>
''' Loads one row from the Userd table for the given user ID through db.ExecuteDataSet and copies
''' its non-null Name, Email, TicketRouter and Supervisor columns onto a new UserInfo. When nothing
''' matches, it logs the ID and returns the UserInfo with no fields set.
''' </summary>
Public Module UserInfoImplementation

    Friend Function GetUserInfo(ByVal ID As Integer, ByVal db As IDb) As EvvaLin.Interfaces.UserInfo

        Dim user As New EvvaLin.Interfaces.UserInfo

        Using Rs As DataSet = db.ExecuteDataSet("select * from Userd Where UserID=" & ID, False)

            If Rs IsNot Nothing AndAlso Rs.Tables.Count > 0 AndAlso Rs.Tables(0).Rows.Count > 0 Then

                For Each row As DataRow In Rs.Tables(0).Rows
                    ' ID is assigned only when a row exists, and with several rows the last row's
                    ' non-null values win.
                    user.ID = ID

                    If Not row.IsNull("Name") Then user.Name = row("Name").ToString
                    If Not row.IsNull("Email") Then user.Email = row("Email").ToString
                    If Not row.IsNull("TicketRouter") Then user.TicketRouter = CBool(row("TicketRouter"))
                    If Not row.IsNull("Supervisor") Then user.Supervisor = CBool(row("Supervisor"))

                Next
            Else
                LogEvent("Plugin error Load User Not Found: " & ID)
            End If
        End Using

        Return user

    End Function

End Module
