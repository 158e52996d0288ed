' One job record for the jobs API. TSPJob.SendJob fills a single instance, wraps it in a list so
' it serializes as a JSON array, and posts it to the Services connection string plus "/jobs".
' Dates are plain strings that the caller formats as yyyy-MM-dd.
Imports Newtonsoft.Json
Public Class TSPJobObj
    <JsonProperty("jobcode")>
    Public Property JobCode As String

    <JsonProperty("clientcode")>
    Public Property ClientCode As String

    <JsonProperty("description")>
    Public Property Description As String

    <JsonProperty("startdate")>
    Public Property StartDate As String

    <JsonProperty("enddate")>
    Public Property EndDate As String

    <JsonProperty("jobownerusercode")>
    Public Property JobOwnerUserCode As String

    ''' <summary>
    ''' SendJob puts only the booking's OperativeId here.
    ''' </summary>
    <JsonProperty("assignedcontractorcodes")>
    Public Property AssignedContractorCodes As List(Of String)

    <JsonProperty("assignedapprovercodes")>
    Public Property AssignedApproverCodes As List(Of String)

    ''' <summary>
    ''' SendJob supplies exactly one rate, spanning the same dates as the job.
    ''' </summary>
    <JsonProperty("assignedrates")>
    Public Property AssignedRates As List(Of TSPJobRate)

    <JsonProperty("paycurrencycode")>
    Public Property PayCurrencyCode As String

    <JsonProperty("chargecurrencycode")>
    Public Property ChargeCurrencyCode As String

    ''' <summary>
    ''' Holds one entry with split 1, or two entries of 0.5 each when a second consultant shares the
    ''' job. Either way the splits total 1.
    ''' </summary>
    <JsonProperty("consultantsplits")>
    Public Property ConsultantSplits As List(Of Commission)

    <JsonProperty("holidayaccrualmode")>
    Public Property HolidayAccrualMode As String

    ''' <summary>
    ''' SendJob sets this and AWRHolidayAccrualRate to the same fraction.
    ''' </summary>
    <JsonProperty("holidayaccrualrate")>
    Public Property HolidayAccrualRate As Double

    <JsonProperty("awrholidayaccrualrate")>
    Public Property AWRHolidayAccrualRate As Double

    <JsonProperty("approvetimesheetsbyemail")>
    Public Property ApproveTimeSheetsByEmail As Boolean

End Class
