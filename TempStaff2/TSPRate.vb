' Makes sure the pay rate used by a booking exists on the TSP service and returns its rate code.
' AddRate picks a local Settings row, Id 265 or 266, from the booking's Payplan through
' GetRateCode, and CreateRateSetting inserts that row with a fixed code if it is absent. When the
' row's BoolValue1 flag is already true, the code is returned without any request. Otherwise a
' one-element rates array is posted, and for any status other than 200 OK, UpdateRateRecord sets
' the flag so later calls skip the post.
Imports System.Net.Http
Imports System.Text
Imports RSFunctions2
Imports RSObjectModel
Imports RSDatasave2.Xdatasave2
Imports Newtonsoft.Json

Public Class TSPRate
    ''' <summary>
    ''' Returns Nothing when the service row is missing, when the POST answers 200 OK, or after an
    ''' exception. In every other case it returns the rate code. Only Payplan is read from booking1.
    ''' </summary>
    Public Function AddRate(token As String, ByRef booking1 As Contract) As String
        Try
            Cursor.Current = Cursors.WaitCursor
            'check TSP service record is on. If not don't do anything
            Dim dT As DataTable = CType(Application.CustomTables, DataSet).Tables("Services")
            Dim dR As DataRow = dT.Select().FirstOrDefault(Function(p) p("ServiceType") = 50)
            If dR Is Nothing Then Return Nothing

            'check Rate settings
            Dim rs As RateSettings = GetRateCode(booking1.Payplan)
            If rs.OnTSP Then Return rs.RateCode

            'If we get here means rate not on TSP, so add rate record to TSP
            Dim tr As TSPRateObj = New TSPRateObj
            ' GetRateCode only ever yields 265 or 266, so one case always matches. For example,
            ' payplan 1 gives 266, "Daily Rate" and UnitType 1, while any other payplan gives 265,
            ' "Hourly Rate" and UnitType 0.
            Select Case rs.SettingId
                Case 265
                    tr.RateName = "Hourly Rate"
                    tr.UnitType = 0
                Case 266
                    tr.RateName = "Daily Rate"
                    tr.UnitType = 1
            End Select
            tr.RateCode = rs.RateCode
            tr.TimeSheetName = "Supply Room"
            tr.ActiveDays = "255"
            tr.TimeEntryMode = "DaysByQuarter"

            Dim s As String = JsonConvert.SerializeObject(New List(Of TSPRateObj) From {tr})
            Dim myHttpContent = New StringContent(s, Encoding.UTF8, "application/json")
            Dim myUri = New Uri(String.Format("{0}/rates", dR("ConnectionString")))
            Dim myHttpRequestMessage = New HttpRequestMessage(HttpMethod.Post, myUri)
            myHttpRequestMessage.Headers.Add("Authorization", token)
            myHttpRequestMessage.Content = myHttpContent
            Dim response1 = GlobalVariables.HttpClient1.SendAsync(myHttpRequestMessage).Result
            ' Only status 200 matches "ok". Its response body is shown in a message box and
            ' Nothing is returned.
            If String.Equals(response1.StatusCode.ToString.ToLower, "ok") Then
                MsgBox(response1.Content.ReadAsStringAsync.Result.ToString)
                Return Nothing
            Else
                ' rs.OnTSP is always False here because a True value returned at the start, so
                ' this path always sets the flag.
                If Not rs.OnTSP Then UpdateRateRecord(rs.SettingId)
                Return tr.RateCode
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    Private Function GetRateCode(payplan As Integer) As RateSettings
        ' Payplan 1 selects setting 266, and every other value selects 265.
        Dim settingId As Integer = 265
        If payplan = 1 Then settingId = 266
        Dim s As String = $"Select SettingsId, StrValue1, BoolValue1 From Settings Where Id={settingId}"
        Dim dT As DataTable = Application.DataService.DataServer.SQLQuery(s)
        Dim rs As New RateSettings With {.SettingId = settingId}
        ' With no Settings row, one is created and OnTSP starts as False, so AddRate goes on to
        ' post the rate.
        If dT.Rows.Count = 0 Then
            rs.RateCode = CreateRateSetting(settingId)
            rs.OnTSP = False
        Else
            Dim dR As DataRow = dT.Rows(0)
            rs.RateCode = dR("StrValue1").ToString
            ' BoolValue1 is converted implicitly to Boolean from the stored value.
            rs.OnTSP = dR("BoolValue1")
        End If
        Return rs
    End Function

    Private Function CreateRateSetting(settingId As Integer) As String
        Dim raCode As String
        If settingId = 265 Then
            raCode = "012345"
        Else
            raCode = "098765"
        End If
        ' Each inserted row gets a new SettingsId from Application.Factory.GetStringKey and a
        ' fixed code chosen by the setting id.
        Dim s As String = $"Insert Into Settings (SettingsId, Id, StrValue1, BoolValue1, Username) Values('{Application.Factory.GetStringKey}', {settingId}, '{raCode}','false', 'Admin')"
        Application.DataService.Datasave.SQLNonQuery(s)
        Return raCode
    End Function

    Private Sub UpdateRateRecord(settingId As Integer)
        ' Marks every Settings row with this Id, so the next GetRateCode call reports the rate as
        ' already on TSP.
        Dim s As String = $"Update Settings Set BoolValue1='true' where Id='{settingId}'"
        Application.DataService.Datasave.SQLNonQuery(s)
    End Sub
End Class

Public Class TSPRateObj
    <JsonProperty("ratecode")> Property RateCode As String
    <JsonProperty("ratename")> Property RateName As String
    <JsonProperty("timesheetname")> Property TimeSheetName As String
    <JsonProperty("activedays")> Property ActiveDays As String
    <JsonProperty("unittype")> Property UnitType As Integer
    <JsonProperty("timeentrymode")> Property TimeEntryMode As String
End Class

''' <summary>
''' SettingId is a String, so the Integer 265 is stored as "265" and converted back when compared.
''' </summary>
Public Class RateSettings
    Property SettingId As String
    Property OnTSP As Boolean
    Property RateCode As String

End Class
