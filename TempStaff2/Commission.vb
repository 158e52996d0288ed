' One consultant's share of a job's commission, written to JSON under the lowercase keys below.
Imports Newtonsoft.Json
Public Class Commission
    <JsonProperty("consultantcode")>
    Public Property ConsultantCode As String

    <JsonProperty("splitcategorycode")>
    Public Property SplitCategoryCode As String

    ''' <summary>
    ''' TSPJob sets 1 for a sole consultant, or 0.5 each when shared.
    ''' </summary>
    <JsonProperty("split")>
    Public Property Split As Double

    <JsonProperty("consultantfullname")>
    Public Property ConsultantFullName As String


End Class
