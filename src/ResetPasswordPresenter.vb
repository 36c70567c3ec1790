''' <summary>
''' Reads and applies a password reset keyed by the ticket the view supplies, against the database
''' named by the "Security" connection string. GetPasswordResetQuestion copies the stored question
''' into the view. ResetPassword sets the new password, clears the lockout and clears the ticket in
''' one UPDATE, but only when the ticket and the answer both match. Each call opens and disposes its
''' own connection, so the presenter keeps no state apart from the view.
''' </summary>
Public Class ResetPasswordPresenter

    Private _view As IResetPasswordView

    Public Sub New(ByVal view As IResetPasswordView)
        _view = view
    End Sub

    Public Sub GetPasswordResetQuestion()
        Using connection As DbConnection = OpenConnection(), cmd As DbCommand = connection.CreateCommand()
            cmd.CommandText = "SELECT PasswordQuestion FROM Users WHERE Ticket = @Ticket"
            AddParameter(cmd, "@Ticket", _view.Ticket)
            ' ExecuteScalar returns the first column of the first matching row, so only one
            ' question is shown even if several rows carry the same ticket.
            _view.PasswordResetQuestion = CStr(cmd.ExecuteScalar())
        End Using
    End Sub

    Public Sub ResetPassword()
        ' The ticket is cleared so that the unlock link serves once.
        Using connection As DbConnection = OpenConnection(), cmd As DbCommand = connection.CreateCommand()
            ' The answer is compared inside the database, so the comparison follows the database's
            ' own string rules.
            cmd.CommandText = "UPDATE Users SET Password = @Password, IsLockedOut = 0, Ticket = NULL " &
                              "WHERE Ticket = @Ticket AND PasswordAnswer = @Answer"
            AddParameter(cmd, "@Password", _view.NewPassword)
            AddParameter(cmd, "@Ticket", _view.Ticket)
            AddParameter(cmd, "@Answer", _view.PasswordResetAnswer)
            ' No row changes when the answer is wrong, and also when the ticket was already
            ' cleared by an earlier reset; both cases get the same message. On success
            ' ResetPasswordResult is left as it was.
            If cmd.ExecuteNonQuery() = 0 Then
                _view.ResetPasswordResult = "Your answer to the security question is not correct."
            End If
        End Using
    End Sub

    Private Shared Function OpenConnection() As DbConnection
        Dim settings As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("Security")
        ' The provider comes from the configured ProviderName, so no particular ADO.NET provider
        ' is hard-coded. The caller owns the returned open connection and must dispose it.
        Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(settings.ProviderName)
        Dim connection As DbConnection = factory.CreateConnection()
        connection.ConnectionString = settings.ConnectionString
        connection.Open()
        Return connection
    End Function

    Private Shared Sub AddParameter(ByVal cmd As DbCommand, ByVal name As String, ByVal value As String)
        Dim p As DbParameter = cmd.CreateParameter()
        p.ParameterName = name
        ' Values travel as command parameters and are never spliced into the SQL text.
        p.Value = value
        cmd.Parameters.Add(p)
    End Sub
End Class
