Namespace Global.ASP
    ''' <summary>The application class that the designer files' ApplicationInstance casts to.</summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
