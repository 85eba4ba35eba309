Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' The screen's jobs through the running site (scripts/start, at SITE_URL), sent as the browser sends them.
''' </summary>
Public Class SiteTests

    Private Const Page As String = "OP/PatientSchemeChange.aspx"
    ''' <summary>
    ''' Redirects are not followed, so tests can check the 302 and its Location. The cookie
    ''' container keeps the session cookie, so one sign-in holds for the later requests of the same
    ''' test.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False}) With {
        .BaseAddress = New Uri(Environment.GetEnvironmentVariable("SITE_URL"))}

    ''' <summary>
    ''' The sign-in handler puts HoCode H1 into the session and answers 302 to ReturnUrl, so seeing
    ''' Found confirms the session was set.
    ''' </summary>
    Private Async Function SignIn() As Task
        Dim reply As HttpResponseMessage = Await client.PostAsync("SignIn.ashx", New FormUrlEncodedContent(New Dictionary(Of String, String) From {
            {"HoCode", "H1"}, {"ReturnUrl", "/" & Page}}))
        Assert.Equal(HttpStatusCode.Found, reply.StatusCode)
    End Function

    ''' <summary>Clicks the button with the fields' values on the screen that address shows, as a full or an async postback.</summary>
    Private Async Function PostBack(ByVal address As String, ByVal button As String, ByVal isAsync As Boolean, ByVal fields As Dictionary(Of String, String)) As Task(Of String)
        ' The screen is fetched first for __VIEWSTATE and __EVENTVALIDATION, which Web Forms
        ' checks on postback. A field the regex doesn't find is sent as empty.
        Dim screen As String = Await client.GetStringAsync(address)
        For Each hidden As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
            fields(hidden) = Regex.Match(screen, "id=""" & hidden & """ value=""([^""]*)""").Groups(1).Value
        Next
        ' __EVENTTARGET names the button as the postback's source, as the browser's postback
        ' script would.
        fields("__EVENTTARGET") = button
        fields("__EVENTARGUMENT") = ""
        Dim request As New HttpRequestMessage(HttpMethod.Post, address)
        ' The ScriptManager1 field "UpdatePanel1|button", __ASYNCPOST and the X-MicrosoftAjax
        ' header make this a partial postback. The reply is then a delta rather than a whole page,
        ' though it still carries the registered scripts that the tests look for.
        If isAsync Then
            fields("ScriptManager1") = "UpdatePanel1|" & button
            fields("__ASYNCPOST") = "true"
            request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        End If
        request.Content = New FormUrlEncodedContent(fields)
        Dim reply As HttpResponseMessage = Await client.SendAsync(request)
        Assert.Equal(HttpStatusCode.OK, reply.StatusCode)
        Return Await reply.Content.ReadAsStringAsync()
    End Function

    <Fact>
    Public Async Function OpeningTheScreenSendsToSignInThenShowsItWithValidityOnRequest() As Task
        Dim first As HttpResponseMessage = Await client.GetAsync(Page)
        Assert.Equal(HttpStatusCode.Found, first.StatusCode)
        ' Without a session the page redirects to the sign-in handler, and HttpUtility.UrlEncode
        ' writes the slashes of ReturnUrl as lower-case %2f.
        Assert.EndsWith("/SignIn.ashx?ReturnUrl=%2fOP%2fPatientSchemeChange.aspx", first.Headers.Location.ToString())

        Await SignIn()
        Dim screen As String = Await client.GetStringAsync(Page)
        ' The session's hospital code reaches the page's script, showing that the sign-in took
        ' effect.
        Assert.Contains("HCode = 'H1';", screen)
        Assert.Contains("<legend>Patient Details</legend>", screen)
        Assert.Contains("id=""txtPatient""", screen)
        ' Without SetValidity=Y the validity fields are not rendered; the next request shows them.
        Assert.DoesNotContain("id=""txtvalidFrom""", screen)
        ' The page must be rendered to its end, not cut off.
        Assert.EndsWith("</body>" & vbCrLf & "</html>" & vbCrLf, screen)

        screen = Await client.GetStringAsync(Page & "?SetValidity=Y")
        Assert.Contains("Valid From", screen)
        Assert.Contains("id=""txtvalidFrom""", screen)
        Assert.Contains("id=""txtValidTo""", screen)
    End Function

    <Fact>
    Public Async Function GetPatientDetailsGivesTheVisitsOrSaysWhyNot() As Task
        Dim patientNo As String = NewPatient()
        Dim first As Integer = NewVisit(patientNo, Date.Today, "GEN")
        Dim second As Integer = NewVisit(patientNo, Date.Today, "GEN")
        Dim dead As String = NewPatient(dead:=True)
        Await SignIn()
        ' The page method takes JSON with a paramData object and answers with an object under "d",
        ' as ASP.NET AJAX page methods do.
        Dim lookUp = Async Function(typed As String) As Task(Of String)
                         Dim reply As HttpResponseMessage = Await client.PostAsync(Page & "/GetPatientDetails", New StringContent(
                             "{""paramData"":{""patno"":""" & typed & """,""visitdate"":""" & Date.Today.ToString("yyyy-MM-dd") & """,""hocode"":""H1""}}",
                             Text.Encoding.UTF8, "application/json"))
                         Return Await reply.Content.ReadAsStringAsync()
                     End Function

        Dim details As String = Await lookUp(patientNo.ToLowerInvariant())
        Assert.Contains("""patientNo"":""" & patientNo & """", details)
        Assert.Contains("""PatientName"":""Test Patient"",""Address"":""1 Test Street"",""Mobile"":""5550100""", details)
        Assert.Contains("""Scheme"":""General"",""SchemeCode"":""GEN"",""VisitNo"":""" & first & "," & second & """", details)
        ' In the format, \/ is a literal slash, so the expected date is day, month and year joined
        ' by "/" whatever the culture's date separator.
        Assert.Contains("""ValidFrom"":""" & Date.Today.ToString("dd\/MM\/yyyy") & """", details)
        ' An unknown or dead patient gets only a message.
        Assert.Equal("{""d"":{""message"":""Invalid Patient""}}", Await lookUp("NO-SUCH-PATIENT"))
        Assert.Equal("{""d"":{""message"":""Patient expired!.""}}", Await lookUp(dead))
    End Function

    <Fact>
    Public Async Function ChangeSchemePutsTheSchemeOnTheVisitsOrSaysWhatIsMissing() As Task
        Dim patientNo As String = NewPatient()
        Dim visits As String = NewVisit(patientNo, Date.Today, "GEN") & "," & NewVisit(patientNo, Date.Today, "GEN")
        Await SignIn()

        ' hidSchemeCode carries the visits' current scheme and hdnschemecode the new one, and the
        ' validity dates are typed day first.
        Dim reply As String = Await PostBack(Page & "?SetValidity=Y", "btnAddScheme", True, New Dictionary(Of String, String) From {
            {"txtPatient", patientNo}, {"hidSchemeCode", "GEN"}, {"hdnVisitNo", visits}, {"txtScheme", "INS"}, {"hdnschemecode", "INS"},
            {"txtvalidFrom", "01/01/2026"}, {"txtValidTo", "31/12/2026"}})
        Assert.Contains("ShowError('Info','Scheme Changed');", reply)
        Assert.Equal("INS,INS", SchemesOf(patientNo))
        ' The stored end date confirms the day-first reading of txtValidTo.
        Assert.Equal(#12/31/2026#, Sql("SELECT ptd_validto FROM patient_scheme WHERE ptc_ptno = @p0 AND sc_code = 'INS'", patientNo))

        ' Each missing input gets its own warning and nothing is saved, so the visits keep INS
        ' from the first change.
        reply = Await PostBack(Page, "btnAddScheme", True, New Dictionary(Of String, String) From {{"txtPatient", ""}, {"hdnschemecode", "GEN"}})
        Assert.Contains("ShowError('Warning','Enter Patient Number');", reply)
        reply = Await PostBack(Page, "btnAddScheme", True, New Dictionary(Of String, String) From {{"txtPatient", patientNo}, {"hdnschemecode", ""}})
        Assert.Contains("ShowError('Warning','Choose valid scheme');", reply)
        Assert.Equal("INS,INS", SchemesOf(patientNo))
    End Function

    <Fact>
    Public Async Function RemoveSchemeTakesTheSchemeOffTheVisits() As Task
        Dim patientNo As String = NewPatient()
        Dim visits As String = NewVisit(patientNo, Date.Today, "GEN") & "," & NewVisit(patientNo, Date.Today, "GEN")
        Await SignIn()

        ' This is a full postback, without the async fields.
        Dim reply As String = Await PostBack(Page, "btnRemove", False, New Dictionary(Of String, String) From {
            {"txtPatient", patientNo}, {"hidSchemeCode", "GEN"}, {"hdnVisitNo", visits}})
        Assert.Contains("ShowError('Info','Scheme Removed');", reply)
        ' Both listed visits lose their scheme.
        Assert.Equal("-,-", SchemesOf(patientNo))
    End Function

End Class
