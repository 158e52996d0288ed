''' <summary>
''' The body the job board takes for a new posting: the posting under the name "job".
''' </summary>
Public Class Job
    Public Property job As JobSiteData
End Class
