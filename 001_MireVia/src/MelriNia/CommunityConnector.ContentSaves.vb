Imports System.Web.Services
Imports System.ComponentModel
Imports ValvaRelComputerCommands
Imports EvvaLin.Data
Imports EvvaLin.Extensions
Imports ValvaRelBase
Imports MySql.Data.MySqlClient
Imports EvvaLin.Properties.Resources
Imports EvvaLin.ExceptionHandling

Namespace MelriNia

    Partial Public Class CommunityConnector
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' One event serves every async call of this operation on this instance, so a handler that
        ''' starts several calls must tell them apart by e.UserState; the arguments carry only
        ''' Error, Cancelled and UserState, because the operation returns no value.
        ''' </summary>
        Public Event ClearCommunityProbeCollectionTemplatesAndRulesCompleted As ClearCommunityProbeCollectionTemplatesAndRulesCompletedEventHandler

        ''' <summary>
        ''' Only the overload that takes a state object appears for this operation, so callers must
        ''' pass userState themselves; Nothing is accepted, but then completions of overlapping
        ''' calls cannot be told apart.
        ''' </summary>
        Public Overloads Sub ClearCommunityProbeCollectionTemplatesAndRulesAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' The callback delegate is created on the first async call and kept in a field, so
            ' later calls reuse the same instance instead of allocating a new delegate each time.
            If (Me.ClearCommunityProbeCollectionTemplatesAndRulesOperationCompleted Is Nothing) Then
                Me.ClearCommunityProbeCollectionTemplatesAndRulesOperationCompleted = AddressOf Me.OnClearCommunityProbeCollectionTemplatesAndRulesOperationCompleted
            End If
            ' InvokeAsync returns at once; the request is sent in the background and the cached
            ' callback runs on the SynchronizationContext captured here, so a call from a UI
            ' thread reports completion back on that UI thread. The name string must match the
            ' proxy method that carries this operation's SOAP attribute, or the base class cannot
            ' build the message.
            Me.InvokeAsync("ClearCommunityProbeCollectionTemplatesAndRules", New Object() {loginKey, culture}, Me.ClearCommunityProbeCollectionTemplatesAndRulesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The base class calls this with an InvokeCompletedEventArgs once the call finishes, fails
        ''' or is cancelled; it never throws the service's error here, it passes it on in Error.
        ''' </summary>
        Private Sub OnClearCommunityProbeCollectionTemplatesAndRulesOperationCompleted(ByVal arg As Object)
            ' The hidden field behind the event is Nothing when no handler is attached, so the
            ' check skips the cast and the allocation of event arguments when nobody listens.
            If (Not (Me.ClearCommunityProbeCollectionTemplatesAndRulesCompletedEvent) Is Nothing) Then
                ' The cast cannot fail here, because InvokeAsync always hands its callback an
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A fault from the service or the network arrives as Error rather than as a thrown
                ' exception, and Cancelled is True after CancelAsync with this call's userState,
                ' so subscribers must check both before treating the call as a success.
                RaiseEvent ClearCommunityProbeCollectionTemplatesAndRulesCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' Literal use with the Wrapped style makes each parameter a child element, named after the
        ''' parameter, inside one wrapper element for the operation, so renaming a parameter here
        ''' changes the XML the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityProbeCollectionTemplate", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub SaveCommunityProbeCollectionTemplate(ByVal loginKey As String, ByVal culture As String,
                ByVal guid As String, ByVal deviceguid As String, ByVal templatename As String, ByVal levelstop As Integer, ByVal issublevel As Integer, ByVal customtable As String, ByVal indexes As String, ByVal retrievalmethod As Integer, ByVal targets As Integer)

            ' Blocks until the service replies; the value Invoke returns is not read, so the
            ' caller learns only of success or, by exception, of failure (a SoapException for a
            ' SOAP fault, a WebException for transport errors). The array holds 11 values,
            ' loginKey at index 0 through targets at index 10, and levelstop, issublevel,
            ' retrievalmethod and targets go over the wire as integers rather than flags.
            Me.Invoke("SaveCommunityProbeCollectionTemplate", New Object() {loginKey, culture, guid, deviceguid, templatename, levelstop, issublevel, customtable, indexes, retrievalmethod, targets})
        End Sub

        ''' <summary>
        ''' Raised once for each finished SaveCommunityProbeCollectionTemplateAsync call, whichever
        ''' overload started it.
        ''' </summary>
        Public Event SaveCommunityProbeCollectionTemplateCompleted As SaveCommunityProbeCollectionTemplateCompletedEventHandler

        Public Overloads Sub SaveCommunityProbeCollectionTemplateAsync(ByVal loginKey As String, ByVal culture As String,
                ByVal guid As String, ByVal deviceguid As String, ByVal templatename As String, ByVal levelstop As Integer, ByVal issublevel As Integer, ByVal customtable As String, ByVal indexes As String, ByVal retrievalmethod As Integer, ByVal targets As Integer)
            ' Forwards to the full overload with Nothing as userState, which leaves completions of
            ' overlapping calls indistinguishable to event handlers.
            Me.SaveCommunityProbeCollectionTemplateAsync(loginKey, culture, guid, deviceguid, templatename, levelstop, issublevel, customtable, indexes, retrievalmethod, targets, Nothing)
        End Sub

        ''' <summary>
        ''' Takes the same 11 values as the blocking call, plus a userState that is returned
        ''' untouched in the completion event and can be passed to CancelAsync to cancel this one
        ''' call.
        ''' </summary>
        Public Overloads Sub SaveCommunityProbeCollectionTemplateAsync(ByVal loginKey As String, ByVal culture As String,
                ByVal guid As String, ByVal deviceguid As String, ByVal templatename As String, ByVal levelstop As Integer, ByVal issublevel As Integer, ByVal customtable As String, ByVal indexes As String, ByVal retrievalmethod As Integer, ByVal targets As Integer,
                                                          ByVal userState As Object)
            If (Me.SaveCommunityProbeCollectionTemplateOperationCompleted Is Nothing) Then
                Me.SaveCommunityProbeCollectionTemplateOperationCompleted = AddressOf Me.OnSaveCommunityProbeCollectionTemplateOperationCompleted
            End If
            ' The value list must stay identical in order to the one in
            ' SaveCommunityProbeCollectionTemplate; if the two drift apart, the async path would
            ' send values under the wrong element names.
            Me.InvokeAsync("SaveCommunityProbeCollectionTemplate", New Object() {loginKey, culture, guid, deviceguid, templatename, levelstop, issublevel, customtable, indexes, retrievalmethod, targets}, Me.SaveCommunityProbeCollectionTemplateOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Same conversion as the other completion handlers: the base-class arguments are reduced
        ''' to Error, Cancelled and UserState before the template event is raised.
        ''' </summary>
        Private Sub OnSaveCommunityProbeCollectionTemplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCommunityProbeCollectionTemplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveCommunityProbeCollectionTemplateCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' Sends one rule as 15 flat values instead of a structure, so the service sees getName,
        ''' getCode and arg1 to arg4 as separate elements and any empty argument still goes out as
        ''' its own element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityProbeCollectionRule", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
         Public Sub SaveCommunityProbeCollectionRule(ByVal loginKey As String, ByVal culture As String, ByVal ruleNum As Integer, ByVal getName As String, ByVal getCode As Integer, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal checkinterval As Integer,
                                                    ByVal historyinterval As Integer, ByVal isactive As Integer, ByVal parseas As Integer, ByVal parsesupport As String, ByVal snmpversion As Integer)
            ' Order traced: loginKey, culture, ruleNum take positions 0 to 2, arg1 to arg4
            ' positions 5 to 8, and snmpversion is last at position 14; inserting a parameter
            ' means updating this array and both async overloads in step.
            Me.Invoke("SaveCommunityProbeCollectionRule", New Object() {loginKey, culture, ruleNum, getName, getCode, arg1, arg2, arg3, arg4, checkinterval, historyinterval, isactive, parseas, parsesupport, snmpversion})
        End Sub

        Public Event SaveCommunityProbeCollectionRuleCompleted As SaveCommunityProbeCollectionRuleCompletedEventHandler

        ''' <summary>
        ''' Async form without state; it reaches the service only through the overload below.
        ''' </summary>
        Public Overloads Sub SaveCommunityProbeCollectionRuleAsync(ByVal loginKey As String, ByVal culture As String, ByVal ruleNum As Integer, ByVal getName As String, ByVal getCode As Integer, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal checkinterval As Integer,
                                                    ByVal historyinterval As Integer, ByVal isactive As Integer, ByVal parseas As Integer, ByVal parsesupport As String, ByVal snmpversion As Integer)
            Me.SaveCommunityProbeCollectionRuleAsync(loginKey, culture, ruleNum, getName, getCode, arg1, arg2, arg3, arg4, checkinterval, historyinterval, isactive, parseas, parsesupport, snmpversion, Nothing)
        End Sub

        ''' <summary>
        ''' userState is appended after the 15 rule values and is not sent to the service; it exists
        ''' only for matching the completion event and for CancelAsync.
        ''' </summary>
        Public Overloads Sub SaveCommunityProbeCollectionRuleAsync(ByVal loginKey As String, ByVal culture As String, ByVal ruleNum As Integer, ByVal getName As String, ByVal getCode As Integer, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal checkinterval As Integer,
                                                    ByVal historyinterval As Integer, ByVal isactive As Integer, ByVal parseas As Integer, ByVal parsesupport As String, ByVal snmpversion As Integer,
                                                          ByVal userState As Object)
            If (Me.SaveCommunityProbeCollectionRuleOperationCompleted Is Nothing) Then
                Me.SaveCommunityProbeCollectionRuleOperationCompleted = AddressOf Me.OnSaveCommunityProbeCollectionRuleOperationCompleted
            End If
            ' Started in the background like the other async calls; a failure here does not throw
            ' to the caller but shows up later in the event's Error.
            Me.InvokeAsync("SaveCommunityProbeCollectionRule", New Object() {loginKey, culture, ruleNum, getName, getCode, arg1, arg2, arg3, arg4, checkinterval, historyinterval, isactive, parseas, parsesupport, snmpversion}, Me.SaveCommunityProbeCollectionRuleOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises SaveCommunityRuleCompleted only when a handler is attached, with the same three
        ''' fields as every other handler in this class.
        ''' </summary>
        Private Sub OnSaveCommunityProbeCollectionRuleOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCommunityProbeCollectionRuleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveCommunityProbeCollectionRuleCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' folderid is sent as a plain integer alongside the report name; no check of either value
        ''' happens on the client side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityReport", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
         Public Sub SaveCommunityReport(ByVal loginKey As String, ByVal culture As String, ByVal name As String, ByVal folderid As Integer)
            ' Four values in parameter order: loginKey, culture, name, folderid.
            Me.Invoke("SaveCommunityReport", New Object() {loginKey, culture, name, folderid})
        End Sub

        Public Event SaveCommunityReportCompleted As SaveCommunityReportCompletedEventHandler

        Public Overloads Sub SaveCommunityReportAsync(ByVal loginKey As String, ByVal culture As String, ByVal name As String, ByVal folderid As Integer)
            Me.SaveCommunityReportAsync(loginKey, culture, name, folderid, Nothing)
        End Sub

        ''' <summary>
        ''' The only difference from the overload above is the caller-supplied userState, which
        ''' comes back in the event unchanged.
        ''' </summary>
        Public Overloads Sub SaveCommunityReportAsync(ByVal loginKey As String, ByVal culture As String, ByVal name As String, ByVal folderid As Integer,
                ByVal userState As Object)
            If (Me.SaveCommunityReportOperationCompleted Is Nothing) Then
                Me.SaveCommunityReportOperationCompleted = AddressOf Me.OnSaveCommunityReportOperationCompleted
            End If
            ' The callback field is checked and filled just above, so it is never Nothing at this
            ' point.
            Me.InvokeAsync("SaveCommunityReport", New Object() {loginKey, culture, name, folderid}, Me.SaveCommunityReportOperationCompleted, userState)
        End Sub

        Private Sub OnSaveCommunityReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCommunityReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveCommunityReportCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' reportTemplateTypeGUID is a System.Guid, so it is serialized in its standard text form,
        ''' unlike the string GUIDs other operations in this class take, and the service must expect
        ''' that form.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/AddUpdateReportTemplateType", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
         Public Sub AddUpdateReportTemplateType(ByVal loginKey As String, ByVal culture As String, ByVal reportTemplateTypeID As Integer, ByVal reportTemplateType As String, ByVal reportTemplateTypeGUID As System.Guid, ByVal itemVersion As Integer)
            ' One call both adds and updates; this client sends reportTemplateTypeID and
            ' itemVersion as given and leaves the choice between adding and updating to the
            ' service.
            Me.Invoke("AddUpdateReportTemplateType", New Object() {loginKey, culture, reportTemplateTypeID, reportTemplateType, reportTemplateTypeGUID, itemVersion})
        End Sub

        Public Event AddUpdateReportTemplateTypeCompleted As AddUpdateReportTemplateTypeCompletedEventHandler

        ''' <summary>
        ''' Passes Nothing as userState to the full overload.
        ''' </summary>
        Public Overloads Sub AddUpdateReportTemplateTypeAsync(ByVal loginKey As String, ByVal culture As String, ByVal reportTemplateTypeID As Integer, ByVal reportTemplateType As String, ByVal reportTemplateTypeGUID As System.Guid, ByVal itemVersion As Integer)
            Me.AddUpdateReportTemplateTypeAsync(loginKey, culture, reportTemplateTypeID, reportTemplateType, reportTemplateTypeGUID, itemVersion, Nothing)
        End Sub

        Public Overloads Sub AddUpdateReportTemplateTypeAsync(ByVal loginKey As String, ByVal culture As String,
                ByVal reportTemplateTypeID As Integer, ByVal reportTemplateType As String, ByVal reportTemplateTypeGUID As System.Guid, ByVal itemVersion As Integer,
                                                          ByVal userState As Object)
            If (Me.AddUpdateReportTemplateTypeOperationCompleted Is Nothing) Then
                Me.AddUpdateReportTemplateTypeOperationCompleted = AddressOf Me.OnAddUpdateReportTemplateTypeOperationCompleted
            End If
            ' Six values, in the same order as the blocking call: loginKey, culture, ID, type
            ' name, GUID, itemVersion.
            Me.InvokeAsync("AddUpdateReportTemplateType", New Object() {loginKey, culture, reportTemplateTypeID, reportTemplateType, reportTemplateTypeGUID, itemVersion}, Me.AddUpdateReportTemplateTypeOperationCompleted, userState)
        End Sub

        Private Sub OnAddUpdateReportTemplateTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddUpdateReportTemplateTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddUpdateReportTemplateTypeCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' scriptData is a whole DataSet, which the XML serializer writes with its schema and
        ''' contents, so the request grows with the number of tables and rows it holds.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityScript", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
         Public Sub SaveCommunityScript(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal scriptData As System.Data.DataSet)
            ' The DataSet is serialized when the call is made, so changes the caller makes to it
            ' after Invoke returns are not sent.
            Me.Invoke("SaveCommunityScript", New Object() {loginKey, culture, guid, scriptData})
        End Sub

        Public Event SaveCommunityScriptCompleted As SaveCommunityScriptCompletedEventHandler

        ''' <summary>
        ''' Async form without state for sending a script DataSet.
        ''' </summary>
        Public Overloads Sub SaveCommunityScriptAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal scriptData As System.Data.DataSet)
            Me.SaveCommunityScriptAsync(loginKey, culture, guid, scriptData, Nothing)
        End Sub

        Public Overloads Sub SaveCommunityScriptAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal scriptData As System.Data.DataSet,
                                                          ByVal userState As Object)
            If (Me.SaveCommunityScriptOperationCompleted Is Nothing) Then
                Me.SaveCommunityScriptOperationCompleted = AddressOf Me.OnSaveCommunityScriptOperationCompleted
            End If
            ' The DataSet is only read when the request is built on the background path, so the
            ' caller should not change it until the completion event has fired.
            Me.InvokeAsync("SaveCommunityScript", New Object() {loginKey, culture, guid, scriptData}, Me.SaveCommunityScriptOperationCompleted, userState)
        End Sub

        Private Sub OnSaveCommunityScriptOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCommunityScriptCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveCommunityScriptCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' Generic update: the target table, key column and column list all come from the caller as
        ''' strings, and columnNames and columnValues travel as two separate arrays, so their
        ''' pairing rests on the service matching them by position.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/UpdateCommunitySimpleItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
         Public Sub UpdateCommunitySimpleItem(ByVal loginKey As String, ByVal culture As String, ByVal idColumn As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object)
            ' The client does not check that columnNames and columnValues have the same length;
            ' for example, two names with three values are sent as they are. Each entry of
            ' columnValues is written with its runtime XML type, so each value must be of a type
            ' the XML serializer knows, or building the request fails before anything is sent.
            Me.Invoke("UpdateCommunitySimpleItem", New Object() {loginKey, culture, idColumn, tableName, secondaryIDValue, columnNames, columnValues})
        End Sub

        ''' <summary>
        ''' Forwards to the full overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateCommunitySimpleItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal idColumn As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object)
            Me.UpdateCommunitySimpleItemAsync(loginKey, culture, idColumn, tableName, secondaryIDValue, columnNames, columnValues, Nothing)
        End Sub

        Public Overloads Sub UpdateCommunitySimpleItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal idColumn As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object, ByVal userState As Object)
            If (Me.UpdateCommunitySimpleItemOperationCompleted Is Nothing) Then
                Me.UpdateCommunitySimpleItemOperationCompleted = AddressOf Me.OnUpdateCommunitySimpleItemOperationCompleted
            End If
            ' Seven values in the order of the blocking call, the two arrays last.
            Me.InvokeAsync("UpdateCommunitySimpleItem", New Object() {loginKey, culture, idColumn, tableName, secondaryIDValue, columnNames, columnValues}, Me.UpdateCommunitySimpleItemOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises UpdateCommunitySimpleItemCompleted when a handler is attached; the result carries
        ''' no data from the service.
        ''' </summary>
        Private Sub OnUpdateCommunitySimpleItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateCommunitySimpleItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateCommunitySimpleItemCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' Same request as UpdateCommunitySimpleItem with guidColumn and guid appended, so the
        ''' service receives a second key it can use to find the row.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/UpdateCommunitySimpleItemAttemptByGuid", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
         Public Sub UpdateCommunitySimpleItemAttemptByGuid(ByVal loginKey As String, ByVal culture As String, ByVal idColumn As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object, ByVal guidColumn As String, ByVal guid As String)
            ' Nine values: the seven of the plain update in the same order, then guidColumn at
            ' index 7 and guid at index 8; keeping the shared prefix aligned lets both operations
            ' keep the same element order.
            Me.Invoke("UpdateCommunitySimpleItemAttemptByGuid", New Object() {loginKey, culture, idColumn, tableName, secondaryIDValue, columnNames, columnValues, guidColumn, guid})
        End Sub

        Public Overloads Sub UpdateCommunitySimpleItemAttemptByGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal idColumn As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object, ByVal guidColumn As String, ByVal guid As String)
            Me.UpdateCommunitySimpleItemAttemptByGuidAsync(loginKey, culture, idColumn, tableName, secondaryIDValue, columnNames, columnValues, guidColumn, guid, Nothing)
        End Sub

        ''' <summary>
        ''' userState follows the nine request values and is not sent to the service.
        ''' </summary>
        Public Overloads Sub UpdateCommunitySimpleItemAttemptByGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal idColumn As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object, ByVal guidColumn As String, ByVal guid As String, ByVal userState As Object)
            If (Me.UpdateCommunitySimpleItemAttemptByGuidOperationCompleted Is Nothing) Then
                Me.UpdateCommunitySimpleItemAttemptByGuidOperationCompleted = AddressOf Me.OnUpdateCommunitySimpleItemAttemptByGuidOperationCompleted
            End If
            ' Runs in the background; errors such as an unknown table come back as Error in the
            ' completion event, not as exceptions here.
            Me.InvokeAsync("UpdateCommunitySimpleItemAttemptByGuid", New Object() {loginKey, culture, idColumn, tableName, secondaryIDValue, columnNames, columnValues, guidColumn, guid}, Me.UpdateCommunitySimpleItemAttemptByGuidOperationCompleted, userState)
        End Sub

        Private Sub OnUpdateCommunitySimpleItemAttemptByGuidOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateCommunitySimpleItemAttemptByGuidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateCommunitySimpleItemAttemptByGuidCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' Insert form of the simple-item operations: it has no idColumn because no existing row is
        ''' looked up, and the request carries only the table, secondaryIDValue and the two column
        ''' arrays.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/AddCommunitySimpleItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
         Public Sub AddCommunitySimpleItem(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object)
            ' Six values; compared with the update call the idColumn slot is absent, so tableName
            ' moves to index 2.
            Me.Invoke("AddCommunitySimpleItem", New Object() {loginKey, culture, tableName, secondaryIDValue, columnNames, columnValues})
        End Sub

        Public Overloads Sub AddCommunitySimpleItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object)
            Me.AddCommunitySimpleItemAsync(loginKey, culture, tableName, secondaryIDValue, columnNames, columnValues, Nothing)
        End Sub

        ''' <summary>
        ''' Same values as the blocking call plus userState for the completion event.
        ''' </summary>
        Public Overloads Sub AddCommunitySimpleItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal secondaryIDValue As String, ByVal columnNames() As String, ByVal columnValues() As Object, ByVal userState As Object)
            If (Me.AddCommunitySimpleItemOperationCompleted Is Nothing) Then
                Me.AddCommunitySimpleItemOperationCompleted = AddressOf Me.OnAddCommunitySimpleItemOperationCompleted
            End If
            ' Uses its own callback field and event, so adds and updates started at the same time
            ' report through different events.
            Me.InvokeAsync("AddCommunitySimpleItem", New Object() {loginKey, culture, tableName, secondaryIDValue, columnNames, columnValues}, Me.AddCommunitySimpleItemOperationCompleted, userState)
        End Sub

        Private Sub OnAddCommunitySimpleItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddCommunitySimpleItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddCommunitySimpleItemCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
#Region " Category Connectors "
        ''' <summary>
        ''' Sends the parent category by its GUID string and the icon as an integer; the service
        ''' decides where the new category goes, and this call gets back no new ID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/AddCategory", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub AddCategory(ByVal loginKey As String, ByVal culture As String, ByVal categoryName As String, ByVal parentGuid As String, ByVal iconID As Integer)
            ' Five values in parameter order, iconID last.
            Me.Invoke("AddCategory", New Object() {loginKey, culture, categoryName, parentGuid, iconID})
        End Sub

        Public Overloads Sub AddCategoryAsync(ByVal loginKey As String, ByVal culture As String, ByVal categoryName As String, ByVal parentGuid As String, ByVal iconID As Integer)
            Me.AddCategoryAsync(loginKey, culture, categoryName, parentGuid, iconID, Nothing)
        End Sub

        ''' <summary>
        ''' userState comes back untouched in AddCategoryCompleted and can be passed to CancelAsync
        ''' to stop only this call.
        ''' </summary>
        Public Overloads Sub AddCategoryAsync(ByVal loginKey As String, ByVal culture As String, ByVal categoryName As String, ByVal parentGuid As String, ByVal iconID As Integer, ByVal userState As Object)
            If (Me.AddCategoryOperationCompleted Is Nothing) Then
                Me.AddCategoryOperationCompleted = AddressOf Me.OnAddCategoryOperationCompleted
            End If
            Me.InvokeAsync("AddCategory", New Object() {loginKey, culture, categoryName, parentGuid, iconID}, Me.AddCategoryOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Same conversion as the other handlers, raising AddCategoryCompleted.
        ''' </summary>
        Private Sub OnAddCategoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddCategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddCategoryCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' solutionItemVersion is a Long, so it goes over the wire as a 64-bit integer, while
        ''' itemVersion in AddUpdateReportTemplateType is a 32-bit Integer; the service contract
        ''' must use the matching widths.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/ClearCategoriesFromSolution", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub ClearCategoriesFromSolution(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long)
            ' Removes every category link of one solution in a single request; the client sends
            ' only the solution GUID and its version.
            Me.Invoke("ClearCategoriesFromSolution", New Object() {loginKey, culture, solutionGuid, solutionItemVersion})
        End Sub

        Public Overloads Sub ClearCategoriesFromSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long)
            Me.ClearCategoriesFromSolutionAsync(loginKey, culture, solutionGuid, solutionItemVersion, Nothing)
        End Sub

        ''' <summary>
        ''' Async form with state; without a state object, overlapping clears could not be told
        ''' apart in the completion event.
        ''' </summary>
        Public Overloads Sub ClearCategoriesFromSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long, ByVal userState As Object)
            If (Me.ClearCategoriesFromSolutionOperationCompleted Is Nothing) Then
                Me.ClearCategoriesFromSolutionOperationCompleted = AddressOf Me.OnClearCategoriesFromSolutionOperationCompleted
            End If
            Me.InvokeAsync("ClearCategoriesFromSolution", New Object() {loginKey, culture, solutionGuid, solutionItemVersion}, Me.ClearCategoriesFromSolutionOperationCompleted, userState)
        End Sub

        Private Sub OnClearCategoriesFromSolutionOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClearCategoriesFromSolutionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClearCategoriesFromSolutionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        ''' <summary>
        ''' Single-category form of ClearCategoriesFromSolution: categoryGuid is added before the
        ''' solution values, so the order is loginKey, culture, categoryGuid, solutionGuid,
        ''' solutionItemVersion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/ClearCategoryFromSolution", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub ClearCategoryFromSolution(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long)
            ' Blocks until the service replies; a fault comes back to the caller as an exception.
            Me.Invoke("ClearCategoryFromSolution", New Object() {loginKey, culture, categoryGuid, solutionGuid, solutionItemVersion})
        End Sub

        Public Overloads Sub ClearCategoryFromSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long)
            Me.ClearCategoryFromSolutionAsync(loginKey, culture, categoryGuid, solutionGuid, solutionItemVersion, Nothing)
        End Sub

        ''' <summary>
        ''' Caches OnClearCategoryFromSolutionOperationCompleted as the callback on first use, the
        ''' same way as every other async overload here.
        ''' </summary>
        Public Overloads Sub ClearCategoryFromSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long, ByVal userState As Object)
            If (Me.ClearCategoryFromSolutionOperationCompleted Is Nothing) Then
                Me.ClearCategoryFromSolutionOperationCompleted = AddressOf Me.OnClearCategoryFromSolutionOperationCompleted
            End If
            ' Five values in the same order as the blocking call, so that both paths produce the
            ' same request.
            Me.InvokeAsync("ClearCategoryFromSolution", New Object() {loginKey, culture, categoryGuid, solutionGuid, solutionItemVersion}, Me.ClearCategoryFromSolutionOperationCompleted, userState)
        End Sub
#End Region

    End Class

End Namespace
