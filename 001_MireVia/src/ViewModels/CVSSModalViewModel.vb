' Shows the CVSS vulnerability records for one item in a modal grid and lets the user open the
' selected CVE's NVD detail page or reload the list. The constructor's isThirdParty flag decides
' the query used for the life of the instance: third-party rows are matched on LTProductKey
' against the hotfix ID, and Microsoft rows on both KB ID and OS. Each record is copied into a
' CvssGridListItem in CVSSInfoCollection. The two visibility flags tell the view which set of
' columns applies. CloseAction must be assigned by the view before any command runs, because
' Cancel and OpenNVD both invoke it.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports IxbeDor
Imports MireVia.PatchManagerModels

Namespace ViewModels
Public Class CVSSModalViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' A fresh unit of work is created from this factory for every load, so the constructor and
    ''' each refresh get their own unit of work.
    ''' </summary>
    Private _unitOfWorkFactory As IUnitOfWorkFactory
    Private _hotfixID As String
    Private _kbID As String
    Private _os As String
    Private _isThirdParty As Boolean
    ''' <summary>
    ''' Keeps the query built in the constructor; RefreshDataAction builds its own query and does
    ''' not update this field or the third-party one.
    ''' </summary>
    Private _patchCVSSInfo As IQueryable(Of PatchCVSSInfo)
    Private _thirdPartyCvssInfo As IQueryable(Of ThirdPartyCvssInfo)

    Private _description As String
    Public Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            SetProperty(_description, value, "Description")
        End Set
    End Property

    Public Property CloseAction() As Action

    Private _microsoftVisibility As Boolean
    Public Property MicrosoftVisibility() As Boolean
        Get
            Return _microsoftVisibility
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_microsoftVisibility, value, "MicrosoftVisibility")
        End Set
    End Property

    Private _thirdPartyVisibility As Boolean
    Public Property ThirdPartyVisibility() As Boolean
        Get
            Return _thirdPartyVisibility
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_thirdPartyVisibility, value, "ThirdPartyVisibility")
        End Set
    End Property

    Private _CVSSInfoCollection As ObservableCollection(Of CvssGridListItem)
    Public Property CVSSInfoCollection() As ObservableCollection(Of CvssGridListItem)
        Get
            Return _CVSSInfoCollection
        End Get
        Set(ByVal value As ObservableCollection(Of CvssGridListItem))
            SetProperty(_CVSSInfoCollection, value, "CVSSInfoCollection")
        End Set
    End Property

    ''' <summary>
    ''' The grid's current row; OpenNVDAction reads its CVEID.
    ''' </summary>
    Private _selectedCVSSInfo As CvssGridListItem
    Public Property SelectedCVSSInfo() As CvssGridListItem
        Get
            Return _selectedCVSSInfo
        End Get
        Set(ByVal value As CvssGridListItem)
            ' Description is copied before the selection change is raised, so the text is already
            ' current when the view reacts to SelectedCVSSInfo; a null selection leaves the last
            ' description showing.
            If value IsNot Nothing Then
                Description = value.Description
            End If
            SetProperty(_selectedCVSSInfo, value, "SelectedCVSSInfo")
        End Set
    End Property

    Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, hotfixID As String, kbid As String, os As String, isThirdParty As Boolean)

        _unitOfWorkFactory = UnitOfWorkFactory
        _hotfixID = hotfixID
        _os = os
        _kbID = kbid
        _isThirdParty = isThirdParty

        CVSSInfoCollection = New ObservableCollection(Of CvssGridListItem)
        ' Third-party rows carry a version range (StartVersion/EndVersion) but no bulletin, KB, OS
        ' or severity, so only those fields are copied and the Microsoft columns are hidden.
        If isThirdParty Then
            MicrosoftVisibility = False
            ThirdPartyVisibility = True

            _thirdPartyCvssInfo = GetUnitOfWork().ThirdPartyCvssInfos.GetAll().Where(Function(x) x.LTProductKey = _hotfixID)

            For Each tpci In _thirdPartyCvssInfo
                Dim gridListItem As New CvssGridListItem()
                gridListItem.StartVersion = tpci.StartVersion
                gridListItem.EndVersion = tpci.EndVersion
                gridListItem.CVEID = tpci.CVEID
                gridListItem.CVSSScore = tpci.CVSSScore
                gridListItem.Description = tpci.Description
                gridListItem.LastUpdate = tpci.LastUpdate
                gridListItem.PublishDate = tpci.PublishDate
                CVSSInfoCollection.Add(gridListItem)
            Next
        Else
            MicrosoftVisibility = True
            ThirdPartyVisibility = False

            ' Both KbID and OS must match, so the same KB on another OS yields no rows here; an
            ' empty match simply leaves the grid empty.
            _patchCVSSInfo = GetUnitOfWork().PatchCVSSInfos.GetAll().Where(Function(x) x.KbID = _kbID And x.OS = _os)

            For Each pci In _patchCVSSInfo
                Dim gridListItem As New CvssGridListItem()
                gridListItem.BulletinID = pci.BulletinID
                gridListItem.CVEID = pci.CVEID
                gridListItem.CVSSScore = pci.CVSSScore
                gridListItem.Description = pci.Description
                gridListItem.KbID = pci.KbID
                gridListItem.LastUpdate = pci.LastUpdate
                gridListItem.OS = pci.OS
                gridListItem.PublishDate = pci.PublishDate
                gridListItem.SeverityText = pci.SeverityText
                CVSSInfoCollection.Add(gridListItem)
            Next
        End If
    End Sub


    Private _cancel As New RelayCommand(AddressOf CancelAction)
    Public ReadOnly Property CancelCommand As ICommand
        Get
            Return _cancel
        End Get
    End Property

    Private Sub CancelAction(prop As Object)
        ' _closeAction is the backing field of the CloseAction auto-property; if the view never
        ' assigned it, this call throws.
        _closeAction.Invoke()
    End Sub

    Private _openNVD As New RelayCommand(AddressOf OpenNVDAction)
    Public ReadOnly Property OpenNVDCommand As ICommand
        Get
            Return _openNVD
        End Get
    End Property

    Private Sub OpenNVDAction(prop As Object)
        ' With no row selected the command does nothing and the modal stays open.
        If SelectedCVSSInfo Is Nothing Then
            Return
        End If
        ' The CVE ID is appended unencoded to the NVD detail URL, and Process.Start hands that URL
        ' to the shell's default handler; the modal then closes.
        System.Diagnostics.Process.Start("https://web.nvd.nist.gov/view/vuln/detail?vulnId=" + SelectedCVSSInfo.CVEID)
        _closeAction.Invoke()
    End Sub

    Private _refreshDataCommand As New RelayCommand(AddressOf RefreshDataAction)
    Public ReadOnly Property RefreshDataCommand As ICommand
        Get
            Return _refreshDataCommand
        End Get
    End Property

    Private Sub RefreshDataAction(prop As Object)
        ' A new collection is assigned, not the old one cleared, so the property setter raises a
        ' change and the grid rebinds to the reloaded rows.
        CVSSInfoCollection = New ObservableCollection(Of CvssGridListItem)

        ' Branches on the flag stored by the constructor and repeats that query, so a refresh
        ' never switches between Microsoft and third-party records.
        If Not _isThirdParty Then
            'if not 3rd party item.....get inner grid list of CVSS Records
            For Each pci In GetUnitOfWork().PatchCVSSInfos.GetAll().Where(Function(x) x.KbID = _kbID And x.OS = _os)
                Dim gridListItem As New CvssGridListItem()
                gridListItem.BulletinID = pci.BulletinID
                gridListItem.CVEID = pci.CVEID
                gridListItem.CVSSScore = pci.CVSSScore
                gridListItem.Description = pci.Description
                gridListItem.KbID = pci.KbID
                gridListItem.LastUpdate = pci.LastUpdate
                gridListItem.OS = pci.OS
                gridListItem.PublishDate = pci.PublishDate
                gridListItem.SeverityText = pci.SeverityText
                CVSSInfoCollection.Add(gridListItem)
            Next
        Else
            For Each tpci In GetUnitOfWork().ThirdPartyCvssInfos.GetAll().Where(Function(x) x.LTProductKey = _hotfixID)
                Dim gridListItem As New CvssGridListItem()
                gridListItem.StartVersion = tpci.StartVersion
                gridListItem.EndVersion = tpci.EndVersion
                gridListItem.CVEID = tpci.CVEID
                gridListItem.CVSSScore = tpci.CVSSScore
                gridListItem.Description = tpci.Description
                gridListItem.LastUpdate = tpci.LastUpdate
                gridListItem.PublishDate = tpci.PublishDate
                CVSSInfoCollection.Add(gridListItem)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns a new unit of work on every call; nothing here keeps or disposes it.
    ''' </summary>
    Private Function GetUnitOfWork() As IUnitOfWork
        Return _unitOfWorkFactory.CreateUnitOfWork()
    End Function

End Class
End Namespace
