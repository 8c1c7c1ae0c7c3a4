' Deletes one contact. It accepts a tree node, a contact model or a one-item sequence of contacts,
' and every accepted input ends in a call to modMainHelper.DeleteContact with a TreeNode.
' CanExecute checks the node's numeric tags, or the model's Id and Client Id, before Execute runs.
' Execute checks the types in the same order and wraps a model in a temporary TreeNode. The right
' to run comes from the contact create/modify/delete permission, and parameters of any other type
' are refused by CanExecute and logged as a warning by Execute.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows.Forms
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes
Imports EvvaLin.Models
Imports MireVia.ControlCenter.ViewModels.Dataviews

Namespace Commands.Contacts
    Partial Public Class ContactDeleteCommand
        Inherits CommandBase

        ''' <summary>
        ''' The data access layer is stored here, and in this file only AuditCompletion uses it.
        ''' </summary>
        Public Sub New(dal As IControlCenterDAL)
            _dal = dal
        End Sub

#Region "Overrides"
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Delete Contact"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ContactDeleteCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' The permission check ignores the parameter, so the result is the same for every
            ' selection.
            Return g_Permissions.SystemAccess(UserPermissions.CreateModifyDeleteContacts)
        End Function

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean

            'Old way needs to be bypassed until removed.
            If TypeOf parameter Is TreeNode Then
                Dim contactNode As TreeNode = DirectCast(parameter, TreeNode)
                ' A node qualifies only when its own Tag and its parent's Tag are numeric and its
                ' Text is not blank, so a top-level node with no parent is refused. For example,
                ' Tag "42", Text "Ann Lee" and parent Tag "7" returns True.
                If contactNode.Tag IsNot Nothing AndAlso IsNumeric(contactNode.Tag) AndAlso
                    contactNode.Text IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(contactNode.Text) AndAlso
                    contactNode.Parent IsNot Nothing AndAlso contactNode.Parent.Tag IsNot Nothing AndAlso
                    IsNumeric(contactNode.Parent.Tag) Then Return True
                Return False

            ElseIf TypeOf parameter Is ContactModel OrElse
                    TypeOf parameter Is Contact Then
                ' Both the view model type and the Contact type are cast to Contact and checked by
                ' CanModelExecute.
                Return CanModelExecute(DirectCast(parameter, Contact))

            ElseIf TypeOf parameter Is IEnumerable(Of Contact) OrElse
                TypeOf parameter Is IEnumerable(Of ContactModel) Then
                Dim contacts As IEnumerable(Of Contact) = DirectCast(parameter, IEnumerable(Of Contact))
                ' Only a selection of exactly one contact can be deleted, so two selected contacts
                ' return False even if both are valid.
                Return contacts.Count = 1 AndAlso CanModelExecute(contacts.First())

            End If
            Return False
        End Function

        ''' <summary>
        ''' The Id must parse to an integer of at least 1, but the Client Id may be 0. So Id "5"
        ''' with Client Id "0" passes, while Id "0" or a contact with no Client fails.
        ''' </summary>
        Private Function CanModelExecute(contactModel As Contact) As Boolean
            Dim i As Integer = 0
            If String.IsNullOrWhiteSpace(contactModel.Id) OrElse
                Not Integer.TryParse(contactModel.Id, i) OrElse
                i < 1 Then Return False
            i = 0
            If contactModel.Client Is Nothing OrElse
                String.IsNullOrWhiteSpace(contactModel.Client.Id) OrElse
                Not Integer.TryParse(contactModel.Client.Id, i) OrElse
                i < 0 Then Return False

            Return True
        End Function

        Public Overrides Sub Execute(parameter As Object)
            ' The branches are checked in the same order as in CanExecute, so each input is
            ' handled by the branch that validated it.
            If TypeOf parameter Is TreeNode Then
                Dim contactNode As TreeNode = DirectCast(parameter, TreeNode)
                'The global function in MainHelper will take care of everything that needs to happen.
                modMainHelper.DeleteContact(contactNode)
                Return
            ElseIf TypeOf parameter Is Contact OrElse
                    TypeOf parameter Is ContactModel Then
                DeleteContact(DirectCast(parameter, Contact))
                Return
            ElseIf TypeOf parameter Is IEnumerable(Of Contact) OrElse
                TypeOf parameter Is IEnumerable(Of ContactModel) Then
                ' Only the first element is deleted, which matches the one-item rule in
                ' CanExecute.
                DeleteContact(DirectCast(parameter, IEnumerable(Of Contact)).First())
                Return
            End If
            ' This is reached for any parameter that matches no branch, including Nothing.
            g_Logger.LogEvent("Unable to perform Delete Contact command. Parameter was of invalid data type.", EventLogEntryType.Warning, 1, False)
        End Sub

        Private Sub DeleteContact(model As Contact)
            ' The helper works on TreeNodes, so the model is wrapped in a new node that belongs to
            ' no tree.
            Dim contactNode As New TreeNode
            contactNode.Tag = model.Id
            ' Missing name parts become empty strings, so a contact with only LastName "Lee" gets
            ' the Text " Lee".
            contactNode.Text = String.Format("{0} {1}", If(model.FirstName Is Nothing, "", model.FirstName),
                                             If(model.LastName Is Nothing, "", model.LastName))
            modMainHelper.DeleteContact(contactNode)
        End Sub


#End Region

#Region "Helper Functions"
        ''' <summary>
        ''' A clientId of 0, the default, is recorded as "System Contact" instead of a number. For
        ''' example, contact 12 "Ann Lee" with no client is audited as "ClientId: System Contact".
        ''' </summary>
        Private Sub AuditCompletion(contactId As Integer, name As String, backupText As String, Optional clientId As Integer = 0)
            _dal.AuditAction(String.Format("Contact delete command accomplished. Name: {0}, ContactId: {1}, ClientId: {2}", name, contactId, If(clientId = 0, "System Contact", clientId.ToString)), 1, contactId, backupText)
        End Sub

#End Region

    End Class
End Namespace
