' Code-behind for a page that resets a password using a token from the query string, acting as the
' view for a ResetPasswordPresenter. Init builds the presenter around this page. Each load
' requires a token, stores it and asks the presenter for the reset question. Submit checks that
' the two password boxes match, fills the answer and new-password fields, and calls ResetPassword.
' A non-empty ResetPasswordResult is then shown to the user; an empty one leads to a redirect to a
' login page.
Imports System.Web.UI
Imports Microsoft.Security.Application

Partial Class Obsalia_resetpassword
    Inherits MinoLix.Web.UI.BasePage
    Implements IResetPasswordView, System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Created in Init, so it already exists when Page_Load and the button handler run.
    ''' </summary>
    Private rpPresenter As ResetPasswordPresenter

    Private _loginName As String
    Private _newPassword As String
    Private _passwordResetAnswer As String
    Private _passwordResetQuestion As String
    Private _resetPasswordResult As String
    Private _ticket As String

    Protected Sub resetpassword_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
        rpPresenter = New ResetPasswordPresenter(Me)
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' A missing or empty token sends the user to Login.aspx; Redirect with only a URL ends the
        ' current response.
        If String.IsNullOrEmpty(Request.QueryString("token")) Then
            Response.Redirect("Login.aspx")
        End If

        Page.Title = Encoder.HtmlEncode(System.Configuration.ConfigurationManager.AppSettings("WebSiteName") + "Account Unlock Verification")

        _ticket = Request.QueryString("token")

        ' The label shows whatever _passwordResetQuestion holds after this call, and this class
        ' changes it only through the PasswordResetQuestion setter.
        rpPresenter.GetPasswordResetQuestion()
        lblQuestion.Text = _passwordResetQuestion
    End Sub

    Public ReadOnly Property LoginName() As String Implements IResetPasswordView.LoginName
        Get
            Return _loginName
        End Get
    End Property

    Public ReadOnly Property NewPassword() As String Implements IResetPasswordView.NewPassword
        Get
            Return _newPassword
        End Get
    End Property

    Public ReadOnly Property PasswordResetAnswer() As String Implements IResetPasswordView.PasswordResetAnswer
        Get
            Return _passwordResetAnswer
        End Get
    End Property

    Public Property PasswordResetQuestion() As String Implements IResetPasswordView.PasswordResetQuestion
        Get
            Return _passwordResetQuestion
        End Get
        Set(ByVal value As String)
            _passwordResetQuestion = value
        End Set
    End Property

    Public Property ResetPasswordResult() As String Implements IResetPasswordView.ResetPasswordResult
        Get
            Return _resetPasswordResult
        End Get
        Set(ByVal value As String)
            _resetPasswordResult = value
        End Set
    End Property

    Public ReadOnly Property Ticket() As String Implements IResetPasswordView.Ticket
        Get
            Return _ticket
        End Get
    End Property

    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Both boxes are trimmed before comparing, so "abc " matches "abc", and the trimmed text
        ' is what gets sent.
        If txtNewPass.Text.Trim() <> txtConfPass.Text.Trim() Then
            lblResult.Text = "Your new password does not match the confirm password."
            Exit Sub
        End If
        _ticket = Request.QueryString("token")
        _passwordResetAnswer = txtAnswer.Text.Trim()
        _newPassword = txtNewPass.Text.Trim()
        rpPresenter.ResetPassword()
        ' A non-empty result is shown as the outcome message; an empty one is treated as success.
        If Not String.IsNullOrEmpty(_resetPasswordResult) Then
            lblResult.Text = _resetPasswordResult
        Else
            ' Any URL containing "cydetec" in any case goes to that login; every other URL goes
            ' to Obsalia.
            If Request.Url.ToString().ToLower().Contains("cydetec") Then
                Response.Redirect("/CydeTec/Login.aspx")
            Else
                Response.Redirect("/Obsalia/Login.aspx")
            End If
        End If
    End Sub
End Class
