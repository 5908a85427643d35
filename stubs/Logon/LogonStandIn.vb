''' <summary>
''' Stand-in for the site's sign-in service, served at /logon.aspx. Sign-in is not rebuilt: every query-string
''' value except ReturnUrl goes into Session under its own name (UserID among them), then the request is
''' redirected to ReturnUrl.
''' </summary>
Public Class LogonStandIn
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        For Each name As String In context.Request.QueryString.AllKeys
            If name IsNot Nothing AndAlso name <> "ReturnUrl" Then context.Session(name) = context.Request.QueryString(name)
        Next
        context.Response.Redirect(context.Request.QueryString("ReturnUrl"), False)
    End Sub

End Class
