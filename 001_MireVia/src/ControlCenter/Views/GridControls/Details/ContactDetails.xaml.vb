' Shows details for one contact, treating the DataContext as a collection of contacts. When the
' DataContext is replaced, or its collection raises CollectionChanged, the control recounts the
' items and sets CurrentItem and MultiselectError on the UI thread. A shared command opens a
' computer window from an ID parameter, and Dispose detaches the handler from the current
' collection.
Imports System.Collections.Specialized
Imports System.Windows
Imports System.Windows.Controls
Imports EvvaLin.Data
Imports System.Windows.Input
Imports IxbeDor
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports EvvaLin.Models

Namespace ControlCenter.Views.GridControls.Details
Public Class ContactDetails
    Implements IDisposable

    ''' <summary>
    ''' A dependency property, so XAML bindings see the item chosen by CollectionChangedDelegate; it
    ''' is Nothing unless the collection holds exactly one contact.
    ''' </summary>
    Friend Shared ReadOnly CurrentItemProperty As DependencyProperty =
                           DependencyProperty.
                           Register("CurrentItem", GetType(Contact), GetType(ContactDetails))
    Friend Property CurrentItem As Contact
        Get
            Return DirectCast(GetValue(CurrentItemProperty), Contact)
        End Get
        Set(ByVal value As Contact)
            SetValue(CurrentItemProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' True only when the collection holds two or more contacts, so the view can show an error
    ''' instead of details.
    ''' </summary>
    Friend Shared ReadOnly MultiselectErrorProperty As DependencyProperty =
                       DependencyProperty.
                       Register("MultiselectError", GetType(Boolean), GetType(ContactDetails))
    Friend Property MultiselectError As Boolean
        Get
            Return DirectCast(GetValue(MultiselectErrorProperty), Boolean)
        End Get
        Set(value As Boolean)
            SetValue(MultiselectErrorProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Shared, so one command instance serves every ContactDetails control.
    ''' </summary>
    Private Shared _openComputerCommand As ICommand = New IxbeDor.RelayCommand(AddressOf OpenComputerAction, Nothing, Nothing, False, Nothing)

    Public Shared ReadOnly Property OpenComputerCommand As ICommand
        Get
            Return _openComputerCommand
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The parameter is turned into text and then into an Integer, so 42 or "42" opens the window
    ''' for ID 42 and non-numeric text throws; a Nothing parameter does nothing.
    ''' </summary>
    Private Shared Sub OpenComputerAction(param As Object)
        If param Is Nothing Then Return

        objFrmMain.OpenWindow_NewComputerScreen(New Integer() {Convert.ToInt32(param.ToString())}, False, Nothing, Nothing, Nothing)
    End Sub

    Private Sub CollectionChangedEventHandler(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' Invoke blocks the raising thread until the refresh has run on the UI thread, since these
        ' dependency properties can only be set there.
        Dispatcher.Invoke(New Action(AddressOf CollectionChangedDelegate), System.Windows.Threading.DispatcherPriority.DataBind)
    End Sub
    Private Sub CollectionChangedDelegate()
        ' A DataContext that is not a sequence of contacts leaves both properties at their earlier
        ' values.
        Dim tmp = TryCast(DataContext, IEnumerable(Of Contact))

        If tmp IsNot Nothing Then
            ' Example: one contact shows that contact; three set MultiselectError and clear the
            ' item; an empty collection clears both.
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

    Protected Overrides Sub OnPropertyChanged(e As DependencyPropertyChangedEventArgs)
        MyBase.OnPropertyChanged(e)
        ' Refresh at once, so the values match the new collection before it first changes.
        If e.Property Is DataContextProperty Then
            If TypeOf e.NewValue Is INotifyCollectionChanged Then
                AddHandler DirectCast(e.NewValue, INotifyCollectionChanged).CollectionChanged,
                    AddressOf CollectionChangedEventHandler
            End If
            If TypeOf e.OldValue Is INotifyCollectionChanged Then
                RemoveHandler DirectCast(e.OldValue, INotifyCollectionChanged).CollectionChanged,
                    AddressOf CollectionChangedEventHandler
            End If
            CollectionChangedDelegate()
        End If
    End Sub

    Private disposedValue As Boolean
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                ' Only the collection now in DataContext is unhooked; earlier ones were unhooked
                ' when DataContext changed.
                If TypeOf DataContext Is INotifyCollectionChanged Then
                    RemoveHandler DirectCast(DataContext, INotifyCollectionChanged).CollectionChanged, AddressOf CollectionChangedEventHandler
                End If


            End If



        End If
        ' Later calls find this set and skip the unhooking.
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

End Class
End Namespace
