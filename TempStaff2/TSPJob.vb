Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Text
''' <summary>
''' Builds a single job as JSON and posts it to the portal's /jobs endpoint.
''' </summary>
Public Class TSPJob
    'Class to send a job via API
    Public Function SendJob(token As String,
                 rateId As String,
                 approver As Approver,
                 ByRef booking1 As Contract,
                 otherConsultant As User) As Boolean

        Dim commissionSplit As Double = 1

        Try

            'Set mouse to wait to denote processing while connecting to API
            Cursor.Current = Cursors.WaitCursor

            'Set table and row with TSP connection string for API call
            Dim dt1 = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select()
            ' First throws when no row has ServiceType 50, and that exception goes to the Catch
            ' below.
            Dim dr1 = dt1.First(Function(p) p.Item("ServiceType") = 50)

            If dr1 Is Nothing Then Return False

            'If there is an other consultant then the split for this consultant and the original consultant on the job become 0.5
            'Else it is 1
            If Not otherConsultant Is Nothing Then
                ' Each consultant gets 0.5, so the two splits still add up to 1, the same total as
                ' a single consultant.
                commissionSplit = 0.5
            End If

            'Set consultant splits
            Dim comm1 As New Commission
            comm1.ConsultantCode = booking1.UserId
            comm1.SplitCategoryCode = ""
            comm1.ConsultantFullName = booking1.Username
            comm1.Split = commissionSplit

            'Set consultant splits
            Dim commList As New List(Of Commission) From {comm1}

            'If the commission is split add the other consultant
            If commissionSplit < 1 Then
                ' Only reached when otherConsultant is not Nothing, because commissionSplit drops below 1
                ' only in that case.
                Dim comm2 As New Commission
                comm2.ConsultantCode = otherConsultant.Usercode
                comm2.SplitCategoryCode = ""
                comm2.ConsultantFullName = otherConsultant.Firstname & " " & otherConsultant.Lastname
                comm2.Split = commissionSplit
                commList.Add(comm2)
            End If

            'Set assigned consultants
            Dim assignedConsultantsList As New List(Of String) From {booking1.OperativeId}

            'Set assigned approvers
            Dim assignedApproversList As New List(Of String) From {approver.UserCode}

            'Set assigned rate(s) and then create assigned rates list
            Dim rate1 As New TSPJobRate
            rate1.RateCode = rateId
            ' The mapping code is the rate id with an "X" in front, so "R1" becomes "XR1".
            rate1.RateMappingCode = "X" & rateId
            rate1.ChargeRate = booking1.ChargeRate
            rate1.PayRate = booking1.PayRate
            ' The rate period is always the job period, written as yyyy-MM-dd, for example
            ' 2024-03-01.
            rate1.StartDate = booking1.StartDate.ToString("yyyy-MM-dd")
            rate1.EndDate = booking1.EndDate.ToString("yyyy-MM-dd")

            Dim rateList As New List(Of TSPJobRate) From {rate1}

            'Set job object
            Dim job1 As New TSPJobObj
            job1.JobCode = booking1.ContractId
            job1.ClientCode = booking1.CompanyId
            job1.Description = booking1.Description
            job1.StartDate = booking1.StartDate.ToString("yyyy-MM-dd")
            job1.EndDate = booking1.EndDate.ToString("yyyy-MM-dd")
            job1.JobOwnerUserCode = booking1.UserId
            job1.AssignedContractorCodes = assignedConsultantsList
            job1.AssignedApproverCodes = assignedApproversList
            job1.AssignedRates = rateList
            job1.PayCurrencyCode = "GBP"
            job1.ChargeCurrencyCode = "GBP"
            job1.ConsultantSplits = commList
            job1.HolidayAccrualMode = "RolledUpHolidayPay"
            ' Both accrual fields carry the same fixed fraction.
            job1.HolidayAccrualRate = 0.1207
            job1.AWRHolidayAccrualRate = 0.1207
            job1.ApproveTimeSheetsByEmail = True

            'Create the list
            Dim jobList As New List(Of TSPJobObj) From {job1}

            'Serialize the list into JSON
            Dim jsonString = JsonConvert.SerializeObject(jobList, Formatting.Indented)

            'Create JSON content
            Dim Content1 = New StringContent(jsonString, Encoding.UTF8, "application/json")

            'Set Http request message
            Dim url1 = New Uri(String.Format("{0}/jobs", dr1!ConnectionString))
            Dim message1 As New HttpRequestMessage(HttpMethod.Post, url1)
            ' The token is sent in the Authorization header exactly as passed, with no scheme
            ' added here.
            message1.Headers.Add("Authorization", token)
            message1.Content = Content1

            'Set response message 
            Dim reply As HttpResponseMessage = GlobalVariables.HttpClient1.SendAsync(message1).Result

            'Check if message status is ok
            If String.Equals(reply.StatusCode.ToString().ToLower, "ok") Then
                MsgBox(jsonString)
                MsgBox(reply.Content.ReadAsStringAsync.Result.ToString)
                Return False
            End If

            Return True


        Catch ex As Exception
            ' Any exception is shown in a message box, and the function then ends at the final
            ' Return False.
            MessageBox.Show(ex.ToString)
        Finally
            'Set cursor to default
            Cursor.Current = Cursors.Default
        End Try

        Return False

    End Function
End Class
