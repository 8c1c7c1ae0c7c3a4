''' <summary>
''' Applies one side of an undoable edit (ActionRec.Was to undo it, ActionRec.Is to redo it).
''' </summary>
Public Delegate Sub RedoDelegate(values As Object())
