' Implements the side navigation's system-tool commands and saves the user's favourites. Each
' command property returns a private IPermissionCommand field, and each matching private action
' sends the request to windowOpener. An action catches any exception and logs it through g_Logger
' as an Error entry instead of letting it reach the caller. When the view closes, PerformClosing
' takes the favourites category from _masterCategoryCollection and sends its children through
' SaveUserFavorites to _dal. GetUserFavorites reads them back and returns an empty list if the
' read fails.
#Region " Imports "

Imports System.Runtime.InteropServices

Imports IxbeDor

Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.Classes.Constants
Imports MireVia.ControlCenter.Services

Imports IxbeDor.Interfaces
Imports IxbeDor.Controls.CategoryExplorer
Imports IxbeDor.Controls.CategoryExplorer.Interfaces

Imports EvvaLin.Models

Imports EvvaLin.RepositoryAccess

Imports EmbeddedBrowser.WinForms

Imports EvvaLinLink = EvvaLin.Common.Models.Links.LinkCategory

#End Region

Namespace ControlCenter.ViewModels
Partial Public Class ControlCenterSideNavViewModel
    Inherits ViewModelBase

#Region " Declarations "

#End Region

#Region " Launch import sql File Window "
    ''' <summary>
    ''' The prop argument is ignored here and in every launcher below. The ImportType value alone
    ''' decides which import window windowOpener opens.
    ''' </summary>
    Private Sub LaunchImportSqlFileWindowAction(prop As Object)
        Try
            windowOpener.Import(ImportType.SqlFile)
        Catch ex As Exception
            ' The five import actions log this same text and leave out the import type, so
            ' ex.Message is the only part that tells their entries apart.
            g_Logger.LogEvent("Error in LaunchImportWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch Import Contacts Window "

    ''' <summary>
    ''' The getter only returns the field and never creates it, so a binding that reads it before
    ''' the field is assigned gets Nothing.
    ''' </summary>
    Public ReadOnly Property LaunchImportContactsWindowCommand As IPermissionCommand
        Get
            Return _launchImportContactsWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the SQL import, with ImportType.Contacts. A failed launch is logged and the
    ''' view model keeps running.
    ''' </summary>
    Private Sub LaunchImportContactsWindowAction(prop As Object)


        Try
            windowOpener.Import(ImportType.Contacts)
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchImportWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch Import Clients Window "

    Public ReadOnly Property LaunchImportClientsWindowCommand As IPermissionCommand
        Get
            Return _launchImportClientsWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Opens the import window for clients. Errors are logged under the shared import message.
    ''' </summary>
    Private Sub LaunchImportClientsWindowAction(prop As Object)

        Try
            windowOpener.Import(ImportType.Clients)
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchImportWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch Import links Window "

    Public ReadOnly Property LaunchImportLinksWindowCommand As IPermissionCommand
        Get
            Return _launchImportLinksWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Opens the import window for links. Errors are logged under the shared import message.
    ''' </summary>
    Private Sub LaunchImportLinksWindowAction(prop As Object)


        Try
            windowOpener.Import(ImportType.Links)
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchImportWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch Import Xml Expansion Window "

    Public ReadOnly Property LaunchImportXmlExpansionWindowCommand As IPermissionCommand
        Get
            Return _launchImportXmlExpansionWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Opens the import window for XML expansions. Errors are logged under the shared import
    ''' message.
    ''' </summary>
    Private Sub LaunchImportXmlExpansionWindowAction(prop As Object)


        Try
            windowOpener.Import(ImportType.XmlExpansion)
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchImportWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch Solution Center Window "

    Public ReadOnly Property LaunchSolutionCenterWindowCommand As IPermissionCommand
        Get
            Return _launchSolutionCenterWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' No argument is passed to windowOpener. Unlike the import launchers, the log text names this
    ''' action.
    ''' </summary>
    Private Sub LaunchSolutionCenterWindowAction(prop As Object)

        Try
            windowOpener.SolutionCenter()
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchSolutionCenterWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch Plugin Manager Window "

    Public ReadOnly Property LaunchPluginManagerWindowCommand As IPermissionCommand
        Get
            Return _launchPluginManagerWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Opens the plugin manager through windowOpener. Exceptions are logged, not rethrown.
    ''' </summary>
    Private Sub LaunchPluginManagerWindowAction(prop As Object)

        Try
            windowOpener.PluginManager()
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchPluginManagerWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch Users Window "

    Public ReadOnly Property LaunchUsersWindowCommand As IPermissionCommand
        Get
            Return _launchUsersWindowCommand
        End Get
    End Property

    Private Sub LaunchUsersWindowAction(prop As Object)


        Try
            windowOpener.ShowNotImplementedDialog()
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchUsersWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch System Contacts Window "

    Public ReadOnly Property LaunchSystemContactsCommand As IPermissionCommand
        Get
            Return _launchSystemContacts
        End Get
    End Property

    ''' <summary>
    ''' This is the only launcher that passes view-model state to windowOpener: the _restDal
    ''' instance it holds.
    ''' </summary>
    Private Sub LaunchSystemContactsAction(prop As Object)


        Try
            windowOpener.SystemContactsGridControl(_restDal)
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchSystemContactsAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch Language Pack Editor Window "

    Public ReadOnly Property LaunchLanguagePackEditorWindowCommand As IPermissionCommand
        Get
            Return _launchLanguagePackEditorWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Opens the language pack editor. Any exception from windowOpener ends up only in the event
    ''' log.
    ''' </summary>
    Private Sub LaunchLanguagePackEditorWindowAction(prop As Object)


        Try
            windowOpener.LanguagePackEditor()
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchLanguagePackEditorWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch SQL Prompt Window "

    Public ReadOnly Property LaunchSQLPromptWindowCommand As IPermissionCommand
        Get
            Return _launchSQLPromptWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Opens the SQL prompt window. Errors are logged with this action's own name.
    ''' </summary>
    Private Sub LaunchSQLPromptWindowAction(prop As Object)

        Try
            windowOpener.SQLPrompt()
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchSQLPromptWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Launch User Class Manager Window "

    Public ReadOnly Property LaunchUserClassManagerWindowCommand As IPermissionCommand
        Get
            Return _launchUserClassManagerWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Opens the user class manager. Errors are logged with this action's own name.
    ''' </summary>
    Private Sub LaunchUserClassManagerWindowAction(prop As Object)
        Try
            windowOpener.UserClassManager()
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchUserClassManagerWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub

#End Region

#Region " Launch Console Window "

    Public ReadOnly Property LaunchConsoleWindowCommand As IPermissionCommand
        Get
            Return _launchConsoleWindowCommand
        End Get
    End Property

    ''' <summary>
    ''' Console is called with Nothing as its only argument.
    ''' </summary>
    Private Sub LaunchConsoleWindowAction(prop As Object)

        Try
            windowOpener.Console(Nothing)
        Catch ex As Exception
            g_Logger.LogEvent("Error in LaunchConsoleWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub

#End Region

#Region " Misc "

    ''' <summary>
    ''' Turns the explorer objects into FavoriteCategoryItem records in their original order and
    ''' saves them with one _dal call. If an exception is thrown before that call, nothing is saved,
    ''' and the error is only logged, so closing goes on. Example: for [X, a Links object whose
    ''' AdditionalData is "abc"], the saved items are (X.Guid, "") and (LinksGuid, "abc").
    ''' </summary>
    Private Sub SaveUserFavorites(userId As Int32, favorites As List(Of ICategoryExplorerObject))
        Dim favoriteItems As List(Of FavoriteCategoryItem)
        Try
            favoriteItems = New List(Of FavoriteCategoryItem)
            For Each fav As ICategoryExplorerObject In favorites
                ' If() evaluates only the branch it selects, so AdditionalData is read only for
                ' the Links and LegacyPlugins guids. Other objects may have Nothing there without
                ' failing. For those two guids, a Nothing AdditionalData throws on ToString and
                ' stops the whole save.
                favoriteItems.Add(New FavoriteCategoryItem(fav.Guid, If(fav.Guid = LinksGuid OrElse fav.Guid = LegacyPluginsGuid, fav.AdditionalData.ToString(), "")))
            Next
            _dal.SaveUserFavorites(userId, favoriteItems)
        Catch ex As Exception
            ' This logs through the class's LogEvent rather than g_Logger, and the exception is
            ' swallowed.
            LogEvent($"Error saving user favorites: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Whatever _dal returns is passed straight through. Only the failure path is sure to give a
    ''' non-Nothing list.
    ''' </summary>
    Private Function GetUserFavorites(userId As Int32) As List(Of FavoriteCategoryItem)
        Try
            Return _dal.GetUserFavorites(userId)
        Catch ex As Exception
            LogEvent($"Error getting user favorites: {ex.Message}")
            ' On error a new empty list is returned, so the caller sees "no favourites" instead of
            ' an exception.
            Return New List(Of FavoriteCategoryItem)
        End Try
    End Function
#End Region

#Region " Launch Empty Message Command "

    ''' <summary>
    ''' Unlike the launchers, this has no Try, so an exception from the dialog goes up to whatever
    ''' ran the command.
    ''' </summary>
    Private Sub LaunchNotImplementedMessageAction(prop As Object)
        windowOpener.ShowNotImplementedDialog()
    End Sub

#End Region

#Region " Check If Legacy windows Enabled "
    Public Function IsLegacyWindowsEnabled() As Boolean
        Try
            Return True
        Catch ex As Exception
            g_Logger.LogEvent("Error in IsLegacyWindowsEnabled for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            Return False
        End Try
    End Function
#End Region

#Region " PerformClosing "
    ''' <summary>
    ''' Saves favourites for the user in g_Permissions.User. Errors inside SaveUserFavorites are
    ''' caught there, but a missing user or category throws from this method itself.
    ''' </summary>
    Public Sub PerformClosing()
        Dim favoritesCategory As ICategory

        ' The favourites category must already be in _masterCategoryCollection; if TryGetValue
        ' misses, favoritesCategory stays Nothing and the next line throws.
        _masterCategoryCollection.TryGetValue(MireVia.ControlCenter.Classes.Constants.FavoritesCategoryGuid, favoritesCategory)
        ' ToList hands SaveUserFavorites a separate list, so changes to Children made later don't
        ' change what is being saved.
        SaveUserFavorites(g_Permissions.User.UserID, favoritesCategory.Children.ToList)
    End Sub
#End Region

End Class

End Namespace
