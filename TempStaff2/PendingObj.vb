''' <summary>
''' Holds the details of one staffing request as plain properties, with no validation or behavior:
''' the company and contact, the position and count, the date range, shift and site details, skills,
''' and approver and finance ids.
''' </summary>
Public Class PendingObj
    Public Property PendingId As String
    Public Property CompanyId As String
    Public Property ContactId As String
    Public Property Position As String
    ''' <summary>
    ''' Unset dates stay at Date.MinValue, and nothing here requires EndDate to fall after
    ''' StartDate.
    ''' </summary>
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property PositionsCount As Integer
    ''' <summary>
    ''' Notes starts as the text "None" rather than Nothing.
    ''' </summary>
    Public Property Notes As String = "None"
    Public Property CompanyName As String

    Public Property Shift As String
    Public Property RequestedBy As String
    Public Property KeySkill1 As String
    Public Property KeySkill2 As String
    Public Property Sitename As String
    Public Property Postcode As String
    Public Property ShiftHours As String
    ''' <summary>
    ''' The client contacts who approve the time sheets and receive the invoices on the Time Sheet Portal.
    ''' </summary>
    Public Property ApproverId As String
    Public Property FinanceManagerId As String

    ''' <summary>
    ''' Each weekday flag defaults to False and is independent of the StartDate–EndDate range.
    ''' </summary>
    Public Property Mon As Boolean
    Public Property Tue As Boolean
    Public Property Wed As Boolean
    Public Property Thu As Boolean
    Public Property Fri As Boolean
    Public Property Sat As Boolean
    Public Property Sun As Boolean


End Class
