Imports System.Windows

Namespace ControlCenter.Classes
Public NotInheritable Class ToolTipUtilities
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Sets the max Show Duration value to int.MaxValue so they never automatically close
    ''' </summary>
    ''' 
    Public Shared Sub RegisterToolTipDuration()
        ' Overriding on DependencyObject changes the default for every element. OverrideMetadata
        ' throws if repeated, so call this once.
        System.Windows.Controls.ToolTipService.ShowDurationProperty.OverrideMetadata(GetType(DependencyObject),
            New FrameworkPropertyMetadata(Integer.MaxValue))
    End Sub


    ''' <summary>
    ''' Sets the Initial Show Delay to 500ms instead of 1000ms 
    ''' </summary>
    ''' 
    Public Shared Sub RegisterToolTipShowDelay()
        ' The delay is in milliseconds. Like the duration override, this can only run once.
        System.Windows.Controls.ToolTipService.InitialShowDelayProperty.OverrideMetadata(GetType(DependencyObject),
            New FrameworkPropertyMetadata(500))
    End Sub

End Class
End Namespace
