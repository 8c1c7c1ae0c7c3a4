Imports EvvaLin.Interfaces

''' <summary>
''' The agent tray menus (traymenus) that templates put on the computers' tray icon
''' (templates.Menus holds their ids). An entry runs an EXE/SVCEXE (URLorEXE, Parameters), opens a
''' URL, runs a SCRIPT (ScriptID, Parameters), shows a MESSAGE (MsgTitle, MsgBody, MsgWidth,
''' MsgHeight, image in URLorEXE) or opens a sub MENU (Parameters = its entries' ids).
''' </summary>
Module modMenus

    Public Class _TrayMenu
        Public MenuID As Integer
        Public Name As String = ""
        Public Description As String = ""
        Public Text As String = ""
        Public ImageURL As String = ""
        Public RootOnly As Boolean
        Public Action As String = ""
        Public URLorEXE As String = ""
        Public Parameters As String = ""
        Public ScriptID As Integer
        Public MsgTitle As String = ""
        Public MsgBody As String = ""
        Public MsgWidth As Integer = 50
        Public MsgHeight As Integer = 50

        Public Overrides Function ToString() As String
            Return Name & vbNullChar & MenuID
        End Function
    End Class

    ''' <summary>
    ''' A stored entry, or a blank one (MenuID 0) when menuId is 0 or not found.
    ''' </summary>
    Friend Function getTrayMenu(menuId As Integer) As _TrayMenu
        If menuId > 0 AndAlso objdbfrm IsNot Nothing Then
            Dim q As New ParameterizedQuery3 With {.Query = "SELECT * FROM traymenus WHERE MenuID=@id"}
            q.Parameters.Add(New QueryParameter("@id", menuId.ToString()))
            Dim ds As DataSet = objdbfrm.ParameterizedQuery(q)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim r As DataRow = ds.Tables(0).Rows(0)
                Return New _TrayMenu With {.MenuID = CInt(r("MenuID")), .Name = r("Name").ToString(), .Description = r("Description").ToString(),
                    .Text = r("Text").ToString(), .ImageURL = r("ImageURL").ToString(), .RootOnly = CInt(r("RootOnly")) <> 0, .Action = r("Action").ToString(),
                    .URLorEXE = r("URLorEXE").ToString(), .Parameters = r("Parameters").ToString(), .ScriptID = CInt(r("ScriptID")),
                    .MsgTitle = r("MsgTitle").ToString(), .MsgBody = r("MsgBody").ToString(), .MsgWidth = CInt(r("MsgWidth")), .MsgHeight = CInt(r("MsgHeight"))}
            End If
        End If
        Return New _TrayMenu
    End Function

    ''' <summary>
    ''' Stores an entry (new when MenuID is 0); its MenuID, or 0 when it failed.
    ''' </summary>
    Friend Function saveTrayMenu(menu As _TrayMenu) As Integer
        Dim q As New ParameterizedQuery3
        If menu.MenuID > 0 Then
            q.Query = "UPDATE traymenus SET Name=@name, Description=@desc, `Text`=@text, ImageURL=@image, RootOnly=@root, Action=@action, URLorEXE=@url, Parameters=@params, ScriptID=@script, MsgTitle=@title, MsgBody=@body, MsgWidth=@width, MsgHeight=@height WHERE MenuID=@id; SELECT @id;"
        Else
            q.Query = "INSERT INTO traymenus (Name, Description, `Text`, ImageURL, RootOnly, Action, URLorEXE, Parameters, ScriptID, MsgTitle, MsgBody, MsgWidth, MsgHeight) VALUES (@name, @desc, @text, @image, @root, @action, @url, @params, @script, @title, @body, @width, @height); SELECT LAST_INSERT_ID();"
        End If
        q.Parameters.Add(New QueryParameter("@id", menu.MenuID.ToString()))
        q.Parameters.Add(New QueryParameter("@name", menu.Name))
        q.Parameters.Add(New QueryParameter("@desc", menu.Description))
        q.Parameters.Add(New QueryParameter("@text", menu.Text))
        q.Parameters.Add(New QueryParameter("@image", menu.ImageURL))
        q.Parameters.Add(New QueryParameter("@root", If(menu.RootOnly, "1", "0")))
        q.Parameters.Add(New QueryParameter("@action", menu.Action))
        q.Parameters.Add(New QueryParameter("@url", menu.URLorEXE))
        q.Parameters.Add(New QueryParameter("@params", menu.Parameters))
        q.Parameters.Add(New QueryParameter("@script", menu.ScriptID.ToString()))
        q.Parameters.Add(New QueryParameter("@title", menu.MsgTitle))
        q.Parameters.Add(New QueryParameter("@body", menu.MsgBody))
        q.Parameters.Add(New QueryParameter("@width", menu.MsgWidth.ToString()))
        q.Parameters.Add(New QueryParameter("@height", menu.MsgHeight.ToString()))
        Dim id As Integer
        Integer.TryParse(objdbfrm.ParameterizedScalar(q, "0"), id)
        Return id
    End Function

    Friend Function deleteTrayMenu(menuId As Integer) As Boolean
        Dim q As New ParameterizedQuery3 With {.Query = "DELETE FROM traymenus WHERE MenuID=@id"}
        q.Parameters.Add(New QueryParameter("@id", menuId.ToString()))
        Return objdbfrm.ParameterizedNonQuery(q)
    End Function

    ''' <summary>
    ''' Entries as "name" &amp; Chr(0) &amp; "id". menuIds is a comma list: with exclude the entries
    ''' not in it, otherwise the entries in it in its order; an empty list gives every entry.
    ''' </summary>
    Friend Function getTrayMenuList(menuIds As String, exclude As Boolean) As ArrayList
        Dim list As New ArrayList
        If objdbfrm Is Nothing Then Return list
        Dim ids As New List(Of Integer)
        For Each s As String In If(menuIds, "").Split(","c)
            Dim id As Integer
            If Integer.TryParse(s.Trim(), id) Then ids.Add(id)
        Next
        Dim ds As DataSet = objdbfrm.ParameterizedQuery(New ParameterizedQuery3 With {.Query = "SELECT MenuID, Name FROM traymenus ORDER BY Name"})
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return list
        Dim byId As New Dictionary(Of Integer, String)
        For Each r As DataRow In ds.Tables(0).Rows
            byId(CInt(r("MenuID"))) = r("Name").ToString() & vbNullChar & r("MenuID").ToString()
        Next
        If ids.Count = 0 OrElse exclude Then
            For Each kv As KeyValuePair(Of Integer, String) In byId
                If Not ids.Contains(kv.Key) Then list.Add(kv.Value)
            Next
        Else
            For Each id As Integer In ids
                If byId.ContainsKey(id) Then list.Add(byId(id))
            Next
        End If
        Return list
    End Function

End Module
