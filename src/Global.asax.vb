Namespace ASP
    ''' <summary>
    ''' The site's application class. Global.asax names it, so the application instance is of this type.
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
