''' <summary>
''' One line of the CYVEVIA accounts export: a booking worked at one pay and charge rate in the week.
''' </summary>
Public Class AccountsCYVEVIA
    ''' <summary>
    ''' None of these properties has an initialiser, so a line whose property is never set keeps
    ''' Nothing for text, 0 for numbers and Date.MinValue for dates.
    ''' </summary>
    Public Property ContractId As String
    Public Property AssignmentRef As String
    Public Property TimesheetRef As String
    Public Property Employer As String
    Public Property Division As String
    Public Property Department As String
    Public Property WeekPeriod As String
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Candidate As String
    Public Property PersonnelRef As Integer
    Public Property ClientRef As Integer
    Public Property Client As String
    Public Property WorkLocation As String
    Public Property JobDescription As String
    Public Property BookedBy As String
    Public Property PurchaseOrderNumber As String
    Public Property RateCode As String
    Public Property RateDescription1 As String
    ''' <summary>
    ''' Hours and both rates are Decimal, so values such as 7.5 hours at 12.35 are held exactly,
    ''' with no binary rounding.
    ''' </summary>
    Public Property Hours1 As Decimal
    Public Property PayRate1 As Decimal
    Public Property ChargeRate1 As Decimal
    Public Property TimesheetNumber As Integer
    Public Property AssignmentNumber As Integer
    Public Property Vehicle As String
End Class
