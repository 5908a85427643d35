Namespace ASP
''' <summary>
''' The site's application class, which the code-behind's ApplicationInstance property casts to. Mono can't
''' take a precompiled one through a Global.asax file, so it is not registered and only has to exist.
''' </summary>
Public Class global_asax
    Inherits System.Web.HttpApplication
End Class
End Namespace
