' Carries a list of CachedItem values naming the cached data that changed, so one message can
' report several kinds at once.
Imports System.Collections.Generic

Namespace MessagingService.Events.DataEvents
  Public Class CachedItemUpdatedEventMessage
    Inherits EventMessageBase

    Public Enum CachedItem
      RSCustomCommands
      RSRemoteCommands
      RSCustomMenus
      RSScriptFolders
      RSAllScripts
      RSHuds
      RSSearches
      RSGroups
      RSLinks
      RSSchedule
      RSTemplates
      RSUserFolders
      RSUsers
      RSCCConfig
      RSOConfig
      RSApps
      RSDataViews
      RSDataViewFolders
      RSReports
      RSReportFolders
      RSClients
      RSLocations
      RSContacts
      RSFunctions
      RSNetworkDevices
      RSAlertTemplates
      RSMaintenanceWindows
      RSTicketStatus
      RSRouter
      RSReportCategory
      RSUserClasses
      TimeCategoryList
      Properties
      ExtraDataFields
      Config
      Computers
      g_Audit
      g_Permissions
      TicketPriorityList
      Redirectors
      VirusScanners
    End Enum

    ''' <summary>
    ''' ReadOnly fixes the list reference, not its contents. Adding through AddItem keeps the list
    ''' free of duplicates, but adding to the list directly does not.
    ''' </summary>
    Public ReadOnly ItemsUpdated As List(Of CachedItem)

    Public Sub New()
      MyBase.new
        ItemsUpdated = New List(Of CachedItem)
    End Sub

    Public Sub New(item As CachedItem)
      MyBase.New()
      ItemsUpdated = New List(Of CachedItem)
      ItemsUpdated.Add(item)
    End Sub

    Public Sub AddItem(item As CachedItem)
      ' This is a linear Contains check. For example, calling AddItem(RSUsers) twice after
      ' New(RSUsers) still leaves one entry.
      If Not ItemsUpdated.Contains(item) Then ItemsUpdated.Add(item)
    End Sub
  End Class
End Namespace
