Namespace ComputerScreen.Controls
    Partial Public Class CrossReferenceModalViewModel

        ''' <summary>
        ''' As the computer screen's startup tile opens it: with the screen's own unit-of-work
        ''' factory, which has no auto startups. The startups and computers are read through the
        ''' data layer's factory on the signed-in console's settings, made as frmMain makes it,
        ''' with the current user's permissions.
        ''' </summary>
        Public Sub New(ByVal screenUnitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory, type As EvvaLinCommon.ManagedEnums.AutoStartupCrossReferenceType, ByVal autoDefId As Integer, Optional id As Integer = Nothing)
            Me.New(New EvvaLin.Data.UnitOfWorkFactory(New DataAccessLayer.Logger, New DataAccessLayer.CacheProvider, New EvvaLinConnection.EvvaLinConnectionFactory, CType(objConfig, EvvaLinCommon.IEvvaLinConnectionSettings), Nothing),
                   New BusinessLogic.Permissions.PermissionsFactory(), type, autoDefId, id)
        End Sub

    End Class
End Namespace
