' Builds a job advert from a vacancy row and its contact row in the active document's data object.
' It serializes the advert to JSON and posts it to the configured endpoint, or posts a delete
' command for the same job reference. The constructor captures the endpoint, the outer credentials
' and the vacancy id, and reads the business component once. ApplicationEmail and AgencyWebsite
' must be set before SendJob for their values to reach the payload. Both public calls show a wait
' cursor and return False when a row is missing, the request fails or an exception is raised, and
' they report exceptions in a message box.
Imports Newtonsoft.Json
Imports RestSharp

Public Class RISJobUpload
    Dim Datasource As BusinessComponent
    Dim url As String
    Dim vacancyId As String
    Dim applicEmail As String = ""
    Dim webSite As String = ""
    Dim logonUser As String
    Dim password As String
    Sub New(url1 As String, logon As String, passw As String, Id As String)
        url = url1
        vacancyId = Id
        logonUser = logon
        password = passw
        ' The business component is taken once here, so later changes to the active document are
        ' not seen; the CType throws InvalidCastException if the data object is not a
        ' BusinessComponent.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
    End Sub
    Property ApplicationEmail As String
        Get
            Return applicEmail
        End Get
        Set(value As String)
            applicEmail = value
        End Set
    End Property
    Property AgencyWebsite As String
        Get
            Return webSite
        End Get
        Set(value As String)
            webSite = value
        End Set
    End Property

    Function SendJob() As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim jobToSend As RootObject = CreateJobObject()
            ' Nothing means the vacancy or its contact row was not found, and no request is sent.
            If jobToSend Is Nothing Then Return False
            Dim json As String = JsonConvert.SerializeObject(jobToSend)
            Dim client = New RestClient(url)
            Dim request = New RestRequest(Method.POST)
            ' With ParameterType.RequestBody, RestSharp sends the JSON string as the raw body and
            ' uses the parameter name as its content type.
            request.AddParameter("application/json", json, ParameterType.RequestBody)
            Dim response As IRestResponse = client.Execute(request)
            Return IsSuccess(response)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        Finally
            ' Runs on every path, including the early Return False, so the cursor is always
            ' restored.
            Cursor.Current = Cursors.Default
        End Try
    End Function
    Public Function DeleteJob()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim jobToDelete As RootObject = DeleteJobObj()
            ' Unlike SendJob, only the vacancy row has to exist here.
            If jobToDelete Is Nothing Then Return False
            Dim json As String = JsonConvert.SerializeObject(jobToDelete)
            Dim client = New RestClient(url)
            Dim request = New RestRequest(Method.POST)
            request.AddParameter("application/json", json, ParameterType.RequestBody)
            Dim response As IRestResponse = client.Execute(request)
            Return IsSuccess(response)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
    Private Function IsSuccess(response As IRestResponse) As Boolean
        ' Transport failures such as a timeout or no connection leave ResponseStatus other than
        ' Completed, so they count as failure even without an HTTP code.
        If response Is Nothing OrElse response.ResponseStatus <> ResponseStatus.Completed Then Return False
        Dim code As Integer = CInt(response.StatusCode)
        ' Only 2xx codes succeed: 200 or 201 give True, while 302 or 404 give False.
        Return code >= 200 AndAlso code < 300
    End Function
    Private Function DeleteJobObj() As RootObject
        Dim jobToDelete As RootObject
        Dim client As DataRow
        ' Rows.Find searches by the table's primary key and throws if the table has none.
        client = Datasource.VacanciesTable.Rows.Find(vacancyId)
        If client Is Nothing Then Return Nothing
        jobToDelete = New RootObject With {
            .username = logonUser,
            .password = password,
            .data = New Data
        }
        ' The payload nests a job object under data, and credentials are set both at the root and
        ' inside the job.
        jobToDelete.data.job = New RISJob
        With jobToDelete.data.job
            .command = "delete"
            .username = "YOUR_RIS_USERNAME"
            .password = "YOUR_RIS_PASSWORD"
            .job_reference = vacancyId
        End With
        Return jobToDelete
    End Function
    Private Function CreateJobObject() As RootObject
        Dim jobToAdd As RootObject
        Dim addJob As RISJob
        Dim vacancy As DataRow
        Dim contact As DataRow
        vacancy = Datasource.VacanciesTable.Rows.Find(vacancyId)
        If vacancy Is Nothing Then Return Nothing
        ' The contact row is found through the vacancy's ContactId, so a missing vacancy or a
        ' missing contact both yield Nothing.
        contact = Datasource.ContactsTable.Rows.Find(vacancy("ContactId").ToString)
        If contact Is Nothing Then Return Nothing
        jobToAdd = New RootObject With {
            .username = logonUser,
            .password = password,
            .data = New Data
        }
        jobToAdd.data.job = New RISJob
        addJob = jobToAdd.data.job
        With addJob
            .command = "add"
            .username = "YOUR_RIS_USERNAME"
            .password = "YOUR_RIS_PASSWORD"
            .contact_name = vacancy("DisplayName").ToString
            .contact_email = contact("Email").ToString
            .contact_telephone = contact("TelTemplate").ToString
            .contact_url = webSite
            ' These fixed values mean every advert runs 7 days and is sent as permanent, agency,
            ' per annum and GB.
            .days_to_advertise = "7"
            .application_email = applicEmail
            .job_reference = vacancyId
            .job_title = vacancy("JobTitle").ToString
            .job_type = "permanent"
            ' CDate throws on a null StartDate, which SendJob catches. The format gives a
            ' two-digit day, the month abbreviation from the current culture and a four-digit
            ' year.
            .job_startdate = CDate(vacancy("StartDate")).ToString("dd MMM yyyy")
            .job_description = vacancy("VacancyDetails").ToString
            .job_location = vacancy("Location").ToString
            .job_sector = vacancy("Sector").ToString
            .job_discipline = vacancy("Discipline").ToString
            .job_employertype = "agency"
            .salary_currency = vacancy("Currency1").ToString
            ' DBNull.ToString returns an empty string, so a missing salary is sent as "" rather
            ' than failing.
            .salary_from = vacancy("Salary").ToString
            .salary_to = vacancy("Salary1").ToString
            .salary_per = "annum"
            .country = "GB"
        End With
        Return jobToAdd
    End Function

End Class
