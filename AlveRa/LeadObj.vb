''' <summary>
''' Holds one lead's record as public read/write properties, with no behavior beyond a constructor
''' that fills in defaults. Callers set and read the fields directly. Nothing here validates values
''' or keeps related fields in step, such as PotentialFee against Salary and FeePercent.
''' </summary>
Public Class LeadObj
    Public Property LeadId As String
    Public Property LeadDate As DateTime
    Public Property Username1 As String
    Public Property Username2 As String
    Public Property Company As String
    Public Property CompanyId As String
    Public Property Position As String
    Public Property HiringClient As String
    Public Property ClientId As String
    Public Property HRManager As String
    Public Property HRManagerId As String
    Public Property ReferredBy As String
    Public Property Location As String
    Public Property LastUpdated As DateTime
    Public Property NextContactDate As Date
    Public Property Status As String
    Public Property Outcome As String
    Public Property Notes As String
    Public Property FeeShare1 As Integer
    Public Property FeeShare2 As Integer
    Public Property Source As String
    Public Property Closed As Boolean
    Public Property Check1 As Boolean
    Public Property Check2 As Boolean
    Public Property Check3 As Boolean
    Public Property Check4 As Boolean
    Public Property Check5 As Boolean
    Public Property Sector As String
    Public Property AdLink As String
    Public Property Salary As Integer
    Public Property FeePercent As Decimal
    Public Property PotentialFee As Decimal

    ''' <summary>
    ''' A new lead starts open, with zero money values and the whole fee share (100) on FeeShare1.
    ''' Most strings start empty rather than Nothing, but LeadId, Username1 and CompanyId are never
    ''' assigned here and stay Nothing.
    ''' </summary>
    Public Sub New()
        Closed = False
        LeadDate = Date.Now
        ' Date.Today has no time part, so the next contact falls at midnight today, while LeadDate
        ' and LastUpdated keep the current time.
        NextContactDate = Date.Today
        LastUpdated = Date.Now
        FeeShare1 = 100
        FeeShare2 = 0
        Check1 = False
        Check2 = False
        Check3 = False
        Check4 = False
        Check5 = False
        AdLink = ""
        Notes = ""
        Username2 = ""
        Company = ""
        Position = ""
        HiringClient = ""
        HRManager = ""
        ReferredBy = ""
        Location = ""
        Source = ""
        Outcome = ""
        Sector = ""
        HRManagerId = ""
        ClientId = ""
        Status = ""
        Closed = False
        Salary = 0
        FeePercent = 0.00
        PotentialFee = 0.00
    End Sub

End Class
