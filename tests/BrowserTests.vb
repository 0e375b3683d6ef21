''' <summary>
''' The page's script in headless Chromium, driven through ChromeDriver's WebDriver protocol.
''' </summary>
<Collection("page")>
Public Class BrowserTests
    Implements IDisposable

    ''' <summary>
    ''' Chromedriver is started on port 18090 in the constructor, so that port and this address must
    ''' change together; with no session yet, a POST here creates one.
    ''' </summary>
    Private Const DriverUrl As String = "http://127.0.0.1:18090/session"
    ''' <summary>
    ''' Shared by every test instance, and used only to turn request bodies into JSON and the
    ''' driver's answers back into dictionaries.
    ''' </summary>
    Private Shared ReadOnly Json As New JavaScriptSerializer()
    ''' <summary>
    ''' The two-minute timeout covers slow driver commands such as creating the session and loading
    ''' the page.
    ''' </summary>
    Private Shared ReadOnly Http As New HttpClient() With {.Timeout = TimeSpan.FromMinutes(2)}
    Private ReadOnly _driver As Process
    ''' <summary>
    ''' Stays Nothing until a session is created; Command leaves it out of the address while it is
    ''' Nothing.
    ''' </summary>
    Private ReadOnly _session As String

    Public Sub New()
        ' Each test instance starts its own driver process, which Dispose kills.
        _driver = Process.Start(New ProcessStartInfo("chromedriver", "--port=18090") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The user-data-dir is a new temporary folder for each instance, so every browser starts
        ' with a profile of its own.
        Dim options As New Dictionary(Of String, Object) From {
            {"binary", "/usr/bin/chromium"},
            {"args", {"--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run", "--disable-background-networking",
                      "--disable-component-update", "--disable-sync", "--user-data-dir=" & Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))}}}
        Dim capabilities As New Dictionary(Of String, Object) From {{"browserName", "chrome"}, {"goog:chromeOptions", options}}
        ' The driver may not be listening yet; a refused connection comes out of .Result as an
        ' AggregateException, so this tries up to 20 times, 500 ms apart, which gives it about 10
        ' seconds.
        For attempt As Integer = 1 To 20
            Try
                ' A POST to DriverUrl itself creates the session, and the new session's id comes
                ' back as value.sessionId.
                _session = Command("", New With {.capabilities = New With {.alwaysMatch = capabilities}})("sessionId").ToString()
                Exit For
            Catch ex As AggregateException
                Threading.Thread.Sleep(500)
            End Try
        Next
        Command("/window/rect", New With {.width = 1280, .height = 900})
        Command("/url", New With {.url = "http://127.0.0.1:" & PageHost.Port & "/SignIn.aspx?HoCode=H1&UserCode=U1&UserName=Tester"})
    End Sub

    Private Function Command(ByVal path As String, ByVal body As Object) As Object
        Dim answer As String = Http.PostAsync(DriverUrl & If(_session Is Nothing, "", "/" & _session) & path,
                                              New StringContent(Json.Serialize(body), Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
        Dim value As Object = Json.DeserializeObject(answer)("value")
        Dim failure As Dictionary(Of String, Object) = TryCast(value, Dictionary(Of String, Object))
        If failure IsNot Nothing AndAlso failure.ContainsKey("error") Then Throw New InvalidOperationException(failure("message").ToString())
        Return value
    End Function

    ''' <summary>
    ''' Runs the code synchronously in the page with no arguments and returns whatever the code
    ''' returns.
    ''' </summary>
    Private Function Script(ByVal code As String) As Object
        Return Command("/execute/sync", New With {.script = code, .args = New Object() {}})
    End Function

    Private Sub Click(ByVal css As String)
        Command("/element/" & Find(css) & "/click", New Dictionary(Of String, Object))
    End Sub

    Private Sub Type(ByVal css As String, ByVal text As String)
        ' The anonymous type's member takes the name text, so the body is {"text":"B100"}, which
        ' is the shape the WebDriver send-keys command reads.
        Command("/element/" & Find(css) & "/value", New With {text})
    End Sub

    Private Function Find(ByVal css As String) As String
        ' The element reference is a dictionary with one entry, keyed by the WebDriver element
        ' identifier, so its first value is the element's id.
        Return CType(Command("/element", New With {.using = "css selector", .value = css}), Dictionary(Of String, Object)).Values.First().ToString()
    End Function

    ''' <summary>
    ''' Waits until the script's condition holds, and fails if it does not within 20 seconds.
    ''' </summary>
    Private Sub WaitFor(ByVal condition As String)
        Dim deadline As Date = Date.Now.AddSeconds(20)
        Do
            Try
                ' The !! turns any truthy result into true, so CBool always gets a Boolean.
                If CBool(Script("return !!(" & condition & ");")) Then Return
            Catch ex As InvalidOperationException
                ' The page is being loaded again.
            End Try
            ' Checked after each failed poll, so the test fails once 20 seconds have passed, and
            ' polling goes on every 200 ms until then.
            Assert.True(Date.Now < deadline, "Timed out waiting for " & condition)
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    <Fact>
    Public Sub SearchImageAndProcedureGroupPickerDrawTheBillsTests()
        Type("#txtID", "B100")
        Click("#btnSearchVeri")
        WaitFor("$('#DivContent').text().indexOf('Complete Blood Count') >= 0")
        Assert.Contains("Lipid Profile", Script("return $('#DivContent').text();").ToString())
        Click("#lnkNurseStation")
        ' Clicking ChkAll twice and then only HEM's box should leave HEM as the one group chosen,
        ' as hdnNSCode then shows.
        Click("#ChkAll")
        Click("#ChkAll")
        Click("li[data-Nscode=HEM] input")
        Click("#btnNurseOk")
        WaitFor("$('#DivContent').text().indexOf('Lipid Profile') < 0")
        Assert.Equal("HEM", Script("return $('#hdnNSCode').val();"))
        Assert.Contains("Complete Blood Count", Script("return $('#DivContent').text();").ToString())
        Assert.False(CBool(Script("return $('#divNurseStationSel').is(':visible');")))
    End Sub

    <Fact>
    Public Sub TypingInDoctorListsDoctorsAndAClickFillsTheBoxAndItsCode()
        Click("#imgAdvSearch")
        Click("#txtDoctor")
        Type("#txtDoctor", "ab")
        ' "ab" should match two doctors, and in each entry the typed text is wrapped in a span.
        WaitFor("$('.AjaxList a').length == 2 && $('.AjaxList span').first().text() == 'ab'")
        ' Picks the entry whose link carries the code D1.
        Click(".AjaxList a[href*=D1]")
        WaitFor("$('#hidDocCode').val() == 'D1'")
        Assert.Equal("Abraham Mathew", Script("return $('#txtDoctor').val();"))
        Assert.Equal(0, CInt(Script("return $('.AjaxList').length;")))
    End Sub

    <Fact>
    Public Sub ShowRefreshesThePageAndDrawsTheBillAgain()
        Type("#txtID", "B100")
        Click("#btnshow")
        ' The margin-top check means the page has redrawn after the postback and no longer has its
        ' starting layout.
        WaitFor("$('#DivContent').css('margin-top') != '120px' && $('#DivContent').text().indexOf('Lipid Profile') >= 0")
        ' Reads the browser's log through chromedriver's /se/log command; any entry whose source
        ' is javascript fails the test as a script error.
        Dim log As IEnumerable(Of Object) = CType(Command("/se/log", New With {.type = "browser"}), IEnumerable).Cast(Of Object)()
        Assert.DoesNotContain(log, Function(entry) CType(entry, Dictionary(Of String, Object))("source").ToString() = "javascript")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ends the session before the driver is killed, then waits for the process to exit, so
        ' that the next test's driver can take port 18090.
        Http.DeleteAsync(DriverUrl & "/" & _session).Wait()
        _driver.Kill()
        _driver.WaitForExit()
    End Sub
End Class
