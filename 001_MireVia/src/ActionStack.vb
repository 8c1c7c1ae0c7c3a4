''' <summary>
''' Keeps a linear undo/redo history of ActionRec entries. The index field points at the last
''' applied entry, and is -1 when there is none. Add never calls the delegate, so the caller must
''' already have made the change. Add first drops every entry after the cursor: with three entries
''' and index 0, entries 1 and 2 go and index becomes 1. Undo runs the current entry with Was and
''' then steps back. Redo steps forward first and then runs that entry with Is. Reset and Clear both
''' empty the history.
''' </summary>
Public Class ActionStack
    Private index As Integer = -1
    Private actions As New List(Of ActionRec)

    Public Sub Add(what As ActionRec)
        If index < actions.Count - 1 Then
            actions.RemoveRange(index + 1, actions.Count - (index + 1))
        End If

        actions.Add(what)
        index += 1
    End Sub

    Public Function Undo() As Boolean
        If index > -1 Then
            Dim a As ActionRec = actions.Item(index)

            a.DoIt(a.Was)
            index -= 1
            Return True
        End If

        Return False
    End Function

    Public Function Redo() As Boolean
        If actions.Count > (index + 1) Then
            index += 1

            Dim a As ActionRec = actions.Item(index)

            a.DoIt(a.Is)
            Return True
        End If

        Return False
    End Function

    Public Sub UndoAll()
        While Undo()
            'Loop
        End While
    End Sub

    Public Sub Reset()
        actions = New List(Of ActionRec)
        index = -1
    End Sub

    Public ReadOnly Property CanUndo() As Boolean
        Get
            Return index > -1
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean
        Get
            Return index < actions.Count - 1
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim retval As New Text.StringBuilder

        For act As Integer = 0 To actions.Count - 1
            retval.AppendFormat("Action:{0}{1}", act, vbCrLf)
            retval.Append(actions.Item(act))
        Next

        Return retval.ToString
    End Function

    Public Sub Clear()
        actions.Clear()
        index = -1
    End Sub
End Class
