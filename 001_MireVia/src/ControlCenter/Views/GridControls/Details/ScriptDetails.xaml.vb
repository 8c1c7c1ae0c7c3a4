' Shows details for one script, treating the DataContext as a collection of ScriptModel items.
' Assigning a notifying collection as DataContext subscribes to its changes and refreshes at once;
' each change recounts the items to set CurrentItem and MultiselectError. Dispose unhooks the
' handler from the current DataContext.
Imports System.Collections.Specialized
Imports System.Windows
Imports System.Windows.Controls
Imports EvvaLin.Data
Imports MireVia.ControlCenter.ViewModels.Dataviews

Namespace ControlCenter.Views.GridControls.Details
Public Class ScriptDetails
    Implements IDisposable

    ''' <summary>
    ''' Holds the only script when the collection has exactly one item, otherwise Nothing.
    ''' </summary>
    Friend Shared ReadOnly CurrentItemProperty As DependencyProperty =
                           DependencyProperty.
                           Register("CurrentItem", GetType(ScriptModel), GetType(ScriptDetails))
    Friend Property CurrentItem As ScriptModel
        Get
            Return DirectCast(GetValue(CurrentItemProperty), ScriptModel)
        End Get
        Set(ByVal value As ScriptModel)
            SetValue(CurrentItemProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' True only for two or more scripts.
    ''' </summary>
    Friend Shared ReadOnly MultiselectErrorProperty As DependencyProperty =
                       DependencyProperty.
                       Register("MultiselectError", GetType(Boolean), GetType(ScriptDetails))
    Friend Property MultiselectError As Boolean
        Get
            Return DirectCast(GetValue(MultiselectErrorProperty), Boolean)
        End Get
        Set(value As Boolean)
            SetValue(MultiselectErrorProperty, value)
        End Set
    End Property


    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' Runs on whichever thread raised the event, with no dispatcher call; a DataContext that
        ' is not a sequence of ScriptModel leaves both properties unchanged.
        Dim tmp = TryCast(DataContext, IEnumerable(Of ScriptModel))

        If tmp IsNot Nothing Then
            ' Example: two scripts set MultiselectError and clear CurrentItem; zero clears both;
            ' one is shown.
            If tmp.Count = 1 Then
                CurrentItem = tmp.ElementAt(0)
                MultiselectError = False
            ElseIf tmp.Count > 1 Then
                MultiselectError = True
                CurrentItem = Nothing
            Else
                MultiselectError = False
                CurrentItem = Nothing
            End If
        End If


    End Sub

    Protected Overrides Sub OnPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)
        MyBase.OnPropertyChanged(e)
        If e.Property Is DataContextProperty Then
            If TypeOf e.NewValue Is INotifyCollectionChanged Then
                AddHandler DirectCast(e.NewValue, INotifyCollectionChanged).CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf CollectionChanged)
                ' Refresh right away so the display matches the collection before its first
                ' change; a DataContext that does not notify gets no refresh here.
                CollectionChanged(Nothing, Nothing)
            End If
            If TypeOf e.OldValue Is INotifyCollectionChanged Then
                ' A new delegate for the same method and instance counts as equal, so this removes
                ' the subscription added earlier.
                RemoveHandler DirectCast(e.OldValue, INotifyCollectionChanged).CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf CollectionChanged)
            End If
        End If
    End Sub

    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If TypeOf Me.DataContext Is INotifyCollectionChanged Then
                    RemoveHandler DirectCast(Me.DataContext, INotifyCollectionChanged).CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf CollectionChanged)
                End If


            End If



        End If
        ' Set on every call, so repeat calls skip the unhooking above.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
    End Sub

End Class

End Namespace
