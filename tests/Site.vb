' Runs ./start with a port and a data folder of its own for the tests, and reaches the site as a browser does.
Public Class Site
    Implements IDisposable

    Public Const Port As Integer = 8180
    Private ReadOnly dataDir As String = Path.Combine(Path.GetTempPath(), "project05-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly start As Process

    Public Sub New()
        Dim root As String = AppContext.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "start"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim info As New ProcessStartInfo("bash", Path.Combine(root, "start"))
        info.Environment("PORT") = Port.ToString()
        info.Environment("DATA_DIR") = dataDir
        start = Process.Start(info)

        Dim deadline As Date = Date.Now.AddMinutes(3)
        Using client As New HttpClient()
            Do
                Try
                    If client.GetAsync(Url("Default.aspx")).Result.IsSuccessStatusCode Then Return
                Catch ex As AggregateException
                End Try
                If start.HasExited OrElse Date.Now > deadline Then Throw New TimeoutException("./start did not serve the home page.")
                Threading.Thread.Sleep(1000)
            Loop
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        start.Kill(True)
        start.WaitForExit()
        Directory.Delete(dataDir, True)
    End Sub

    Public Shared Function Url(ByVal page As String) As String
        Return "http://127.0.0.1:" & Port & "/Project05/" & page
    End Function

    Public Shared Function [Get](ByVal visitor As HttpClient, ByVal page As String) As HttpResponseMessage
        Return visitor.GetAsync(Url(page)).Result
    End Function

    Public Shared Function Html(ByVal page As HttpResponseMessage) As String
        Return page.Content.ReadAsStringAsync().Result
    End Function

    ' Posts the page's form back: its hidden fields, then the button and the fields typed in, as name and value pairs.
    Public Shared Function PostBack(ByVal visitor As HttpClient, ByVal page As HttpResponseMessage, ByVal ParamArray fields() As String) As HttpResponseMessage
        Dim form As New Dictionary(Of String, String)
        For Each hidden As Match In Regex.Matches(Html(page), "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            form(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        For i As Integer = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Return visitor.PostAsync(page.RequestMessage.RequestUri, New FormUrlEncodedContent(form)).Result
    End Function

    ' The home page's third click of MyButton overflows, and the visitor ends on the Problem page.
    Public Shared Function ClickThreeTimes(ByVal visitor As HttpClient) As HttpResponseMessage
        Dim page As HttpResponseMessage = [Get](visitor, "Default.aspx")
        For click As Integer = 1 To 3
            page = PostBack(visitor, page, "MyButton", "Change colour")
        Next
        Return page
    End Function

    ' Takes each message that the mail stand-in has stored since the last call.
    Public Function TakeMails() As List(Of String)
        Dim mails As New List(Of String)
        Dim folder As String = Path.Combine(dataDir, "mail", "new")
        If Directory.Exists(folder) Then
            For Each message As String In Directory.GetFiles(folder)
                mails.Add(File.ReadAllText(message))
                File.Delete(message)
            Next
        End If
        Return mails
    End Function

End Class

<CollectionDefinition("Site")> Public Class SiteCollection
    Implements ICollectionFixture(Of Site)
End Class
