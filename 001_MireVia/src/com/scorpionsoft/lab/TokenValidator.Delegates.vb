Namespace com.scorpionsoft.lab

    '''<remarks>Raised by TokenValidator when AuthenticateWithCachedCredentialsAsync completes.</remarks>
    Public Delegate Sub AuthenticateWithCachedCredentialsCompletedEventHandler(ByVal sender As Object, ByVal e As AuthenticateWithCachedCredentialsCompletedEventArgs)

    '''<remarks>Raised by TokenValidator when AuthenticateAsync completes.</remarks>
    Public Delegate Sub AuthenticateCompletedEventHandler(ByVal sender As Object, ByVal e As AuthenticateCompletedEventArgs)

    '''<remarks>Raised by TokenValidator when VersionAsync completes.</remarks>
    Public Delegate Sub VersionCompletedEventHandler(ByVal sender As Object, ByVal e As VersionCompletedEventArgs)

    '''<remarks>Raised by TokenValidator when AuthenticateMSCHAP2Async completes.</remarks>
    Public Delegate Sub AuthenticateMSCHAP2CompletedEventHandler(ByVal sender As Object, ByVal e As AuthenticateMSCHAP2CompletedEventArgs)

End Namespace
