' Builds a context-menu tree node whose children live in an observable collection, with fluent
' helpers to add sub-menus and command items. Sub-menu adders return the new child so the caller
' can fill it next, while item adders return this menu so further adds stay on the same level.
' Item adders return Nothing instead when the command cannot execute, so callers should not assume
' a menu comes back. Localized variants use the key as the caption when lookup yields Nothing.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports IxbeDor
Imports IxbeDor.Classes
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.Localization

Namespace Classes.ContextMenuHelper

	Public Class ContextSubMenu
		Inherits ViewModelBase
		Implements IContextSubMenu

		Public Property DisplayText As String Implements IContextMenuBaseItem.DisplayText
		Public Property Tag As Object Implements IContextMenuBaseItem.Tag

		''' <summary>
		''' Observable so bound views see each added child; the property is read-only but the
		''' collection itself stays mutable.
		''' </summary>
		Private _children As New ObservableCollection(Of IContextMenuBaseItem)()

		Public ReadOnly Property Children() As ObservableCollection(Of IContextMenuBaseItem) Implements IContextSubMenu.Children
			Get
				Return _children
			End Get
		End Property

		Public Property Icon As Constants.Icons? Implements IContextMenuBaseItem.Icon

		Public Function AddLocalizedSubMenu(localizationCategory As String, localizationKey As String) As IContextSubMenu Implements IContextSubMenu.AddLocalizedSubMenu
			Dim submenu = CreateLocalizedSubMenu(localizationCategory, localizationKey)
			Me.Children.Add(submenu)
			Return submenu
		End Function

		Public Function AddSubMenu(caption As String) As IContextSubMenu Implements IContextSubMenu.AddSubMenu
			Dim submenu = New ContextSubMenu() With {.DisplayText = caption}
			Me.Children.Add(submenu)
			Return submenu
		End Function

		Public Function AddLocalizedMenuItem(localizationCategory As String, localizationKey As String, command As ICommand, Optional tag As Object = Nothing) As IContextSubMenu Implements IContextSubMenu.AddLocalizedMenuItem
			' The command is checked once, with a Nothing parameter, at build time; a command that
			' cannot run is left out of the menu entirely.
			If Not command.CanExecute(Nothing) Then
				Return Nothing
			End If
			Dim item = New ContextMenuItem() With {.DisplayText = LocalizationService.Instance.GetString(localizationCategory, localizationKey, True), .Command = command, .Tag = tag}

			' Falls back to the raw key so the entry still shows a caption, for example key "Copy"
			' appears as "Copy".
			If (item.DisplayText Is Nothing) Then
				item.DisplayText = localizationKey
			End If
			' Without an explicit tag the item tags itself, so added items never carry a Nothing
			' tag.
			If (item.Tag Is Nothing) Then
				item.Tag = item
			End If
			Me.Children.Add(item)

			' Returns this menu, not the new item, so chained calls keep adding siblings.
			Return Me

		End Function

		Public Function AddMenuItem(caption As String, command As ICommand, Optional tag As Object = Nothing) As IContextSubMenu Implements IContextSubMenu.AddMenuItem
			If Not command.CanExecute(Nothing) Then
				Return Nothing
			End If

			Dim item = New ContextMenuItem() With {.DisplayText = caption, .Command = command, .Tag = tag}

			If (item.Tag Is Nothing) Then
				item.Tag = item
			End If
			Me.Children.Add(item)
			Return Me
		End Function

		Public Sub AppendCollection(items As IEnumerable(Of IContextMenuBaseItem)) Implements IContextSubMenu.AppendCollection
			' Items are appended in order with no duplicate check.
			For Each item In items
				Me.Children.Add(item)
			Next
		End Sub


		''' <summary>
		''' Creates a detached menu that belongs to no parent until someone adds it.
		''' </summary>
		Public Shared Function CreateSubMenu(caption As String) As IContextSubMenu
			Return New ContextSubMenu() With {.DisplayText = caption}
		End Function


		Public Shared Function CreateLocalizedSubMenu(localizationCategory As String, localizationKey As String) As IContextSubMenu
			Dim menu As IContextSubMenu = New ContextSubMenu() With {.DisplayText = LocalizationService.Instance.GetString(localizationCategory, localizationKey, True)}

			If (menu.DisplayText Is Nothing) Then
				menu.DisplayText = localizationKey
			End If
			Return menu
		End Function

	End Class
End Namespace
