' One pay and charge rate inside a job's assignedrates array.
Imports Newtonsoft.Json
Public Class TSPJobRate
    <JsonProperty("ratecode")>
    Public Property RateCode As String

    ''' <summary>
    ''' SendJob builds this as "X" followed by RateCode, so rate code R1 maps to XR1.
    ''' </summary>
    <JsonProperty("ratemappingcode")>
    Public Property RateMappingCode As String

    <JsonProperty("chargerate")>
    Public Property ChargeRate As Double

    <JsonProperty("payrate")>
    Public Property PayRate As Double

    <JsonProperty("startdate")>
    Public Property StartDate As String

    <JsonProperty("enddate")>
    Public Property EndDate As String

End Class
