' A context menu entry holding a command, display text, tag and optional icon, all of which
' Dispose clears.
Imports System.Windows.Input

Namespace Classes.ContextMenuHelper
    Public Class ContextMenuItem : Inherits ContextMenuBaseItem : Implements Interfaces.IContextMenuItem
        Implements IDisposable

        Public Property Command As ICommand Implements Interfaces.IContextMenuItem.Command
        Public Property DisplayText As String Implements Interfaces.IContextMenuItem.DisplayText
        Public Property Tag As Object Implements Interfaces.IContextMenuItem.Tag
        Public Property Icon As IxbeDor.Classes.Constants.Icons? Implements Interfaces.IContextMenuItem.Icon

#Region " IDisposable Support "
        ''' <summary>
        ''' Set on the first Dispose call, so any later call does nothing.
        ''' </summary>
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                ' Properties are cleared only on the disposing path; Dispose(False) just marks the
                ' object as disposed.
                If disposing Then
                    Command = Nothing
                    DisplayText = Nothing
                    Tag = Nothing
                    Icon = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub

        ''' <summary>
        ''' Calls the overridable Dispose(True), so subclasses add their own cleanup by overriding
        ''' that method.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
        End Sub
#End Region
    End Class
End Namespace
