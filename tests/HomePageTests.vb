''' <summary>
''' Posts MyButton three times as one visitor, carrying each response's hidden fields into the next
''' post. The text colour turns #604020 and then #C08040, and the third post ends on
''' Error/Problem.aspx with the home page as aspxerrorpath.
''' </summary>
<Collection("Site")> Public Class HomePageTests

    <Fact> Public Sub EachClickShiftsTheColourAndTheThirdEndsOnTheProblemPage()
        Using visitor As New HttpClient()
            Dim page As HttpResponseMessage = Site.Get(visitor, "Default.aspx")
            page = Site.PostBack(visitor, page, "MyButton", "Change colour")
            Assert.Contains("color:#604020", Site.Html(page))
            page = Site.PostBack(visitor, page, "MyButton", "Change colour")
            Assert.Contains("color:#C08040", Site.Html(page))
            page = Site.PostBack(visitor, page, "MyButton", "Change colour")
            Assert.Equal(Site.Url("Error/Problem.aspx?aspxerrorpath=/Project05/Default.aspx"), page.RequestMessage.RequestUri.ToString())
        End Using
    End Sub

End Class
