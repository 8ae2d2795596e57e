Namespace ASP

    ' The site's application class: Global.asax inherits it, and the page's ApplicationInstance is one.
    Public Class GlobalParam
        Inherits HttpApplication
    End Class
End Namespace
