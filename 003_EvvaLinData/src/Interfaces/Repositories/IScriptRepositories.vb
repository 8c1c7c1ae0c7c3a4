Imports EvvaLin.Data.Models

Namespace Interfaces.Repositories
    ''' <summary>
    ''' The scripts of the Lt_Scripts table; CurrentScriptsRepository adds nothing to the five
    ''' base operations.
    ''' </summary>
    Public Interface ICurrentScriptsRepository
        Inherits IRepository(Of LT_Script)
    End Interface

    ''' <summary>
    ''' Password-reset tokens of contacts, read and written with plain SQL by
    ''' ContactPasswordTokenRepository.
    ''' </summary>
    Public Interface IContactPasswordTokenRepository
        Inherits IRepository(Of ContactPasswordToken)
    End Interface
End Namespace
