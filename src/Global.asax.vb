' The site's application class; log4net reads its settings from web.config.
<Assembly: log4net.Config.XmlConfigurator()>

Namespace ASP
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
