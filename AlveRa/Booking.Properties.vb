' Holds one booking's data as auto-implemented properties with no logic of their own; most start
' as an empty string, zero or today, so a new instance rarely holds Nothing.
Partial Public Class Booking

    ''' <summary>
    ''' Unlike most string properties here, this one and SiteReference have no initializer, so they
    ''' stay Nothing until set.
    ''' </summary>
    Public Property ContractId As String
    ''' <summary>
    ''' A class property with no access modifier is Public in Visual Basic.
    ''' </summary>
    Property CompanyName As String = String.Empty
    Public Property CompanyId As String = String.Empty
    Public Property ClientId As String = String.Empty
    Public Property DisplayName As String = String.Empty
    Public Property StartDate As Date = Date.Today
    ''' <summary>
    ''' Both dates default to today, so a fresh booking covers a single day.
    ''' </summary>
    Public Property EndDate As Date = Date.Today
    Public Property IsOpenEnded As Boolean = False
    Public Property Description As String = String.Empty
    Public Property OperativeId As String = String.Empty
    Public Property ClientAccount As String = String.Empty
    Public Property Shift As String = String.Empty
    Public Property WorkHours As String = String.Empty
    Public Property Notes As String = String.Empty
    Public Property Sitename As String = String.Empty
    Public Property PayRate As Decimal = 0D
    Public Property ChargeRate As Decimal = 0D
    Public Property PayPlan As Integer = 0
    Public Property Label As String = String.Empty
    ''' <summary>
    ''' Defaults to the member with value 0, the first one declared.
    ''' </summary>
    Public Property BKEvent As BookingEvent
    Public Property Username As String = String.Empty
    Public Property Provider As String = String.Empty
    ''' <summary>
    ''' Set, with the time of day, when the instance is constructed.
    ''' </summary>
    Public Property RegDate As DateTime = DateTime.Now
    Public Property Status As String = String.Empty
    Public Property SiteReference As String
    Public Property StandardHours As Decimal = 0D
    Public Property UmbrellaCompany As String = String.Empty
    Public Property Currency As String = "UK£"
    Public Property Expenses As Decimal = 0
    Public Property OperativeEmail As String = String.Empty
    Public Property OperativeMobileTel As String = String.Empty

End Class
