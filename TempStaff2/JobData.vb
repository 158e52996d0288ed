''' <summary>
''' The job a search was run for, handed on to the search results tab.
''' </summary>
Public Class JobData
    Public Property PrimarySkill As String
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property ShiftHours As String
    Public Property Shift As String
End Class
