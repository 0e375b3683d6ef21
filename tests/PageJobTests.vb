''' <summary>
''' The page's jobs and the rules they rest on, through the page served by the real host.
''' data.sql: hospital H1 goes 3 days back and searches by service number, H2 does not; user U1
''' has the groups BIO and HEM of module LR and MIC of module MB; bill B100 has two tests of
''' Lipid Profile (BIO) and one of Complete Blood Count (HEM, partly refunded).
''' </summary>
<Collection("page")>
Public Class PageJobTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test has a new cookie container and starts
    ''' with no session.
    ''' </summary>
    Private ReadOnly _client As New PageClient()

    ''' <summary>
    ''' Reads the arguments as key, value pairs: Params("BillNo", "B100", "SampNo", "") gives two
    ''' entries. A repeated key keeps its last value, and an odd count throws on the missing value.
    ''' </summary>
    Private Shared Function Params(ByVal ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)
        For index As Integer = 0 To pairs.Length - 1 Step 2
            values(pairs(index)) = pairs(index + 1)
        Next
        Return values
    End Function

    Private Shared Function Element(ByVal html As String, ByVal tag As String, ByVal id As String) As String
        ' The match needs a space before id and ends at the first closing tag of that name, so for
        ' a div it may stop at the end of an inner div.
        Return Regex.Match(html, "<" & tag & "[^>]* id=""" & id & """.*?</" & tag & ">", RegexOptions.Singleline).Value
    End Function

    ''' <summary>
    ''' The fields that a browser posts from the page: inputs but buttons and unchecked boxes,
    ''' each list's selected (or first) option, and text areas.
    ''' </summary>
    Private Shared Function FormAsBrowserPostsIt(ByVal html As String) As List(Of KeyValuePair(Of String, String))
        Dim form As New List(Of KeyValuePair(Of String, String))
        ' Gives "" when the attribute is missing, so an input with no type counts as a field.
        Dim attribute = Function(tag As String, name As String) WebUtility.HtmlDecode(Regex.Match(tag, "\b" & name & "=""([^""]*)""").Groups(1).Value)
        For Each input As Match In Regex.Matches(html, "<input\b[^>]*\bname=[^>]*>")
            Dim type As String = attribute(input.Value, "type")
            ' A checkbox is kept when "checked" appears anywhere in its tag.
            If type <> "button" AndAlso (type <> "checkbox" OrElse input.Value.Contains("checked")) Then
                form.Add(New KeyValuePair(Of String, String)(attribute(input.Value, "name"), attribute(input.Value, "value")))
            End If
        Next
        For Each list As Match In Regex.Matches(html, "(<select\b[^>]*>)(.*?)</select>", RegexOptions.Singleline)
            ' A selected option is found only when selected="selected" is its first attribute;
            ' otherwise the list's first option is used.
            Dim chosen As Match = Regex.Match(list.Groups(2).Value, "<option selected=""selected""[^>]*>")
            Dim optionTag As String = If(chosen.Success, chosen.Value, Regex.Match(list.Groups(2).Value, "<option[^>]*>").Value)
            form.Add(New KeyValuePair(Of String, String)(attribute(list.Groups(1).Value, "name"), attribute(optionTag, "value")))
        Next
        For Each area As Match In Regex.Matches(html, "(<textarea\b[^>]*>)(.*?)</textarea>", RegexOptions.Singleline)
            form.Add(New KeyValuePair(Of String, String)(attribute(area.Groups(1).Value, "name"), WebUtility.HtmlDecode(area.Groups(2).Value)))
        Next
        Return form
    End Function

    <Fact>
    Public Sub SignedInPageLoadFillsDatesHospitalsSearchModesGroupsAndCancelReasons()
        Dim html As String = _client.SignIn("H1")
        Dim day As String = "dd/MM/yyyy"
        ' H1 goes 3 days back, so the from date is today minus 3 in dd/MM/yyyy; because the whole
        ' input tag is compared, any change to its attributes breaks this check.
        Assert.Contains("id=""txtFdate"" type=""text"" title=""Based on bill date"" style=""width: 70px; margin-left: -30px;"" tabindex=""1"" class="""" autocomplete=""off"" value=""" &
                        Date.Today.AddDays(-3).ToString(day, Globalization.CultureInfo.InvariantCulture) & """", html)
        Assert.Contains("value=""" & Date.Today.ToString(day, Globalization.CultureInfo.InvariantCulture) & """", Element(html, "div", "DivResultVerification"))
        Assert.Contains("<option value=""H2"">River Clinic</option>", Element(html, "select", "cmbClinic"))
        Assert.Contains("<option value=""SR"">Service# Wise</option>", Element(html, "select", "cmbWiseSelection"))
        Assert.Contains("<option value=""R1"">Sample Clotted</option>", Element(html, "select", "ddlCancelreason"))
        Assert.Contains("<li data-Nscode=HEM>", html)
        ' The script that the page's string resource carries.
        Assert.Contains("function LoadDocHome()", html)
    End Sub

    <Fact>
    Public Sub RequestWithNoSessionIsSentToSignIn()
        Dim answer As HttpResponseMessage = _client.Http.GetAsync(PageHost.PageUrl).Result
        Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
        ' HttpUtility.UrlEncode writes the slashes as lowercase %2f, so the raw URL
        ' /LabResult/ResultEntryBillwiseHome.aspx becomes
        ' %2fLabResult%2fResultEntryBillwiseHome.aspx.
        Assert.Equal("/SignIn.aspx?ReturnUrl=%2fLabResult%2fResultEntryBillwiseHome.aspx", answer.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub DrawResultListsTheBillsTests()
        _client.SignIn("H1")
        ' With an empty pg_Code, GetTestResult adds no PG_CODE condition, so the tests of both
        ' groups are drawn.
        Dim result As String = _client.CallMethod("DrawResult", Params("pg_Code", "", "BillNo", "B100", "SampNo", ""))
        Assert.Contains("Main Procedure : </span>Lipid Profile", result)
        Assert.Contains("Main Procedure : </span>Complete Blood Count", result)
        Assert.Contains(">Total Cholesterol</td><td >Normal Value</td>", result)
        Assert.DoesNotContain("Other Bill Test", result)
        ' Within a main procedure, tests come in TGN_NO order.
        Assert.True(result.IndexOf(">Triglycerides") < result.IndexOf(">Total Cholesterol"))
    End Sub

    <Theory>
    <InlineData("TEST", "widal", "InsertLabTest('Widal\u0027s Test','P3');")>
    <InlineData("INSURANCE", "star", "InsertInsCompany('Star Health','I1','P');")>
    <InlineData("CUSTOMER", "acme", "InsertCustomer('Acme Corp','C1');")>
    <InlineData("TECHNICIAN", "tom", "InsertTechnicians('Tom Baker','T1','txtTech');")>
    Public Sub LoadAjaxListsWhatMatchesTheTypedText(ByVal type As String, ByVal typed As String, ByVal insert As String)
        _client.SignIn("H1")
        Dim result As String = _client.CallMethod("LoadAjax", Params("Type", type, "sFilter", typed, "ctrl", "txtTech"))
        Assert.Contains(insert, result)
        ' The typed text is shown in a red span inside each entry.
        Assert.Contains("<span style='color:red'>" & typed & "</span>", result)
    End Sub

    <Fact>
    Public Sub ShowPostsBackAndRedrawsThePage()
        ' With static client ids, the AJAX scripts that Mono serves find no update panel around
        ' BtntempLoadHome, so the browser posts the whole form back.
        Dim html As String = _client.SignIn("H1")
        ' The postback target is read from the page's own __doPostBack call, so the client id is
        ' used as the page rendered it.
        Dim target As String = Regex.Match(html, "__doPostBack\('([^']*BtntempLoadHome)'").Groups(1).Value
        Dim form As List(Of KeyValuePair(Of String, String)) = FormAsBrowserPostsIt(html)
        form.RemoveAll(Function(field) field.Key = "__EVENTTARGET")
        form.Add(New KeyValuePair(Of String, String)("__EVENTTARGET", target))
        ' The answer is the redrawn page, carrying the startup scripts that RunScript registers.
        Dim page As String = _client.Http.PostAsync(PageHost.PageUrl, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
        Assert.Contains("LoadDocHome();", page)
        Assert.Contains("setcmbsel();", page)
        Assert.Contains("$('#DivContent').css('margin-top', '3%');", page)
        Assert.Contains("<li data-Nscode=BIO>", page)
    End Sub

    <Fact>
    Public Sub ServiceNumberSearchOnlyWhereTheLabsParameterSaysY()
        Dim html As String = _client.SignIn("H2")
        Assert.Contains("Work# Wise", html)
        Assert.DoesNotContain("Service# Wise", html)
    End Sub

    <Fact>
    Public Sub GroupsAreCheckedFromTheSessionsPgCode()
        ' The first load in module LR keeps BIO and HEM as the session's groups; a later load
        ' lists all of the user's groups and checks only those.
        _client.SignIn("H1", "?Module=LR")
        ' A Module of LR keeps only LR's groups, so MIC, which belongs to module MB, is not
        ' listed.
        Assert.DoesNotContain("data-Nscode=MIC", _client.GetPage("?Module=LR"))
        ' With no Module, IFNULL(@p1, '') is '', so all of the user's groups are listed and only
        ' the session's groups are checked.
        Dim html As String = _client.GetPage()
        Assert.Contains("<li data-Nscode=BIO><a href='#'  class='Active' ><input type='checkbox'  checked='checked'", html)
        Assert.Contains("<li data-Nscode=MIC><a href='#' ><input type='checkbox' ", html)
    End Sub

    <Fact>
    Public Sub DrawResultFiltersSampleAndGroupsAndMarksTheRows()
        _client.SignIn("H1")
        ' GetTestResult skips the empty piece after the trailing comma, so "BIO,HEM," binds two
        ' groups, @p2 and @p3.
        Dim sample As String = _client.CallMethod("DrawResult", Params("pg_Code", "BIO,HEM,", "BillNo", "B100", "SampNo", "S2"))
        Assert.DoesNotContain("Total Cholesterol", sample)
        Assert.DoesNotContain("Complete Blood Count", sample)
        Assert.Contains("<td >Free Form</td>", sample)
        ' The description is cut to its first 50 characters, "Serum Triglycerides Measured By The
        ' Enzymatic Meth", followed by "...", and the full text goes in the title.
        Assert.Contains("<td title='Serum Triglycerides Measured By The Enzymatic Method Today'>Serum Triglycerides Measured By The Enzymatic Meth...</td>", sample)
        Assert.Contains(">Triglycerides<img src='../LabResult/img/OutSideTest.png'", sample)
        ' The apostrophe in the remark is written as &#39; inside the attribute.
        Assert.Contains("data-remark='Sent out, patient&#39;s copy kept'", sample)
        Assert.DoesNotContain("Lipid Profile<img", sample)
        Dim group As String = _client.CallMethod("DrawResult", Params("pg_Code", "HEM,", "BillNo", "B100", "SampNo", ""))
        Assert.DoesNotContain("Lipid Profile", group)
        Assert.Contains("Complete Blood Count<img src='../LabResult/img/PartialRefund.png'", group)
        Assert.Contains("<td title='Haemoglobin'>Haemoglobin</td><td ></td>", group)
    End Sub

    <Fact>
    Public Sub PageMethodsWithNoSessionOrNoMatch()
        ' Before sign-in the cookie carries no session, so both methods answer with their session
        ' messages.
        Assert.Equal("<div>Session Expires</div>", _client.CallMethod("DrawResult", Params("pg_Code", "", "BillNo", "B100", "SampNo", "")))
        Assert.Contains("Session Expired", _client.CallMethod("LoadAjax", Params("Type", "DOCTOR", "sFilter", "ab")))
        _client.SignIn("H1")
        Assert.Contains("No Data Found", _client.CallMethod("LoadAjax", Params("Type", "INSURANCE", "sFilter", "zz")))
        ' B999 has no tests, so DrawResult answers "".
        Assert.Equal("", _client.CallMethod("DrawResult", Params("pg_Code", "", "BillNo", "B999", "SampNo", "")))
    End Sub

    <Fact>
    Public Sub PageMethodFailureIsLoggedAndAnswered()
        _client.SignIn("H1")
        ' The day's file, named as AddToLogFile names it.
        Dim log As String = Path.Combine(PageHost.Root, "src", "Logs", "Log_" & Date.Today.ToString("yyyyMMdd") & ".txt")
        ' The length before the call is kept, so only the text this call appends is checked.
        Dim before As Integer = If(File.Exists(log), File.ReadAllText(log).Length, 0)
        ' No pg_Code: DrawResult fails on reading it.
        Assert.Equal("Failed to load ", _client.CallMethod("DrawResult", Params("BillNo", "B100", "SampNo", "")))
        Assert.Contains("Method : DrawResult , Exception: ", File.ReadAllText(log).Substring(before))
    End Sub

    <Fact>
    Public Sub EmptyWhereFragmentListsAllOfTheHospitalsRowsAndAGivenOneNarrowsThem()
        _client.SignIn("H1")
        ' An empty filter gives an empty condition, so all of H1's doctors come back (D1 and D2)
        ' and D3 does not.
        Dim all As String = _client.CallMethod("LoadAjax", Params("Type", "DOCTOR", "sFilter", ""))
        Assert.Contains("'D1'", all)
        Assert.Contains("'D2'", all)
        Assert.DoesNotContain("'D3'", all)
        Dim some As String = _client.CallMethod("LoadAjax", Params("Type", "DOCTOR", "sFilter", "sab"))
        ' The typed "sab" is shown in red and the rest of the name, "ina Rao", follows it.
        Assert.Contains("<a href=""javascript:InsertDoctor('Sabina Rao','D2');""><span style='color:red'>sab</span>ina Rao</a>", some)
        Assert.DoesNotContain("'D1'", some)
    End Sub
End Class
