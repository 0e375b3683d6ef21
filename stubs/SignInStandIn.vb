''' <summary>
''' STAND-IN for the hospital's sign-in service, which is not part of this page and is not rebuilt.
''' It checks nothing: it puts the HoCode, UserCode and UserName of its query or form into the
''' session and returns to ReturnUrl, the page that was asked for. With no HoCode or UserCode it
''' shows a form that asks for them. Web.config serves it as ~/SignIn.aspx.
''' </summary>
Public Class SignInStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request As HttpRequest = context.Request
        Dim returnUrl As String = If(request("ReturnUrl"), "LabResult/ResultEntryBillwiseHome.aspx")
        If String.IsNullOrEmpty(request("HoCode")) OrElse String.IsNullOrEmpty(request("UserCode")) Then
            context.Response.Write("<!DOCTYPE html><html><body><h3>Sign-in stand-in</h3><form method=""post"">" &
                                   "Hospital <input name=""HoCode"" /> User <input name=""UserCode"" /> Name <input name=""UserName"" />" &
                                   "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ />" &
                                   "<input type=""submit"" value=""Sign in"" /></form></body></html>")
            Return
        End If
        For Each key As String In {"HoCode", "UserCode", "UserName"}
            context.Session(key) = request(key)
        Next
        context.Response.Redirect(returnUrl, False)
    End Sub
End Class
