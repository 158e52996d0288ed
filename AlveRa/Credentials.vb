''' <summary>
''' The fields of one Services row (an SMTP account) as SMTPCredentialsV2 edits them.
''' </summary>
Public Class Credentials
    Public Property ServiceType As Integer
    Public Property ServiceName As String
    Public Property ServiceProvider As String
    Public Property SiteCode As String
    Public Property Description As String
    Public Property ConnectionString As String
    Public Property LogonName As String
    Public Property Password As String
End Class
