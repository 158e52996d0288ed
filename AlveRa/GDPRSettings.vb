''' <summary>
''' Holds a site's GDPR consent settings: site code, company name, domain, and the accept, decline
''' and unsubscribe URLs.
''' </summary>
Public Class GDPRSettings

    Public Property [SiteCode] As String
    Public Property [CompanyName] As String
    Public Property [AcceptUrl] As String
    Public Property [DeclineUrl] As String
    Public Property [UnsubscribeUrl] As String
    Public Property [Domain] As String

End Class
