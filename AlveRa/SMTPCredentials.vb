''' <summary>
''' The user's SMTP credentials (a Services row of type 13), as entered in the e-mailer's options;
''' the same screen as SMTPCredentialsV2.
''' </summary>
Public Class SMTPCredentials
    Inherits SMTPCredentialsV2
End Class
