Namespace ASP

    ''' <summary>The application class of the site, which the page reaches as ApplicationInstance.</summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class

End Namespace
