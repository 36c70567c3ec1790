' Starts ./serve for all tests, waits until the page answers and stops serve and its servers.
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' Four levels above the test output directory; the serve script and src/App_Data/Security.db
    ''' are resolved from here.
    ''' </summary>
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../.."))
    ''' <summary>
    ''' Redirects are not followed, so tests can inspect the 302 status and its Location header. The
    ''' trailing slash makes relative paths such as resetpassword.aspx resolve under /Obsalia/.
    ''' </summary>
    Public ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {
        .BaseAddress = New Uri("http://127.0.0.1:8080/Obsalia/")}
    ''' <summary>
    ''' Starts as a field initializer, so serve is already running when the constructor begins
    ''' polling.
    ''' </summary>
    Private ReadOnly _serve As Process = Process.Start(Path.Combine(Root, "serve"))

    Public Sub New()
        ' Polls up to 300 times, one second apart, which is about five minutes. Connection
        ' failures surface as AggregateException from .Result and are ignored until the page
        ' answers with a success status.
        For i = 1 To 300
            Try
                If Client.GetAsync("resetpassword.aspx?token=none").Result.IsSuccessStatusCode Then Return
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(1000)
        Next
        Throw New TimeoutException("The site did not answer.")
    End Sub

    ' Adds a locked account whose login name and ticket are a new value, and returns that value.
    Public Function AddAccount() As String
        Dim ticket = Guid.NewGuid().ToString("N")
        ' Values go in the table's column order: login name, password old, question, answer Rex,
        ' locked 1, ticket. Login name and ticket are the same GUID, so Row can look the account
        ' up by the ticket value.
        Sql($"INSERT INTO Users VALUES ('{ticket}', 'old', 'Pet of {ticket}?', 'Rex', 1, '{ticket}')")
        Return ticket
    End Function

    ' Password|IsLockedOut|Ticket of the account.
    Public Function Row(loginName As String) As String
        ' sqlite3 prints columns separated by "|" and shows NULL as empty, so a cleared ticket
        ' yields "new4pass|0|".
        Return Sql($"SELECT Password, IsLockedOut, Ticket FROM Users WHERE LoginName = '{loginName}'")
    End Function

    Private Function Sql(command As String) As String
        Dim start As New ProcessStartInfo("sqlite3") With {.RedirectStandardOutput = True}
        start.ArgumentList.Add(Path.Combine(Root, "src/App_Data/Security.db"))
        start.ArgumentList.Add(command)
        Using p = Process.Start(start)
            ' Output is read to the end before WaitForExit so a full pipe cannot block the child
            ' process. Trim drops the trailing newline.
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ' Opens the page and posts its form back with these fields.
    Public Function Post(url As String, answer As String, newPassword As String, confirm As String) As HttpResponseMessage
        Dim page = Client.GetStringAsync(url).Result
        ' Takes the value attribute that directly follows a given id; a field that is not found
        ' yields an empty string.
        Dim field = Function(name As String) Regex.Match(page, $"id=""{name}"" value=""([^""]*)""").Groups(1).Value
        ' Sends back the ViewState and EventValidation from the fresh GET so ASP.NET accepts the
        ' postback, and names btnSubmit so its click handler runs.
        Return Client.PostAsync(url, New FormUrlEncodedContent(New Dictionary(Of String, String) From {
            {"__VIEWSTATE", field("__VIEWSTATE")}, {"__EVENTVALIDATION", field("__EVENTVALIDATION")},
            {"txtAnswer", answer}, {"txtNewPass", newPassword}, {"txtConfPass", confirm}, {"btnSubmit", "Submit"}})).Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill(True) stops the whole process tree, so the servers started by serve end too.
        _serve.Kill(True)
    End Sub
End Class
