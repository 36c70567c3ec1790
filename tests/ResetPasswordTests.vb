''' <summary>
''' End-to-end tests that drive resetpassword.aspx over HTTP through the shared Site fixture. Each
''' test first creates its own locked account with AddAccount, so tests never share rows. The tests
''' then check either the returned HTML or the account's stored row, read through Site.Row.
''' </summary>
Public Class ResetPasswordTests
    Implements IClassFixture(Of Site)

    Private ReadOnly _site As Site

    Public Sub New(site As Site)
        _site = site
    End Sub

    <Fact>
    Public Sub OpeningTheLinkShowsTitleAndQuestion()
        Dim ticket = _site.AddAccount()
        ' The ticket travels in the query string under the name token.
        Dim page = _site.Client.GetStringAsync("resetpassword.aspx?token=" & ticket).Result
        Assert.Matches("<title>\s*Obsalia - Account Unlock Verification\s*</title>", page)
        ' AddAccount stores the question "Pet of <ticket>?", so the label must echo exactly that
        ' text.
        Assert.Contains($"<span id=""lblQuestion"">Pet of {ticket}?</span>", page)
    End Sub

    <Fact>
    Public Sub NoTokenRedirectsToLogin()
        Dim response = _site.Client.GetAsync("resetpassword.aspx").Result
        ' A 302 can be seen here only because the fixture's client does not follow redirects.
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.EndsWith("/Login.aspx", response.Headers.Location.ToString())
    End Sub

    <Fact>
    Public Sub RightAnswerSetsTrimmedPasswordUnlocksUsesUpLinkAndRedirects()
        Dim ticket = _site.AddAccount()
        ' The new password is posted with surrounding spaces. The expected row "new4pass|0|" shows
        ' it was trimmed, the account unlocked and the ticket cleared to NULL, which prints as
        ' empty.
        Dim response = _site.Post("resetpassword.aspx?token=" & ticket, "Rex", " new4pass ", "new4pass")
        Assert.Equal("/Obsalia/Login.aspx", response.Headers.Location.ToString())
        Assert.Equal("new4pass|0|", _site.Row(ticket))

        ticket = _site.AddAccount()
        ' With from=CydeTec the redirect goes to /CydeTec/Login.aspx instead of the default
        ' /Obsalia/Login.aspx.
        response = _site.Post($"resetpassword.aspx?token={ticket}&from=CydeTec", "Rex", "new4pass", "new4pass")
        Assert.Equal("/CydeTec/Login.aspx", response.Headers.Location.ToString())
    End Sub

    <Fact>
    Public Sub WrongAnswerShowsMessageAndChangesNothing()
        AssertRejected("Fido", "new4pass", "Your answer to the security question is not correct.")
    End Sub

    <Fact>
    Public Sub DifferentConfirmationShowsMismatchAndChangesNothing()
        AssertRejected("Rex", "new5pass", "Your new password does not match the confirm password.")
    End Sub

    Private Sub AssertRejected(answer As String, confirm As String, message As String)
        Dim ticket = _site.AddAccount()
        Dim page = _site.Post("resetpassword.aspx?token=" & ticket, answer, "new4pass", confirm).Content.ReadAsStringAsync().Result
        Assert.Contains(message, page)
        ' A rejected post must leave the row exactly as AddAccount created it: password old,
        ' locked flag 1, ticket intact.
        Assert.Equal($"old|1|{ticket}", _site.Row(ticket))
    End Sub

    <Fact>
    Public Sub EmptyAnswerAndBrokenRuleShowValidatorMessages()
        Dim ticket = _site.AddAccount()
        ' An empty answer and a five-character password should each trip their own validator in a
        ' single post.
        Dim page = _site.Post("resetpassword.aspx?token=" & ticket, "", "short", "short").Content.ReadAsStringAsync().Result
        Assert.Matches("<span id=""rfvAnswer""[^>]*>Please enter your answer.</span>", page)
        Assert.Matches("<span id=""revNewPass""[^>]*>The new password must be at least 8 characters long.</span>", page)
        ' The absence of "display:none" shows the validator messages are rendered visible in the
        ' returned page.
        Assert.DoesNotContain("display:none", page)
    End Sub
End Class
