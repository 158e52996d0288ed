' A Windows Forms dialog that publishes one vacancy to a remote job-board REST API. The
' constructor reads the service base address and token. Load then gathers the vacancy, the current
' user and the note files, and fills four pick lists from the API's dictionary endpoints.
' Double-clicking a list entry stores its id in a field. Button1 checks that every choice is made,
' builds a JobSiteData wrapped in a Job, posts it as JSON and writes a log entry when the server
' answers Created. Because of this, the constructor must run before Load, and the double-click
' handlers must run before Button1.
Imports Newtonsoft.Json
Imports RestSharp

Public Class ExecutiveUpload
    ''' <summary>
    ''' Supplies the DataSet read at construction and the log writer used after a successful upload.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private jobNumber As String
    ''' <summary>
    ''' Placed directly before "dictionaries/" and "jobs" in request addresses, so it must end with
    ''' its own separator. It stays Nothing when no matching service row exists.
    ''' </summary>
    Private url As String = Nothing
    Private token As String = Nothing
    Private userName As String
    ''' <summary>
    ''' These start empty so that a missing note file sends an empty string rather than null.
    ''' </summary>
    Private about As String = ""
    Private responsibilities As String = ""
    Private requirements As String = ""
    Private additionalInfo As String = ""
    Private emailAddress As String = ""
    Private salaryFrom As Integer
    Private salaryTo As Integer
    ''' <summary>
    ''' Ids are kept as the strings taken from ListViewItem.Tag and converted with CInt only at
    ''' upload.
    ''' </summary>
    Private industryId As String
    Private cityId As String
    Private languageId As String
    ''' <summary>
    ''' Holds specialisation ids in the order they were picked. The ListView2 handler keeps out
    ''' duplicates, and Button4 empties it.
    ''' </summary>
    Private specialisations As List(Of Integer) = New List(Of Integer)

    Public Sub New(ByRef bedo As BusinessComponent, ByVal jobNo As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Datasource = bedo
        dsData = Datasource.GetDataSet
        jobNumber = jobNo

        ' Only the first row whose ServiceType is 32 is used. If there is none, url and token keep
        ' their defaults.
        Dim serviceRow As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select("ServiceType=32")
        If serviceRow.Length > 0 Then
            url = serviceRow(0).Item("ConnectionString").ToString
            token = serviceRow(0).Item("AuthorisationCode").ToString
        End If
    End Sub

    Private Sub ExecutiveUpload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Find needs a primary key on the Vacancies table, and jobNumber is that key value.
            Dim vacancyRow As DataRow = dsData.Tables("Vacancies").Rows.Find(jobNumber)
            If vacancyRow Is Nothing Then
                MessageBox.Show("Cannot find Vacancy record")
                ' Reuses the cancel handler so the dialog closes with DialogResult.Cancel.
                Button2_Click(Me, Nothing)
                Exit Sub
            End If

            'Get the user details
            Dim userRow As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            emailAddress = userRow("Email").ToString
            TextBox7.Text = emailAddress
            userName = userRow("Username").ToString
            TextBox4.Text = userName

            ' A null salary column becomes 0. Otherwise the column value is converted implicitly
            ' to Integer.
            If vacancyRow.IsNull("Salary") Then
                salaryFrom = 0
            Else
                salaryFrom = vacancyRow("Salary")
            End If
            If vacancyRow.IsNull("Salary1") Then
                salaryTo = 0
            Else
                salaryTo = vacancyRow("Salary1")
            End If

            TextBox1.Text = vacancyRow("JobTitle").ToString

            ' Must run before TextBox2 is set, because it is what fills about.
            GetDetails()
            TextBox2.Text = about

            ' Makes four blocking HTTP calls. An exception here skips to the catch below, so lists
            ' after the failing one stay empty.
            GetSiteDefinitions()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads up to four note files from a per-job folder. A missing file leaves its field
    ''' unchanged, and any read error is shown without stopping Load.
    ''' </summary>
    Private Sub GetDetails()
        Dim filePath As String
        Try
            Cursor.Current = Cursors.WaitCursor

            ' For job "J1" this gives "Vacancies\WebNotes\J1\about.txt".
            filePath = "Vacancies\WebNotes\" & jobNumber & "\" & "about.txt"
            If RRdata.DataFiles.FileExists(filePath) Then
                about = RRdata.DataFiles.GetFileAsString(filePath)
            End If

            filePath = "Vacancies\WebNotes\" & jobNumber & "\" & "Responsibilities.txt"
            If RRdata.DataFiles.FileExists(filePath) Then
                responsibilities = RRdata.DataFiles.GetFileAsString(filePath)
            End If

            filePath = "Vacancies\WebNotes\" & jobNumber & "\" & "Requirements.txt"
            If RRdata.DataFiles.FileExists(filePath) Then
                requirements = RRdata.DataFiles.GetFileAsString(filePath)
            End If

            filePath = "Vacancies\WebNotes\" & jobNumber & "\" & "Additional.txt"
            If RRdata.DataFiles.FileExists(filePath) Then
                additionalInfo = RRdata.DataFiles.GetFileAsString(filePath)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Restores the cursor whether or not a read failed.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each dictionary is deserialised into an Industry array: industries go to ListView1,
    ''' specializations to ListView2, cities to ListView3 and languages to ListView4.
    ''' </summary>
    Private Sub GetSiteDefinitions()
        Dim items() As Industry
        Dim listviewitem As ListViewItem
        Dim names() As String

        items = JsonConvert.DeserializeObject(Of Industry())(RestGet("industries").Content)

        For Each item As Industry In items
            ' A name holding commas becomes several rows sharing one id, so "A,B" yields rows "A"
            ' and "B" both tagged with the same id. No trimming is done, so "B" keeps any leading
            ' space.
            names = item.name.Split(",")
            For Each name As String In names
                listviewitem = New ListViewItem(name)
                listviewitem.Tag = item.id
                ListView1.Items.Add(listviewitem)
            Next
        Next

        items = JsonConvert.DeserializeObject(Of Industry())(RestGet("specializations").Content)

        For Each item As Industry In items
            names = item.name.Split(",")
            For Each name As String In names
                listviewitem = New ListViewItem(name)
                listviewitem.Tag = item.id
                ListView2.Items.Add(listviewitem)
            Next
        Next

        items = JsonConvert.DeserializeObject(Of Industry())(RestGet("cities").Content)

        For Each item As Industry In items
            names = item.name.Split(",")
            For Each name As String In names
                listviewitem = New ListViewItem(name)
                listviewitem.Tag = item.id
                ListView3.Items.Add(listviewitem)
            Next
        Next

        items = JsonConvert.DeserializeObject(Of Industry())(RestGet("languages").Content)

        For Each item As Industry In items
            names = item.name.Split(",")
            For Each name As String In names
                listviewitem = New ListViewItem(name)
                listviewitem.Tag = item.id
                ListView4.Items.Add(listviewitem)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds a fresh client per call. With url "U/", list "cities" and token "T", the address is
    ''' "U/dictionaries/cities\?token=T". The response is returned without a status check, and
    ''' callers read its Content directly.
    ''' </summary>
    Private Function RestGet(list As String) As IRestResponse
        Dim client As RestClient
        Dim request As Object
        Dim result As IRestResponse

        client = New RestClient(String.Format("{2}dictionaries/{0}\?token={1}", list, token, url))
        request = New RestRequest(Method.GET)
        result = client.Execute(request)

        Return result
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Each of these boxes is filled only by a double-click handler, so a passing check means
        ' every id field holds a value. Because Or is used, all four tests are evaluated.
        If String.IsNullOrEmpty(TextBox3.Text) Or String.IsNullOrEmpty(TextBox5.Text) Or String.IsNullOrEmpty(TextBox6.Text) Or String.IsNullOrEmpty(ComboBox1.Text) Then
            MessageBox.Show("Please select all the options")
            Exit Sub
        End If
        Dim data As New JobSiteData
        Dim json As String

        data.title = TextBox1.Text
        data.job_description = TextBox2.Text
        ' Sends 0 when RadioButton1 is checked and 1 otherwise.
        data.employment_type_cd = If(RadioButton1.Checked, 0, 1)
        data.industry_id = CInt(industryId)
        data.specialization_ids = specialisations
        data.salary_from = salaryFrom
        data.salary_before = salaryTo
        data.city_id = CInt(cityId)
        data.language_id = CInt(languageId)
        data.requirements = requirements
        data.responsibilities = responsibilities
        data.short_company_description = about
        data.condition = additionalInfo
        data.contact_email = TextBox7.Text
        data.contact_name = TextBox4.Text
        data.contact_phone = TextBox8.Text
        ' The listing opens today and closes 90 days later, both formatted as yyyy-MM-dd.
        data.open_at = Date.Today.ToString("yyyy-MM-dd")
        data.close_at = Date.Today.AddDays(90).ToString("yyyy-MM-dd")
        data.status = "publishing"
        data.experience = "4"

        ' Wrapping the data in Job makes the body a single object with a "job" property holding
        ' every field.
        json = JsonConvert.SerializeObject(New Job With {.job = data}).ToString

        ' When checked, shows the exact payload before it is sent.
        If CheckBox1.Checked Then
            MessageBox.Show(json)
        End If
        Try
            ' Declared as Object, so these calls are bound at run time.
            Dim client As Object = New RestSharp.RestClient(String.Format("{1}jobs\?token={0}", token, url))
            Dim request As Object = New RestSharp.RestRequest(Method.POST)
            request.AddParameter("application/json", json, ParameterType.RequestBody)
            Dim response As IRestResponse = client.Execute(request)
            ' Compares the lowercased enum name, so only HTTP 201 Created counts as success and
            ' creates the log entry.
            If response.StatusCode.ToString.ToLower = "created" Then
                MessageBox.Show("Job successfully uploaded")
                Datasource.CreateLog(1, jobNumber, "Job uploaded to eXecutive", "", 1, DateTime.Now, "")
            Else
                MessageBox.Show("Error - " & response.StatusCode.ToString)
            End If
            ' Set on any response that raises no exception. The Finally block closes the form in
            ' every case.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Me.Close()
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.SelectedItems.Count <> 0 Then
            TextBox3.Text = ListView1.SelectedItems(0).Text
            ' Industry is a single choice, so a later double-click replaces the earlier one.
            industryId = ListView1.SelectedItems(0).Tag
        End If
    End Sub

    ''' <summary>
    ''' Clears every picked id and its display, leaving title, description, contact and salary
    ''' untouched.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        specialisations.Clear()
        industryId = ""
        cityId = ""
        languageId = ""
        ComboBox1.Items.Clear()
        ComboBox1.Text = ""
        TextBox3.Clear()
        TextBox5.Clear()
        TextBox6.Clear()
    End Sub

    Private Sub ListView2_DoubleClick(sender As Object, e As EventArgs) Handles ListView2.DoubleClick
        If ListView2.SelectedItems.Count <> 0 Then
            ' An id already picked is ignored, which keeps ComboBox1 and specialisations in step.
            If Not specialisations.Contains(ListView2.SelectedItems(0).Tag) Then
                ComboBox1.Text = ListView2.SelectedItems(0).Text
                ComboBox1.Items.Add(ListView2.SelectedItems(0).Text)
                specialisations.Add(ListView2.SelectedItems(0).Tag)
                ' Opens the drop-down once two or more are picked so the whole selection is
                ' visible.
                If ComboBox1.Items.Count > 1 Then
                    ComboBox1.DroppedDown = True
                End If
            End If

        End If
    End Sub

    Private Sub ListView3_DoubleClick(sender As Object, e As EventArgs) Handles ListView3.DoubleClick
        If ListView3.SelectedItems.Count <> 0 Then
            TextBox5.Text = ListView3.SelectedItems(0).Text
            cityId = ListView3.SelectedItems(0).Tag
        End If
    End Sub

    Private Sub ListView4_DoubleClick(sender As Object, e As EventArgs) Handles ListView4.DoubleClick
        If ListView4.SelectedItems.Count <> 0 Then
            TextBox6.Text = ListView4.SelectedItems(0).Text
            languageId = ListView4.SelectedItems(0).Tag
        End If
    End Sub

    ''' <summary>
    ''' Drops the component reference and disposes the DataSet, so the form must not be used
    ''' afterwards.
    ''' </summary>
    Public Sub CloseDown()
        Datasource = Nothing
        dsData.Dispose()
    End Sub

End Class
