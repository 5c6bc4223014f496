Imports System.Configuration

''' <summary>
''' The application's shared state: the gateway client and the administrator's API credentials,
''' read from web.config.
''' </summary>
Module _global
    Public service As New service.starlink.gateway
    Public starlink_user As String = ConfigurationManager.AppSettings("starlink_user")
    Public starlink_password As String = ConfigurationManager.AppSettings("starlink_password")

    ''' <summary>True when the request's user is signed in as the administrator (starlink_user).</summary>
    Public Function isAdministrator() As Boolean
        Dim user As System.Security.Principal.IPrincipal = HttpContext.Current.User
        Return user IsNot Nothing AndAlso user.Identity.IsAuthenticated AndAlso user.Identity.Name = starlink_user
    End Function
End Module
