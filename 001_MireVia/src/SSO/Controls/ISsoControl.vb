' Contracts for SSO controls. The base is a disposable control that is initialised from an
' SsoConfig and raises StateChanged. The config variant also reports property changes and save
' state.
Imports MireVia.SSO.DomainModels
Imports MireVia.SSO.Helpers
Imports System.ComponentModel

Namespace SSO.Controls
Public Interface ISsoControl
    Inherits IDisposable

    Event StateChanged As EventHandler(Of StateChangedEventArgs)

    Sub Init(config As SsoConfig)

    ''' <summary>
    ''' Generic, so a value of any type can be passed on under a property name.
    ''' </summary>
    Sub TunnelChanges(Of T)(propertyName As String, propertyValue As T)

End Interface

Public Interface ISsoConfigControl
    Inherits ISsoControl, INotifyPropertyChanged

    Event ReloadRequested As EventHandler

    ''' <summary>Whether the control holds changes that Save or Cancel would act on.</summary>
    ReadOnly Property CanSave As Boolean
    ReadOnly Property CanCancel As Boolean

    ''' <summary>
    ''' The config variant's Init also takes database access and an HTTP helper.
    ''' </summary>
    Overloads Sub Init(config As SsoConfig, access As DatabaseAccess, httpHelper As HttpHelper)

End Interface
End Namespace
