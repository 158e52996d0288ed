''' <summary>
''' Holds one record of text fields plus a salary and three dates, with a parameterless constructor
''' that gives most fields a starting value.
''' </summary>
Public Class MMObject
    ''' <summary>
    ''' MMId, ContactId and Company get no value in the constructor, so they stay Nothing until
    ''' assigned.
    ''' </summary>
    Public Property MMId As String
    Public Property ContactId As String
    Public Property Company As String
    Public Property Name As String
    Public Property JobTitle As String
    Public Property Coverage As String
    Public Property Sector As String
    Public Property Subsector As String
    Public Property Locations As String
    Public Property ReportingTo As String
    Public Property ExamStatus As String
    Public Property Currency As String
    Public Property Salary As Integer
    Public Property Assessed As String
    Public Property HireAuthority As String
    Public Property Contract As String
    Public Property Notes As String
    Public Property Username As String
    Public Property Lastupdate As Date
    Public Property FitForAPM As String
    Public Property APMDate As Date
    Public Property BuyingTemp As String
    Public Property TempDate As Date
    Public Property Coverage2 As String
    Public Sub New()
        Me.Coverage = ""
        Me.Locations = ""
        Me.ReportingTo = ""
        Me.ExamStatus = ""
        ' Nothing on an Integer yields 0, so an unset salary reads the same as a real zero.
        Me.Salary = Nothing
        Me.Assessed = ""
        Me.HireAuthority = ""
        Me.Contract = ""
        Me.Notes = ""
        Me.Username = ""
        ' New records default to the pound sign unless a currency is assigned.
        Me.Currency = "£"
        Me.Lastupdate = Date.Now
        Me.FitForAPM = ""
        Me.BuyingTemp = ""
        Me.Coverage2 = ""

        Me.Locations = ""
        Me.Subsector = ""
        Me.Sector = ""
        Me.Name = ""
        Me.JobTitle = ""
        ' Each of the three dates reads the clock separately, so they can differ slightly.
        Me.TempDate = Date.Now
        Me.APMDate = Date.Now
    End Sub

End Class
