''' <summary>
''' Checks that an unhandled error from the home page's third click is mailed once to the
''' administrator and listed on the Error Manager page until Clear empties that list. The test calls
''' TakeMails first to discard mail left by earlier tests that share the same site.
''' </summary>
<Collection("Site")> Public Class ErrorManagerTests

    Private ReadOnly site As Site

    Public Sub New(ByVal site As Site)
        Me.site = site
    End Sub

    <Fact> Public Sub AnUnhandledErrorIsMailedToTheAdministratorListedAndCleared()
        Using visitor As New HttpClient()
            site.TakeMails()
            Site.ClickThreeTimes(visitor)
            Dim mail As String = Assert.Single(site.TakeMails())
            Assert.Contains("To: <administrator@localhost>", mail)
            Assert.Contains("Its report follows.", mail)
            Assert.Contains("Exception Type: OverflowException", mail)
            Assert.Contains("MyButton_Click", mail)

            Dim manager As HttpResponseMessage = Site.Get(visitor, "ErrorManager/Default.aspx")
            Assert.Contains("The ASP.NET Error Manager is currently installed.", Site.Html(manager))
            Assert.Contains("<br>Exception Type: OverflowException<br>", Site.Html(manager))

            ' Posting EMClear back from the manager page's own response carries that page's hidden
            ' form state, so the page still reports itself installed but lists no exception.
            Dim cleared As HttpResponseMessage = Site.PostBack(visitor, manager, "EMClear", "Clear")
            Assert.Contains("The ASP.NET Error Manager is currently installed.", Site.Html(cleared))
            Assert.DoesNotContain("Exception Type:", Site.Html(cleared))
        End Using
    End Sub

End Class
