' Builds identifier strings for tunnels and looks up computer data in the database. The string
' builders only format their arguments. Each lookup runs one parameterized SQL query through
' GetParameterizedQueryDataSet and reads the first column of the first row. GetTargetsLocalAddress
' and GetLocationProbeId log failures and fall back to an empty string or 0, while
' GetComputerLocationId throws when it finds nothing.
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces
Imports MireVia.Config

Namespace RemoteConnections.Tunnels
Public Module TunnelTools


#Region "Enumerations"

    ''' <summary>
    ''' Disabled and None share the value 0, so both names map to the same level.
    ''' </summary>
    Public Enum TunnelLoggingLevel
        Disabled = 0
        ' The same level under the name the logging commands use.
        None = 0
        Enabled = 2
        Verbose = 5
    End Enum

#End Region

#Region "Methods"

    ''' <summary>
    ''' Joins the values with underscores, e.g. tunnel 4, user "admin", computer "PC1" and id 9 give
    ''' "Tunnel_4_admin_PC1_9".
    ''' </summary>
    Public Function GetTunnelTag(tunnelId As Integer, userName As String, computerName As String, computerId As Integer) As String
        Return String.Format("Tunnel_{0}_{1}_{2}_{3}", tunnelId, userName, computerName, computerId)
    End Function

    ''' <summary>
    ''' Concatenates "C", the tunnel id, the encrypted user name minus its first two characters, the
    ''' computer id and the count, with no separators; if Encrypt returned "xyABC", tunnel 7,
    ''' computer 12 and count 3 give "C7ABC123". Encrypt must return at least two characters or
    ''' Substring throws.
    ''' </summary>
    Public Function GenerateControlCenterTunnelId(security As EvvaLin.Security.EvvaLinSecurity, tunnelId As Integer, userName As String, computerid As Integer, tunnelCount As Integer) As String
        Return String.Format("C{0}{1}{2}{3}", tunnelId, security.Encrypt(userName).Substring(2), computerid, tunnelCount)
    End Function

    ''' <summary>
    ''' Same layout as GenerateControlCenterTunnelId, differing only in the leading "R".
    ''' </summary>
    Public Function GenerateRemoteAgentTunnelId(security As EvvaLin.Security.EvvaLinSecurity, tunnelId As Integer, userName As String, computerId As Integer, tunnelCount As Integer) As String
        Return String.Format("R{0}{1}{2}{3}", tunnelId, security.Encrypt(userName).Substring(2), computerId, tunnelCount)
    End Function

    Public Function GetTargetsLocalAddress(targetType As EvvaLinCommon.ManagedEnums.ManagedTargetType, targetId As Integer, connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory, connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings) As String
        Try
            ' Only computer targets are queried; any other target type returns the empty string.
            If targetType = EvvaLinCommon.ManagedEnums.ManagedTargetType.Computer Then
                Const query As String = "SELECT `localaddress` FROM computers WHERE computerid = @cid;"
                Dim parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@cid", targetId.ToString())
                }

                Using ds = GetParameterizedQueryDataSet(query, parameters, connectionFactory, connectionSettings)
                    If Not modDBaseHelper.IsDataSetEmpty(ds) Then Return ds.Tables(0).Rows(0)(0).ToString()
                End Using
            End If

        Catch ex As Exception
            LogEvent("Error: TunnelTools: An error ocrrued while attempting to execute the GetComputerLocalAddress method. Ex: " & ex.Message)
        End Try

        Return String.Empty
    End Function

    Public Function GetLocationProbeId(computerId As Integer, connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory, connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings) As Integer
        Try
            ' The second join on computers, aliased c, matches the location's probe; a probe whose
            ' last contact is 35 seconds old or more drops the row, so a stale probe returns 0
            ' just like an unknown computer.
            Const query As String = "SELECT `probeid` FROM `computers` JOIN `locations` USING (`locationid`) JOIN `computers` `c` ON `c`.`computerid`=`locations`.`probeid` WHERE TIMESTAMPDIFF(SECOND,`c`.`lastcontact`,NOW()) < 35 AND `computers`.`computerid` = @cid;"
            Dim parameters = New List(Of IQueryParameter) From {
               New QueryParameter("@cid", computerId.ToString())
            }
            Using ds = GetParameterizedQueryDataSet(query, parameters, connectionFactory, connectionSettings)
                If Not modDBaseHelper.IsDataSetEmpty(ds) Then Return DirectCast(ds.Tables(0).Rows(0)(0), Integer)
            End Using
        Catch ex As Exception
            LogEvent("Error: TunnelTools: An error ocrrued while attempting to execute the GetLocationProbeId method. Ex: " & ex.Message)
        End Try

        Return 0
    End Function

    Public Function GetComputerLocationId(computerId As Integer, connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory, connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings) As Integer
        Try
            ' This exception is caught below, logged, and replaced by the
            ' InvalidOperationException at the end.
            If computerId <= 0 Then
                Throw New ArgumentException("Invalid ComputerId.")
            End If

            Const query As String = "SELECT locationid FROM computers WHERE computerid = @cid"
            Dim parameters = New List(Of IQueryParameter) From {
               New QueryParameter("@cid", computerId.ToString())
            }
            Using ds = GetParameterizedQueryDataSet(query, parameters, connectionFactory, connectionSettings)
                If Not modDBaseHelper.IsDataSetEmpty(ds) Then Return DirectCast(ds.Tables(0).Rows(0)(0), Integer)
            End Using
        Catch ex As Exception
            LogEvent("Error: TunnelTools.: An error ocrrued while attempting to execute the GetComputerLocationId method. Ex: " & ex.Message)
        End Try
        ' Reached on an empty result or after any caught exception, so callers see one exception
        ' type for every failure.
        Throw New InvalidOperationException(String.Format("Unable to find Location Id for Computer with Id {0}", computerId))
    End Function

    Private Function GetParameterizedQueryDataSet(
         query As String,
         parameters As List(Of IQueryParameter),
         connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory,
         connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings) As DataSet

        ' The connection is disposed once the query returns; the returned DataSet is disposed by
        ' each caller's Using block.
        Using conn = connectionFactory.CreateConnection(connectionSettings)
            Return conn.ExecuteQuery(CreateParameterizedQuery(query, parameters))
        End Using
    End Function

#End Region
End Module
End Namespace
