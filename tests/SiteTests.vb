''' <summary>
''' Drives the running site over HTTP as a browser does: each click posts back the page's hidden
''' fields with __EVENTTARGET set to the control's ID, and one client per test keeps the session
''' cookie.
''' </summary>
Public Class SiteTests
    ''' <summary>
    ''' The site is reached on the loopback address at the port in the PORT environment variable, or
    ''' 8080 when it is unset. xUnit builds a new instance for each test, so no two tests share
    ''' cookies.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {
        .BaseAddress = New Uri("http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/")}

    Private Function Open() As String
        ' The test blocks on the GET to stay synchronous, and the returned HTML seeds the first
        ' click's hidden fields.
        Return client.GetStringAsync("DateEntry.aspx").Result
    End Function

    Private Function Click(page As String, target As String, Optional argument As String = "", Optional fields As Dictionary(Of String, String) = Nothing) As String
        Dim form As New Dictionary(Of String, String)
        ' The pattern only matches hidden inputs whose attributes come in the order type, name,
        ' id, value. Values are HTML-decoded so the posted state equals what the page held.
        For Each m As Match In Regex.Matches(page, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""")
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' This overwrites the empty event fields the page rendered as hidden inputs.
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = argument
        If fields IsNot Nothing Then
            For Each field In fields
                ' Supplied fields go in last, so they replace any hidden value with the same name.
                form(field.Key) = field.Value
            Next
        End If
        ' The action is read from the current page, so each click posts back to whichever page was
        ' last returned.
        Dim action = Regex.Match(page, "<form method=""post"" action=""([^""]*)""").Groups(1).Value
        Dim response = client.PostAsync(action, New FormUrlEncodedContent(form)).Result
        ' A non-success status throws here and fails the test, rather than handing back an error
        ' page.
        Return response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
    End Function

    Private Function Summarize(page As String, evt As String, attend1 As String, attend2 As String, attend3 As String) As String
        Return Click(page, "lbtnSummarize", "", New Dictionary(Of String, String) From {
            {"txtEvent", evt}, {"txtAttend1", attend1}, {"txtAttend2", attend2}, {"txtAttend3", attend3}})
    End Function

    Private Function SummaryOf(page As String) As String
        ' The lazy match stops at the first closing span. The text stays HTML-encoded, which is
        ' why the expected strings contain &amp; and &quot;.
        Dim summary = Regex.Match(page, "<span id=""lblSummary"">(.*?)</span>")
        Assert.True(summary.Success, "Counter.aspx shows no summary")
        Return summary.Groups(1).Value
    End Function

    <Fact>
    Public Sub SummarizeShowsTheDayTheEventAndThreeNames()
        ' The calendar's postback argument for a day is its number of days after 1 January 2000.
        Dim day = New Date(Today.Year, Today.Month, 15)
        Dim page = Click(Open(), "calCurrent", (day - New Date(2000, 1, 1)).Days.ToString())
        Assert.Equal("On " & day.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) &
                     " you are scheduled at the Tea &amp; &quot;Cake&quot; and will be joined by Ann, Bob, and Cy.",
                     SummaryOf(Summarize(page, "Tea & ""Cake""", "Ann", "Bob", "Cy")))
    End Sub

    <Theory>
    <InlineData("Ann", "Bob", "", " and will be joined by Ann and Bob")>
    <InlineData("Ann", "", "Cy", " and will be joined by Ann")>
    <InlineData("", "Bob", "", "")>
    Public Sub OnlyALeadingRunOfFilledBoxesCounts(attend1 As String, attend2 As String, attend3 As String, joined As String)
        ' The case "Ann", "", "Cy" ends at the blank box, so Cy is dropped. A blank first box
        ' drops the joined clause entirely.
        Assert.EndsWith(" you are scheduled at the Meeting" & joined & ".", SummaryOf(Summarize(Open(), "Meeting", attend1, attend2, attend3)))
    End Sub

    <Theory>
    <InlineData("", "Ann", "Enter an event.")>
    <InlineData("Meeting", "1Ann", "A name begins with a letter.")>
    Public Sub SummarizeChecksTheEntryOnTheServer(evt As String, attend1 As String, message As String)
        Dim page = Summarize(Open(), evt, attend1, "", "")
        ' With no summary label, the page shows that the server refused the entry.
        Assert.DoesNotContain("lblSummary", page)
        Assert.Contains(message, page)
    End Sub

    <Fact>
    Public Sub NewEntryShowsTheEmptyFormAndTheNextEntryReadsOnlyItsNames()
        ' Here lbtnNew is clicked on a page whose posted state still carries the Picnic entry.
        Dim page = Click(Summarize(Open(), "Picnic", "Ann", "Bob", "Cy"), "lbtnNew")
        Assert.Contains("id=""lbtnSummarize""", page)
        ' Four text inputs with no value attribute show the form came back empty.
        Assert.Equal(4, Regex.Matches(page, "<input type=""text"" name=""txt\w+"" id=""txt\w+"" />").Count)
        Assert.EndsWith(" you are scheduled at the Dinner and will be joined by Zed.", SummaryOf(Summarize(page, "Dinner", "Zed", "", "")))
    End Sub
End Class
