Imports System.Runtime.CompilerServices

Namespace ComputerScreen.ValueExtensions
    ''' <summary>
    ''' (Imported project-wide.) The computer screen reads the clock time of its model dates as
    ''' .DateTime, as it would of a DateTimeOffset. The data layer hands these dates over as plain Date values (times of the
    ''' server, without offset), so their clock time is the value itself.
    ''' </summary>
    Module DateExtensions

        <Extension>
        Public Function DateTime(value As Date) As Date
            Return value
        End Function

        ''' <summary>
        ''' A missing date gives Date.MinValue, as GetValueOrDefault does.
        ''' </summary>
        <Extension>
        Public Function DateTime(value As Date?) As Date
            Return value.GetValueOrDefault()
        End Function

    End Module
End Namespace
