Partial Public Class ucScriptSchedule
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Setter stores the value as given, with no check and no change event.
    ''' </summary>
    Public Property ClientScript() As Boolean
        Get
            Return mClientScript
        End Get
        Set(ByVal value As Boolean)
            mClientScript = value
        End Set
    End Property


    ''' <summary>
    ''' Same plain pass-through; assigning it triggers nothing here, so readers see it only
    ''' afterward.
    ''' </summary>
    Public Property StandAlone() As Boolean
        Get
            Return mStandAlone
        End Get
        Set(ByVal value As Boolean)
            mStandAlone = value
        End Set
    End Property

End Class
