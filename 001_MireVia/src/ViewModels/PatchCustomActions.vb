Namespace ViewModels
    ''' <summary>
    ''' How a policy's custom schedule is chosen (the stored CustomAction): by dates of the month or
    ''' by days of the week. The install and software policy view models store the same values
    ''' (Dates 0, Days 1).
    ''' </summary>
    Public Enum CustomActions
        Dates = 0
        Days = 1
    End Enum
End Namespace
