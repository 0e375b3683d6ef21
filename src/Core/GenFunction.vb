Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The page's shared helpers: the sign-in check, the error log and scripts for the browser.
    ''' </summary>
    Public Class GenFunction
        ''' <summary>
        ''' Sends a request that has no signed-in session (no HoCode or UserCode) to the sign-in
        ''' page of the setting SignInUrl, which returns to the page asked for.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("HoCode") Is Nothing OrElse context.Session("UserCode") Is Nothing Then
                context.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("SignInUrl")) &
                                          "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>
        ''' Appends the message, the two notes when given, and the exception to the day's log file
        ''' in the folder of the setting LogFolder.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal note1 As String, ByVal note2 As String)
            Dim folder As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFolder"))
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "Log_" & Date.Today.ToString("yyyyMMdd") & ".txt"),
                               Date.Now.ToString("yyyy-MM-dd HH:mm:ss ") & message & " " & note1 & " " & note2 & Environment.NewLine &
                               ex.ToString() & Environment.NewLine)
        End Sub

        ''' <summary>
        ''' Has the script run in the browser once the page, or a partial (UpdatePanel) update of
        ''' it, has loaded.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, addScriptTags)
        End Sub
    End Class
End Namespace
