' Opens one or more dataview windows through the injected IOpenWindow. It accepts several
' parameter shapes: dataview models or collections of them, a plain dataview id, a KeyValuePair of
' dataview id and extra where clause, or a TargetedObject. CanExecute screens those shapes and
' rejects model ids that are not positive. Execute first rewrites a TargetedObject aimed at a
' dataview into a filtered form through BuildProperCommandParameterForDataview, then dispatches on
' the resulting type. Every branch ends in the private OpenDataview, the only caller of the window
' opener, and MayExecute gates the command on either of two user permissions.
Imports System.Collections.Generic
Imports System.Windows
Imports Automate.Commands.Framework
Imports IxbeDor.Classes
Imports MireVia.ControlCenter

Namespace Commands.Dataview
Public Class OpenDataviewCommand
    Inherits CommandBase

    Private ReadOnly _windowOpener As IOpenWindow

    Public Sub New(windowOpener As IOpenWindow)
        Me._windowOpener = windowOpener
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Open Dataview"
        End Get
    End Property


    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return Constants.OpenDataviewCommandGuid
        End Get
    End Property

    ''' <summary>
    ''' Either the Dataview or the Agent_Install permission is enough; the second check is skipped
    ''' when the first passes.
    ''' </summary>
    Public Overrides Function MayExecute(parameter As Object) As Boolean
        Return (modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Dataview) OrElse modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Agent_Install))
    End Function

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        ' Sanity check - do NOT open anything with an invalid DataviewId
        If (TypeOf parameter Is IEnumerable(Of EvvaLin.Models.DataView)) Then
            Dim Id As Integer = 0
            ' Every model id must parse as a positive integer, so one bad id rejects the whole
            ' collection, while an empty collection passes and later opens nothing.
            For Each d As EvvaLin.Models.DataView In CType(parameter, IEnumerable(Of EvvaLin.Models.DataView))
                If Integer.TryParse(d.Id, Id) Then
                    If Id <= 0 Then Return False
                Else
                    Return False
                End If
            Next
            Return True
        ElseIf (TypeOf parameter Is EvvaLin.Models.DataView) Then
            Dim DataviewId As Int32 = 0
            ' Same rule for a single model: an Id of "7" passes, while "0", "-3" or "abc" fail.
            If (Integer.TryParse(CType(parameter, EvvaLin.Models.DataView).Id, DataviewId)) Then
                If (DataviewId <= 0) Then Return False
            Else
                Return False
            End If
        ElseIf ((TypeOf parameter Is TargetedObject) OrElse (TypeOf parameter Is Integer) OrElse (TypeOf parameter Is KeyValuePair(Of Integer, String))) Then
            ' can potentially execute
        Else
            ' Any other type, including Nothing, is refused. TargetedObject, Integer and
            ' KeyValuePair are accepted above without looking at their contents, so Execute must
            ' handle whatever they hold.
            Return False
        End If

        Return True
    End Function

    Public Overrides Sub Execute(parameter As Object)
        ' Argument keeps the raw parameter unless it is a TargetedObject that targets a dataview
        ' with an Integer TargetId.
        Dim Argument As Object = parameter

        ' Build the proper type of command parameter from the targeted object parameter
        If (TypeOf parameter Is TargetedObject) Then
            Dim t As TargetedObject = CType(parameter, TargetedObject)

            If (t.TargetType = EvvaLin.Interfaces.ManagedType.Dataview) Then

                ' If it's a dataview, we want to create a 'filtered dataview' to open.
                If (TypeOf t.TargetId Is Integer) Then
                    ' In this shape TargetId is the dataview id and AdditionalInfo is the object
                    ' to filter by. The result is a TargetedObject built with the dataview id as
                    ' its third argument, a KeyValuePair of id and where clause, or Nothing after
                    ' a logged failure, which matches no branch below and opens nothing.
                    Argument = BuildProperCommandParameterForDataview(t.AdditionalInfo, CType(t.TargetId, Integer))
                End If
            End If
        End If

        If (TypeOf Argument Is IEnumerable(Of EvvaLin.Models.DataView)) Then
            For Each d As EvvaLin.Models.DataView In CType(Argument, IEnumerable(Of EvvaLin.Models.DataView))
                ' Relies on the ids having passed CanExecute, since Convert.ToInt32 throws on
                ' non-numeric text.
                OpenDataview(Convert.ToInt32(d.Id))
            Next
        ElseIf (TypeOf Argument Is EvvaLin.Models.DataView) Then
            OpenDataview(Convert.ToInt32(CType(Argument, EvvaLin.Models.DataView).Id))
        ElseIf (TypeOf Argument Is TargetedObject) Then
            Dim t As TargetedObject = CType(Argument, TargetedObject)

            ' Only these four target types open a dataview; a TargetedObject of any other type,
            ' such as a dataview whose TargetId was not an Integer, falls through and opens
            ' nothing.
            If ((t.TargetType = EvvaLin.Interfaces.ManagedType.Computer) _
                        OrElse (t.TargetType = EvvaLin.Interfaces.ManagedType.Group) _
                        OrElse (t.TargetType = EvvaLin.Interfaces.ManagedType.Client) _
                        OrElse (t.TargetType = EvvaLin.Interfaces.ManagedType.Location)) Then
                ' Since the parameter was a TargetedObject type, we need to validate that

                If (Not (TypeOf t.AdditionalInfo Is Integer)) Then
                    ' For these targets AdditionalInfo carries the dataview id, so a non-Integer
                    ' value is raised as an error rather than ignored.
                    Throw New ArgumentException(String.Format("Unsupported argument type in AdditionalInfo for EvvaLin 'Open Dataview' command. Expecting Integer."))
                End If

                ' A String TargetId is a ready-made where clause. An Integer TargetId is an entity
                ' id sent with a type code: 1 for Client, 2 for Location, 3 for Computer and 4 for
                ' Group. Any other TargetId type opens nothing.
                If (t.TargetType = EvvaLin.Interfaces.ManagedType.Client) Then
                    If (TypeOf t.TargetId Is String) Then
                        OpenDataview(CInt(t.AdditionalInfo), extraWhere:=CStr(t.TargetId)) ' Where clause was passed in.  Just use it.
                    ElseIf (TypeOf t.TargetId Is Integer) Then
                        OpenDataview(CInt(t.AdditionalInfo), 1, CInt(t.TargetId)) ' No where clause passed in, build one.
                    End If

                ElseIf (t.TargetType = EvvaLin.Interfaces.ManagedType.Location) Then
                    If (TypeOf t.TargetId Is String) Then
                        OpenDataview(CInt(t.AdditionalInfo), extraWhere:=CStr(t.TargetId)) ' Where clause was passed in.  Just use it.
                    ElseIf (TypeOf t.TargetId Is Integer) Then
                        OpenDataview(CInt(t.AdditionalInfo), 2, CInt(t.TargetId)) ' No where clause passed in, build one.
                    End If

                ElseIf (t.TargetType = EvvaLin.Interfaces.ManagedType.Computer) Then
                    If (TypeOf t.TargetId Is String) Then
                        OpenDataview(CInt(t.AdditionalInfo), extraWhere:=CStr(t.TargetId)) ' Where clause was passed in.  Just use it.
                    ElseIf (TypeOf t.TargetId Is Integer) Then
                        OpenDataview(CInt(t.AdditionalInfo), 3, CInt(t.TargetId)) ' No where clause passed in, build one.
                    End If

                ElseIf (t.TargetType = EvvaLin.Interfaces.ManagedType.Group) Then
                    If (TypeOf t.TargetId Is String) Then
                        OpenDataview(CInt(t.AdditionalInfo), extraWhere:=CStr(t.TargetId)) ' Where clause was passed in.  Just use it.
                    ElseIf (TypeOf t.TargetId Is Integer) Then
                        OpenDataview(CInt(t.AdditionalInfo), 4, CInt(t.TargetId)) ' No where clause passed in, build one.
                    End If

                End If
            End If
        ElseIf (TypeOf Argument Is Integer) Then
            OpenDataview(CType(Argument, Integer))
        ElseIf (TypeOf Argument Is KeyValuePair(Of Integer, String)) Then
            Dim dvInfo = CType(Argument, KeyValuePair(Of Integer, String))

            ' Key is the dataview id and Value the extra where clause; with id 0, OpenDataview
            ' sends type 0.
            OpenDataview(dvInfo.Key, 0, 0, dvInfo.Value)
        End If

    End Sub

    ''' <summary>
    ''' The type code is sent only with a nonzero id: OpenDataview(5, 3, 0) sends (5, 0, 0, "", "",
    ''' False, False), while OpenDataview(5, 3, 42) sends (5, 3, 42, "", "", False, False). The
    ''' extra where clause passes through in both cases.
    ''' </summary>
    Private Sub OpenDataview(dataviewId As Integer, _
                             Optional type As Integer = 0, _
                             Optional id As Integer = 0, _
                             Optional extraWhere As String = "")

        If (id = 0) Then
            Me._windowOpener.EvvaLinDataview(dataviewId, 0, 0, "", extraWhere, False, False)
        Else
            Me._windowOpener.EvvaLinDataview(dataviewId, type, id, "", extraWhere, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Turns the object a dataview is opened for into a parameter Execute can dispatch. A single
    ''' Computer, Client, Location or Group model, or a TargetedObject of one of those types,
    ''' becomes a TargetedObject of that type built with the dataview id. A one-item collection does
    ''' the same, and larger collections become a KeyValuePair of dataview id and an IN where
    ''' clause. Anything else gives a KeyValuePair with an empty where clause.
    ''' </summary>
    Private Function BuildProperCommandParameterForDataview(ByVal originalParameter As Object, ByVal dataviewId As Integer) As Object
        Try
            If (TypeOf originalParameter Is EvvaLin.Models.Computer) Then

                Return New TargetedObject(Convert.ToInt32(CType(originalParameter, EvvaLin.Models.Computer).Id), EvvaLin.Interfaces.ManagedType.Computer, dataviewId)

            ElseIf (TypeOf originalParameter Is EvvaLin.Models.Client) Then

                Return New TargetedObject(Convert.ToInt32(CType(originalParameter, EvvaLin.Models.Client).Id), EvvaLin.Interfaces.ManagedType.Client, dataviewId)

            ElseIf (TypeOf originalParameter Is EvvaLin.Models.Location) Then

                Return New TargetedObject(Convert.ToInt32(CType(originalParameter, EvvaLin.Models.Location).Id), EvvaLin.Interfaces.ManagedType.Location, dataviewId)

            ElseIf (TypeOf originalParameter Is EvvaLin.Models.Group) Then

                Return New TargetedObject(Convert.ToInt32(CType(originalParameter, EvvaLin.Models.Group).Id), EvvaLin.Interfaces.ManagedType.Group, dataviewId)

            ElseIf (TypeOf originalParameter Is TargetedObject) Then
                Dim t As TargetedObject = CType(originalParameter, TargetedObject)

                If (t.TargetType = EvvaLin.Interfaces.ManagedType.Computer) Then
                    ' TargetId is copied as is, so a String where clause or an Integer id keeps
                    ' its meaning when Execute reads it.
                    Return New TargetedObject(t.TargetId, EvvaLin.Interfaces.ManagedType.Computer, dataviewId)
                ElseIf (t.TargetType = EvvaLin.Interfaces.ManagedType.Client) Then
                    Return New TargetedObject(t.TargetId, EvvaLin.Interfaces.ManagedType.Client, dataviewId)
                ElseIf (t.TargetType = EvvaLin.Interfaces.ManagedType.Location) Then
                    Return New TargetedObject(t.TargetId, EvvaLin.Interfaces.ManagedType.Location, dataviewId)
                ElseIf (t.TargetType = EvvaLin.Interfaces.ManagedType.Group) Then
                    Return New TargetedObject(t.TargetId, EvvaLin.Interfaces.ManagedType.Group, dataviewId)
                Else
                    ' Do nothing.  handled below
                End If
            ElseIf (TypeOf originalParameter Is IEnumerable(Of Object)) Then
                ' exception to deal with for multi select

                Dim generateFilteredId As String = ""

                ' The IEnumerable(Of Object) test also matches typed model collections through
                ' covariance; these checks pick the column to filter on, and another element type
                ' leaves the clause empty.
                If (TypeOf originalParameter Is IEnumerable(Of EvvaLin.Models.Computer)) Then
                    Dim computers = CType(originalParameter, IEnumerable(Of EvvaLin.Models.Computer))

                    ' A single selection is opened as a targeted entity rather than through a
                    ' where clause.
                    If (computers.Count = 1) Then
                        Return New TargetedObject(Convert.ToInt32(computers.ElementAt(0).Id), EvvaLin.Interfaces.ManagedType.Computer, dataviewId)
                    End If

                    ' Each id goes through Val and CLng, so ids "12" and "7" give "
                    ' `Computers`.`ComputerId` IN (12,7)", and an id with no leading number
                    ' becomes 0.
                    generateFilteredId = " `Computers`.`ComputerId` IN (" & String.Join(",", CType(originalParameter, IEnumerable(Of EvvaLin.Models.Computer)).Select(Function(f) CLng(Val(f.Id)).ToString()).ToArray()) & ")"

                ElseIf (TypeOf originalParameter Is IEnumerable(Of EvvaLin.Models.Client)) Then
                    Dim clients = CType(originalParameter, IEnumerable(Of EvvaLin.Models.Client))

                    If (clients.Count = 1) Then
                        Return New TargetedObject(Convert.ToInt32(clients.ElementAt(0).Id), EvvaLin.Interfaces.ManagedType.Client, dataviewId)
                    End If

                    generateFilteredId = " `Client`.`ClientId` IN (" & String.Join(",", CType(originalParameter, IEnumerable(Of EvvaLin.Models.Client)).Select(Function(f) CLng(Val(f.Id)).ToString()).ToArray()) & ")"

                ElseIf (TypeOf originalParameter Is IEnumerable(Of EvvaLin.Models.Location)) Then
                    Dim locations = CType(originalParameter, IEnumerable(Of EvvaLin.Models.Location))

                    If (locations.Count = 1) Then
                        Return New TargetedObject(Convert.ToInt32(locations.ElementAt(0).Id), EvvaLin.Interfaces.ManagedType.Location, dataviewId)
                    End If

                    generateFilteredId = " `Locations`.`LocationId` IN (" & String.Join(",", CType(originalParameter, IEnumerable(Of EvvaLin.Models.Location)).Select(Function(f) f.Id).ToArray()) & ")"

                End If

                Return New KeyValuePair(Of Integer, String)(dataviewId, generateFilteredId)
            End If

            Return New KeyValuePair(Of Integer, String)(dataviewId, "")
        Catch ex As Exception
            modMain.g_Logger.LogEvent(String.Format("Error in {0} method {1}. Message: {2}", Me.CommandName, "BuildProperCommandParameterForDataview", CStr(ex.Message)), EventLogEntryType.Error, 1, False)
            ' Nothing matches no branch in Execute, so after the failure is logged no window
            ' opens.
            Return Nothing
        End Try

    End Function
End Class
End Namespace
