' Builds the list of auto startup entries that share one auto definition, narrowed to one
' location's or one client's computers depending on the cross reference type. The constructor only
' stores its arguments, and nothing is queried until AutoStartups is first read. That read opens a
' unit of work for the current user, turns matching rows into view models, filters them and caches
' the result. RefreshCommand clears the cache, so the next read queries again.
Imports System.ComponentModel
Imports System.Windows
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Models
Imports MireVia.BusinessLogic.Permissions
Imports MireVia.ViewModels

Namespace ComputerScreen.Controls
    Partial Public Class CrossReferenceModalViewModel
        Inherits ViewModelBase

        Private _unitOfWorkFactory As IUnitOfWorkFactory
        Private _type As EvvaLinCommon.ManagedEnums.AutoStartupCrossReferenceType

        ''' <summary>
        ''' Every row kept has an AutoDefID equal to this value.
        ''' </summary>
        Private _autoDefId As Integer
        ''' <summary>
        ''' Only the Location and Global filters read this value, matching it against
        ''' Computer.LocationID and Computer.ClientID respectively, and the Computer type ignores
        ''' it.
        ''' </summary>
        Private _id As Integer ' This is clientid for computer or locationid for location
        Private _permissions As IPermissionsFactory
        Private _selection As System.Collections.ObjectModel.ObservableCollection(Of AutoStartupViewModel)

        Private _autoStartups As IList(Of AutoStartupViewModel)


#Region "Ctor"


        ''' <summary>
        ''' Passing Nothing for an Integer gives 0, so a Location or Global list built without an id
        ''' keeps only computers whose location or client id is 0.
        ''' </summary>
        Public Sub New(ByVal unitOfWorkFactory As IUnitOfWorkFactory, permissions As IPermissionsFactory, type As EvvaLinCommon.ManagedEnums.AutoStartupCrossReferenceType, ByVal autoDefId As Integer, Optional id As Integer = Nothing)
            _unitOfWorkFactory = unitOfWorkFactory
            _permissions = permissions
            _type = type
            _autoDefId = autoDefId
            _id = id
        End Sub

#End Region

        Public ReadOnly Property Selection As System.Collections.ObjectModel.ObservableCollection(Of AutoStartupViewModel)
            Get
                Return _selection
            End Get
        End Property

        '''' <summary>
        '''' Required because we're filtering (client/location or column fillter etc) so when set force refresh
        '''' </summary>
        Property AutoStartups As IList(Of AutoStartupViewModel)
            Get
                ' Nothing means the list was never loaded or was cleared by a refresh; any other
                ' value, even an empty list, is returned without a query.
                If _autoStartups Is Nothing Then
                    'get all auto startups that have the autodefid
                    Using uow As IUnitOfWork = _unitOfWorkFactory.CreateUnitOfWork(_permissions.CreatePermissionsForCurrentUser)

                        ' ToList materialises the rows here, so the narrowing below runs in
                        ' memory; Definition, Location, LocationType and RemovalType come from
                        ' each row's AutoDefinition.
                        _autoStartups = (From a In uow.AutoStartups.GetAll
                                      Where a.AutoDefID = _autoDefId
                                      Select New AutoStartupViewModel With {
                                         .AutoDefId = a.AutoDefID,
                                         .AutoStartId = a.AutoStartID,
                                         .ComputerId = a.ComputerID,
                                         .Name = a.Name,
                                         .Definition = a.AutoDefinition.Name,
                                         .FileName = a.Filename,
                                         .LastDate = a.Last_date,
                                         .Location = a.AutoDefinition.Location,
                                         .LocationType = a.AutoDefinition.LType,
                                         .RemovalType = a.AutoDefinition.RemoveMethod,
                                         .Value = a.Value
                                         }).ToList()

                        ' The narrowing branches query Computers, so they must stay inside the
                        ' Using block while the unit of work is open.
                        Select Case _type
                            Case EvvaLinCommon.ManagedEnums.AutoStartupCrossReferenceType.Computer
                                'We're opening this from the computer screen to there's no need to filter down to only computers
                            Case EvvaLinCommon.ManagedEnums.AutoStartupCrossReferenceType.Location
                                'Filter client rows based on location
                                Dim computerIds = (From c In uow.Computers.GetAll() Where c.LocationID = _id Select c.ComputerID).ToList

                                ' For example, if computers 5 and 7 have LocationID equal to _id,
                                ' rows for 5 and 7 are kept and a row with ComputerId 9 is
                                ' dropped.
                                _autoStartups = _autoStartups.Where(Function(a) computerIds.Contains(a.ComputerId)).ToList

                            Case EvvaLinCommon.ManagedEnums.AutoStartupCrossReferenceType.Global
                                'Filter client rows based on global/customer level
                                Dim computerIds = (From c In uow.Computers.GetAll() Where c.ClientID = _id Select c.ComputerID).ToList

                                ' This is the same narrowing as the Location case, but computers
                                ' are chosen by ClientID.
                                _autoStartups = _autoStartups.Where(Function(a) computerIds.Contains(a.ComputerId)).ToList
                            Case Else 'we're opening the cross reference screen from somewhere else (like Definitions)
                        End Select
                    End Using


                End If
                Return _autoStartups
            End Get

            Set(value As IList(Of AutoStartupViewModel))
                ' Assigning Nothing here is how a refresh clears the cache, and the getter
                ' rebuilds the list on its next read.
                SetProperty(_autoStartups, value, "AutoStartups")
            End Set
        End Property

#Region "Commands"

        Public Overloads ReadOnly Property RefreshCommand As System.Windows.Input.ICommand = New RelayCommand(AddressOf RefreshAction)

        Private Overloads Sub RefreshAction(sender As Object)

            ' Force refresh
            AutoStartups = Nothing
        End Sub

#End Region
    End Class

End Namespace
