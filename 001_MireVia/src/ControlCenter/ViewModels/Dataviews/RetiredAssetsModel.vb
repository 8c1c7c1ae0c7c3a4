Imports System.ComponentModel
Imports EvvaLin.Models

Namespace ControlCenter.ViewModels.Dataviews
    Public Class RetiredAssetsModel
        Inherits RetiredAsset

        'to pull some of the methods and vars from this class we are making an assumption the "Id" of the RetiredAsset is the same as the "AssetId"
        Private _assetId As Integer

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies fields one by one, so a property added to RetiredAsset stays at its default here
        ''' unless it is listed.
        ''' </summary>
        Public Sub New(model As RetiredAsset)
            AssetDate = model.AssetDate
            AssetTag = model.AssetTag
            Client = model.Client
            Comment = model.Comment
            ComputerId = model.ComputerId
            ComputerName = model.ComputerName
            GatewayIPAddress = model.GatewayIPAddress
            Id = model.Id
            LocalIPAddress = model.LocalIPAddress
            Location = model.Location
            OperatingSystemName = model.OperatingSystemName
            OperatingSystemVersion = model.OperatingSystemVersion
            RetireComment = model.RetireComment
            RetiredDate = model.RetiredDate

            ' AssetId is Id parsed as a whole number; when Id is not numeric, TryParse leaves it
            ' at 0.
            Int32.TryParse(Id, _assetId)
        End Sub

        ''' <summary>
        ''' With globallyShowIds on, a computer "PC01" with Id 42 shows as "PC01 (42)".
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                'NOTE: Disply ID
                Return If(modMain.objConfig.globallyShowIds, $"{ComputerName} ({Id})", ComputerName)
            End Get
        End Property

        Public ReadOnly Property AssetId As Integer
            Get
                Return _assetId
            End Get
        End Property
    End Class
End Namespace
