Imports MireVia.ControlCenter.Views.GridControls.ColumnViews.Converters
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Interfaces

Namespace ControlCenter.Views.GridControls.ColumnViews
    Public Class AgentFlagsView
        Public Sub New()
            InitializeComponent()
        End Sub
    End Class
    ''' <summary>
    ''' Icon with tooltip for one flag. Enabled is fixed at construction, so a changed flag needs a
    ''' new item from the converter.
    ''' </summary>
    Public Class AgentFlagToolTipItem
        Inherits IxbeDor.Classes.ToolTipIconItem
        Public Sub New(iconValue As Integer, toolTip As String, enabled As Boolean)
            MyBase.New(Guid.Empty, iconValue, toolTip, True)
            _enabled = enabled
        End Sub
        Private _enabled As Boolean
        Public ReadOnly Property Enabled As Boolean
            Get
                Return _enabled
            End Get
        End Property
    End Class
End Namespace
