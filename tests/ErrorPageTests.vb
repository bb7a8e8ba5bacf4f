''' <summary>
''' Reaches each of three error pages the way the site sends a visitor there, then posts that page's
''' mail form. Each test first drains stored mail with TakeMails and only then posts, so any mail it
''' checks comes from that post.
''' </summary>
<Collection("Site")> Public Class ErrorPageTests

    Private ReadOnly site As Site

    Public Sub New(ByVal site As Site)
        Me.site = site
    End Sub

    ' The visitor reaches each error page as the site sends it there: Default.aspx stands for the home page's third click.
    Private Shared Function Reach(ByVal visitor As HttpClient, ByVal page As String) As HttpResponseMessage
        If page = "Default.aspx" Then Return Site.ClickThreeTimes(visitor)
        Return Site.Get(visitor, page)
    End Function

    <Theory>
    <InlineData("missing.aspx", "Error/NotFound.aspx", "File Not Found Looking For ""/Project05/missing.aspx""")>
    <InlineData("Web.config", "Error/Default.aspx", "Access Denied to Page ""/Project05/Web.config""")>
    <InlineData("Default.aspx", "Error/Problem.aspx", "Internal Server Error In ""/Project05/Default.aspx""")>
    Public Sub SendMailsTheMessageToCustomerService(ByVal requested As String, ByVal errorPage As String, ByVal subject As String)
        Using visitor As New HttpClient()
            Dim page As HttpResponseMessage = Reach(visitor, requested)
            ' The site redirects and puts the requested path under /Project05/ in aspxerrorpath,
            ' so missing.aspx ends on Error/NotFound.aspx?aspxerrorpath=/Project05/missing.aspx.
            Assert.Equal(Site.Url(errorPage & "?aspxerrorpath=/Project05/" & requested), page.RequestMessage.RequestUri.ToString())
            ' The prefilled subject is HTML-encoded in the input's value, so its quotes appear
            ' there as &quot;, while the mail's Subject header must carry it as plain text.
            Assert.Contains("value=""" & WebUtility.HtmlEncode(subject) & """", Site.Html(page))
            site.TakeMails()

            Dim sent As HttpResponseMessage = Site.PostBack(visitor, page, "SendButton", "Send", "EMailFrom", "visitor@example.com", "EMailMessage", "The page went wrong.")
            Assert.Contains("id=""SuccessNotice""", Site.Html(sent))
            ' After sending, the response has a Refresh header that returns the visitor to the
            ' home page after 10 seconds.
            Assert.Equal("10;URL=/Project05/Default.aspx", sent.Headers.GetValues("Refresh").Single())
            Dim mail As String = Assert.Single(site.TakeMails())
            Assert.Contains("To: <customerservice@localhost>", mail)
            Assert.Contains("From: <visitor@example.com>", mail)
            Assert.Contains("Subject: " & subject, mail)
            Assert.Contains("The page went wrong.", mail)
        End Using
    End Sub

    <Fact> Public Sub ASendWithoutAnAddressShowsTheSummaryAndMailsNothing()
        Using visitor As New HttpClient()
            Dim page As HttpResponseMessage = Reach(visitor, "missing.aspx")
            site.TakeMails()
            Dim sent As HttpResponseMessage = Site.PostBack(visitor, page, "SendButton", "Send", "EMailFrom", "", "EMailMessage", "The page went wrong.")
            ' Line feeds become spaces because the pattern's dot matches no line feed by default,
            ' and the summary's id and its message may lie on different lines.
            Assert.Matches("id=""Summary""[^>]*>.*Please enter your e-mail address.", Site.Html(sent).Replace(vbLf, " "))
            Assert.Empty(site.TakeMails())
        End Using
    End Sub

    <Theory>
    <InlineData("missing.aspx")>
    <InlineData("Web.config")>
    <InlineData("Default.aspx")>
    Public Sub AnAddressWithALineBreakArrivesAsOneFromLine(ByVal requested As String)
        Using visitor As New HttpClient()
            Dim page As HttpResponseMessage = Reach(visitor, requested)
            site.TakeMails()
            ' The From value holds a CRLF followed by a Bcc header, tried on each of the three
            ' error pages.
            Site.PostBack(visitor, page, "SendButton", "Send", "EMailFrom", "visitor@example.com" & vbCrLf & "Bcc: spy@example.com", "EMailMessage", "The page went wrong.")
            Dim mail As String = Assert.Single(site.TakeMails())
            ' The header block is the text before the first two line feeds in a row, and splitting
            ' it on line feed gives each header its own entry.
            Dim headers() As String = mail.Substring(0, mail.IndexOf(vbLf & vbLf)).Split(vbLf)
            ' Exactly one From line and no Bcc line show that the line break in the address
            ' started no header of its own.
            Assert.Single(headers, Function(header) header.StartsWith("From:"))
            Assert.DoesNotContain(headers, Function(header) header.StartsWith("Bcc:"))
        End Using
    End Sub

End Class
