''' <summary>
''' Serves the page for the tests as a user starts it: the start command, on its own ports, with a
''' database file of its own made from the shipped schema and data.sql.
''' </summary>
Public Class PageHost
    Implements IDisposable

    ''' <summary>
    ''' The start command's FastCGI server gets Port + 1 (18081), and BrowserTests drives its
    ''' browser through 18090.
    ''' </summary>
    Public Const Port As Integer = 18080
    ''' <summary>
    ''' Four levels up from the test assembly's folder, this is the folder that holds src, tests and
    ''' the start command.
    ''' </summary>
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public Shared ReadOnly PageUrl As String = "http://127.0.0.1:" & Port & "/LabResult/ResultEntryBillwiseHome.aspx"
    ''' <summary>
    ''' A new folder for each host, holding its own database; Dispose deletes it.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "labtests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _start As Process

    Public Sub New()
        Directory.CreateDirectory(_folder)
        Dim database As String = Path.Combine(_folder, "tests.db")
        ' The schema runs before data.sql because the data needs its tables. With -bail, sqlite3
        ' stops at the first error and exits non-zero, which makes Run throw.
        For Each script As String In {Path.Combine(Root, "src", "App_Data", "schema.sql"), Path.Combine(Root, "tests", "data.sql")}
            Run("sqlite3", "-bail " & database & " "".read " & script & """")
        Next
        Dim info As New ProcessStartInfo(Path.Combine(Root, "start")) With {.UseShellExecute = False}
        info.EnvironmentVariables("PORT") = Port.ToString()
        info.EnvironmentVariables("FCGI_PORT") = (Port + 1).ToString()
        ' DataAccess expands %LAB_DB% in the LabDb connection string, so this points the page at
        ' this host's database file.
        info.EnvironmentVariables("LAB_DB") = database
        _start = Process.Start(info)
        Dim deadline As Date = Date.Now.AddMinutes(3)
        Do
            Threading.Thread.Sleep(1000)
            Try
                Using client As New HttpClient()
                    If client.GetAsync(PageUrl).Result.IsSuccessStatusCode Then Exit Do
                End Using
            Catch ex As AggregateException
            End Try
        Loop Until _start.HasExited OrElse Date.Now > deadline
        If _start.HasExited OrElse Date.Now > deadline Then
            ' Dispose stops the start command and deletes the folder before the failure is thrown.
            Dispose()
            Throw New InvalidOperationException("The start command did not serve the page.")
        End If
    End Sub

    ''' <summary>
    ''' Waits for the command and throws when its exit code is non-zero.
    ''' </summary>
    Public Shared Sub Run(ByVal command As String, ByVal arguments As String)
        Using process As Process = Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False})
            process.WaitForExit()
            If process.ExitCode <> 0 Then Throw New InvalidOperationException(command & " " & arguments & " failed")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' TERM, not Kill: the start command then stops the two servers that it started.
        If Not _start.HasExited Then
            Run("kill", "-TERM " & _start.Id)
            _start.WaitForExit()
        End If
        ' Runs only once the start command has exited.
        Directory.Delete(_folder, True)
    End Sub
End Class

''' <summary>
''' xUnit builds one PageHost for all classes in the "page" collection before the first of their
''' tests and disposes it after the last, and it does not run that collection's tests in parallel.
''' </summary>
<CollectionDefinition("page")>
Public Class PageCollection
    Implements ICollectionFixture(Of PageHost)
End Class

''' <summary>
''' A browser's session with the page: its cookie, sign-in and the page methods.
''' </summary>
Public Class PageClient
    ''' <summary>
    ''' The cookie container keeps the page's session cookie between calls. Because redirects are
    ''' not followed, tests see the 302 answers themselves.
    ''' </summary>
    Public ReadOnly Http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False})

    Public Function SignIn(ByVal hoCode As String, Optional ByVal pageQuery As String = "") As String
        Dim answer As HttpResponseMessage = Http.GetAsync("http://127.0.0.1:" & PageHost.Port & "/SignIn.aspx?HoCode=" & hoCode &
                                                          "&UserCode=U1&UserName=Tester&ReturnUrl=" & Uri.EscapeDataString(PageHost.PageUrl & pageQuery)).Result
        Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
        Return GetPage(pageQuery)
    End Function

    Public Function GetPage(Optional ByVal pageQuery As String = "") As String
        Dim answer As HttpResponseMessage = Http.GetAsync(PageHost.PageUrl & pageQuery).Result
        Assert.Equal(HttpStatusCode.OK, answer.StatusCode)
        Return answer.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>
    ''' Calls a page method as the page's script does and returns its answer.
    ''' </summary>
    Public Function CallMethod(ByVal name As String, ByVal paramData As Object) As String
        Dim json As New JavaScriptSerializer()
        ' The member name paramData is inferred, so Params("Type", "DOCTOR") is sent as
        ' {"paramData":{"Type":"DOCTOR"}}. The page method's answer comes back wrapped in "d".
        Dim body As New StringContent(json.Serialize(New With {paramData}), Encoding.UTF8, "application/json")
        Dim answer As HttpResponseMessage = Http.PostAsync(PageHost.PageUrl & "/" & name, body).Result
        Return json.Deserialize(Of Dictionary(Of String, String))(answer.Content.ReadAsStringAsync().Result)("d")
    End Function
End Class
