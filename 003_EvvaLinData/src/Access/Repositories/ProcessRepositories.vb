Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models

Namespace Access.Repositories
    ''' <summary>
    ''' The processes the agents reported.
    ''' </summary>
    Public Class ProcessesRepository
        Inherits AccessRepository(Of Process)
        Implements IProcessesRepository

        Friend Sub New(context As AccessDBContext)
            MyBase.New(context)
        End Sub

        Public Function GetProcesses(computerId As Integer) As Task(Of List(Of Process)) Implements IProcessesRepository.GetProcesses
            Return DbSet.Where(Function(p) p.ComputerID = computerId).ToListAsync()
        End Function
    End Class

    ''' <summary>
    ''' The process classifications.
    ''' </summary>
    Public Class ProcessDefinitionsRepository
        Inherits AccessRepository(Of ProcessDefinition)
        Implements IProcessDefinitionsRepository

        Friend Sub New(context As AccessDBContext)
            MyBase.New(context)
        End Sub

        ''' <summary>
        ''' The classifications of the processes running on the computer (those whose process name
        ''' is the name of one of its processes).
        ''' </summary>
        Public Async Function GetProcessDefinitionsForComputer(computerId As Integer) As Task(Of List(Of ProcessDefinition)) Implements IProcessDefinitionsRepository.GetProcessDefinitionsForComputer
            Dim names As List(Of String) = Await Context.Set(Of Process)().Where(Function(p) p.ComputerID = computerId).Select(Function(p) p.Name).Distinct().ToListAsync()
            If names.Count = 0 Then Return New List(Of ProcessDefinition)
            Return Await DbSet.Where(Function(d) names.Contains(d.ProcName)).ToListAsync()
        End Function
    End Class

    ''' <summary>
    ''' The extra field values of the data access, with the lookup of one object's value.
    ''' </summary>
    Public Class ExtraFieldDataRepository
        Inherits AccessRepository(Of Global.EvvaLin.Data.Models.ExtraFieldData)
        Implements Global.EvvaLin.Data.Interfaces.Repositories.IExtraFieldDataRepository

        Friend Sub New(context As AccessDBContext)
            MyBase.New(context)
        End Sub

        ''' <summary>
        ''' The value of the field for the object with this id, or Nothing.
        ''' </summary>
        Public Function GetByIdAndExtraFieldId(id As Integer, extraFieldId As Integer) As Global.EvvaLin.Data.Models.ExtraFieldData Implements Global.EvvaLin.Data.Interfaces.Repositories.IExtraFieldDataRepository.GetByIdAndExtraFieldId
            Return DbSet.SingleOrDefault(Function(efd) efd.ID = id AndAlso efd.ExtraFieldID = extraFieldId)
        End Function

        ''' <summary>
        ''' The object's value of the field, else the field's default (the row with id 0), else Nothing.
        ''' </summary>
        Public Function GetByIdAndExtraFieldIdOrDefault(id As Integer, extraFieldId As Integer) As Global.EvvaLin.Data.Models.ExtraFieldData Implements Global.EvvaLin.Data.Interfaces.Repositories.IExtraFieldDataRepository.GetByIdAndExtraFieldIdOrDefault
            Dim result = GetByIdAndExtraFieldId(id, extraFieldId)
            If result Is Nothing Then result = GetByIdAndExtraFieldId(0, extraFieldId)
            Return result
        End Function
    End Class
End Namespace
