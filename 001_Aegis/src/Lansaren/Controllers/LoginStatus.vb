Namespace Lansaren.Controllers
''' <summary>
''' StartAuthentication is 0, so it is the value of any unassigned LoginStatus.
''' </summary>
Public Enum LoginStatus

    ''' <summary>
    ''' Used only to initialize.
    ''' </summary>
    StartAuthentication

    NotAuthenticated

    Authenticated

    ErrorAuthenticating

End Enum
End Namespace
