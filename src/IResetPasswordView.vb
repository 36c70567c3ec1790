''' <summary>
''' Values a reset page hands to the presenter (ticket, answer, new password) and the question and
''' result text the presenter writes back.
''' </summary>
Public Interface IResetPasswordView
    ReadOnly Property LoginName() As String
    ReadOnly Property NewPassword() As String
    ReadOnly Property PasswordResetAnswer() As String
    Property PasswordResetQuestion() As String
    Property ResetPasswordResult() As String
    ReadOnly Property Ticket() As String
End Interface
