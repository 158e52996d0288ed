' Collects vacancies that are dragged onto a form and adds one applicant to each of them as a
' shortlist or longlist entry. The host first passes the applicant to the constructor or to Reset,
' then calls SetListType to choose the list and banner. Dropped vacancy ids go through AddVacancy
' into the bound targets list, which the grid displays. On Button1, each target is written with
' its own insert and two log entries. The host reacts to CloseForm, which is raised after a save,
' on an empty list, or on cancel.
Imports System.ComponentModel

Public Class ToShortlist
    Private Datasource As BusinessComponent
    Private SendCVApplicant As Applicant
    Private contactId As String
    Private dateCVSent As DateTime
    ''' <summary>
    ''' Bound to DataGridView1 in Load, so each Add or Clear updates the grid directly.
    ''' </summary>
    Private targets As BindingList(Of SendTarget) = New BindingList(Of SendTarget)
    Private listType As String
    Public Delegate Sub CloseFormEventHandler()
    Public Event CloseForm As CloseFormEventHandler
    ''' <summary>
    ''' Keeps the applicant's ContactId separately because the save methods write it as the
    ''' candidate's ContactId or ObjectId.
    ''' </summary>
    Public Sub New(ByRef bedo As BusinessComponent, ByRef app As Applicant)
        InitializeComponent()
        Datasource = bedo
        contactId = app.ContactId
        SendCVApplicant = app
    End Sub
    Private Sub ToShortlist_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The grid generates its columns from SendTarget's properties, so the column names below
        ' must match those property names. Columns not listed here, such as Company and Vacancy,
        ' stay visible.
        DataGridView1.DataSource = targets
        With DataGridView1
            .Columns("ContactId").Visible = False
            .Columns("JobNumber").Visible = False
            .Columns("Name").Visible = True
            .Columns("Name").HeaderText = "Client Name"
            .Columns("Email").Visible = False
            .RowHeadersVisible = False
            .ReadOnly = True
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        End With
    End Sub
    ''' <summary>
    ''' Reuses the form for another applicant. Clearing targets also empties the grid, so vacancies
    ''' added for the previous applicant are not saved again.
    ''' </summary>
    Public Sub Reset(ByRef app As Applicant)
        SendCVApplicant = app
        contactId = app.ContactId
        targets.Clear()
    End Sub
    Public Sub SetListType(ByVal list As String, ByVal banner As String)
        Label1.Text = banner
        ' Button1_Click matches only "shortlist" or "longlist". Any other value, or no call at
        ' all, makes Button1 do nothing.
        listType = list
    End Sub
    Private Sub DataGridView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles _
          Label2.DragEnter, DataGridView1.DragEnter, Me.DragEnter
        e.Effect = DragDropEffects.All
    End Sub
    Private Sub DataGridView1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles _
    Label2.DragDrop, DataGridView1.DragDrop, Me.DragDrop
        Dim d As DataObject = e.Data
        ' Drop data is read as comma-separated text. A first field of "1" marks a vacancy, and
        ' only the second field, its id, is added.
        If d.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim carray() As String = d.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim typ As String = carray(0)
            Select Case typ
                Case "1"
                    AddVacancy(carray(1))
                Case Else
                    MessageBox.Show("Please drag in one or more Vacancies")
            End Select
        End If
    End Sub
    Private Function SqlText(ByVal value As String) As String
        ' Doubles single quotes so the value can sit inside a quoted SQL literal. A null value
        ' becomes an empty string.
        Return If(value, "").Replace("'", "''")
    End Function
    Public Sub AddVacancy(ByVal Id As String)
        Dim sql As String = String.Format("Select JobNumber, DisplayName, ContactId,Company,JobTitle From Vacancies Where JobNumber='{0}'", SqlText(Id))
        Dim dt As DataTable = RRdata.DataServer.SQLQuery(sql)
        ' An unknown job number adds nothing and shows no message. Adding the same vacancy twice
        ' makes two targets, so it is saved twice.
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dr As DataRow = dt.Rows(0)
        Dim email = RRdata.DataServer.GetItem("Contacts", dr("ContactId").ToString, "Email")
        Dim t = New SendTarget With {.JobNumber = dr(0).ToString, .ContactId = dr("ContactId").ToString, .Email = email, .Name = dr("DisplayName").ToString, .Company = dr("Company").ToString, .Vacancy = dr("JobTitle").ToString}
        targets.Add(t)
        dt.Dispose()
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Select Case listType
            Case Is = "shortlist"
                SaveToShortlist()
            Case Is = "longlist"
                SaveToLonglist()
        End Select
    End Sub
    Private Sub SaveToShortlist()
        Dim sql As String
        ' Date.Today has no time part, so this always formats as midnight, ending "T00:00:00".
        Dim regdate = Date.Today.ToString("yyyy-MM-ddTHH:mm:00")
        Dim listid As String
        Dim shortDate = SendCVApplicant.EventDate.ToString("yyyy-MM-dd")
        ' With no targets, the form is closed without touching the database.
        If targets.Count = 0 Then
            RaiseEvent CloseForm()
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            For Each tgt In targets
                ' Each row gets a fresh key from the factory, so one applicant can appear on
                ' several vacancies.
                listid = RSObjectModel.Application.Factory.GetStringKey
                sql = String.Format("Insert Into CandidatesList2 (ShortListId, JobNumber, ContactId, DisplayName,CVSent, DateCVSent, Username, ClientId, RegDate, Position, Company, ClientName, Rejected, Withdrawn, Offered, Accepted, RejectedOffer )
                                Values('{0}','{1}','{2}','{3}','True','{4}','{5}', '{6}', '{7}',
                                '{8}','{9}','{10}','False','False','False','False', 'False')", listid, SqlText(tgt.JobNumber), SqlText(contactId), SqlText(SendCVApplicant.ApplicantName), shortDate, SqlText(RSObjectModel.Application.LoginName), SqlText(SendCVApplicant.ClientId), regdate, SqlText(tgt.Vacancy), SqlText(tgt.Company), SqlText(SendCVApplicant.ClientName))
                RRdata.DataSave.SQLNonQuery(sql)
                ' Logs against the applicant's contact, while the next line logs against the
                ' vacancy's job number, so the event shows on both records.
                Datasource.CreateLog(EventType.System, contactId, "Added to candidates list for vacancy at " & tgt.Company, "Position of " & tgt.Vacancy & " Vacancy ref " & tgt.JobNumber, 1, Date.Now, "")
                Datasource.CreateLog(EventType.Appointment, tgt.JobNumber, $"{SendCVApplicant.ApplicantName} added to candidates short list", "", 1, Date.Now, "")
            Next
            RaiseEvent CloseForm()
        Catch ex As Exception
            ' An exception stops the loop, and targets already processed stay written. CloseForm
            ' is not raised, so the form stays open.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    Private Sub SaveToLonglist()
        Dim sql As String
        Dim regdate = Date.Today.ToString("yyyy-MM-ddTHH:mm:00")
        Dim listId As String
        If targets.Count = 0 Then
            RaiseEvent CloseForm()
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            For Each tgt In targets
                listId = RSObjectModel.Application.Factory.GetStringKey
                ' ItemType 3 is written with the job number as ListId and the applicant as
                ' ObjectId. The same midnight timestamp fills both RegDate and DateStatusChanged.
                sql = String.Format("Insert Into Collections (ListItemId, ObjectId, Username, ItemType, ListId, RegDate, Status, DateStatusChanged)
                                        Values('{0}','{1}','{2}',3,'{3}','{4}','Added','{5}')", listId, SqlText(contactId), SqlText(RSObjectModel.Application.LoginName), SqlText(tgt.JobNumber), regdate, regdate)
                RRdata.DataSave.SQLNonQuery(sql)
                Datasource.CreateLog(EventType.System, contactId, "Added to long list for vacancy at " & tgt.Company, "Position of " & tgt.Vacancy & " Vacancy ref " & tgt.JobNumber, 1, Date.Now, "")
                Datasource.CreateLog(EventType.Appointment, tgt.JobNumber, $"{SendCVApplicant.ApplicantName } added to candidates long list", "", 1, Date.Now, "")
            Next
            RaiseEvent CloseForm()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Cancels without saving. The host decides whether to hide or dispose the form.
        RaiseEvent CloseForm()
    End Sub

End Class
