Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports MireVia.ComputerScreen.Classes

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel

        ''' <summary>
        ''' The probe's disabled-features flags (ProbeConfig.DisabledFeatures) as last loaded for
        ''' this probe; 0 until loaded.
        ''' </summary>
        Public Property DisabledFeatures As Integer
            Get
                Return If(_disabledFeatures.ContainsKey(ObjectId), _disabledFeatures(ObjectId), 0)
            End Get
            Set(value As Integer)
                UtilityMethods.AddReplace(_disabledFeatures, ObjectId, value)
                NotifyPropertyChanged("DisabledFeatures")
            End Set
        End Property

        ''' <summary>
        ''' The devices the probes of this probe's location found on the network, by address.
        ''' </summary>
        Private Async Function GetFoundNetworkDevices(uow As IUnitOfWork) As Task(Of List(Of FoundDevice))
            Dim locationId As Integer = GeneralComputerInfo.ComputerLocationId
            Return Await uow.FoundDevices.GetAll().Where(Function(f) f.LocationId = locationId).OrderBy(Function(f) f.IpAddress).ToListAsync()
        End Function

    End Class
End Namespace
