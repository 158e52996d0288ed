''' <summary>
''' The interviews of a record: the Interviews rows of the active document's data set, latest first.
''' The kind given to New is the record's: 2 a contact (as candidate or client), 3 a vacancy,
''' ItemEnum.Company a company. It shows the record the data object has active and follows the one
''' it opens; a double-click edits the interview.
''' </summary>
Public Class InterviewsTab
    Private Datasource As BusinessComponent
    Private interviewView As DataView
    Private kind As Integer

    Public Sub New(itemKind As Integer)
        InitializeComponent()
        kind = itemKind
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        interviewView = New DataView(Datasource.GetDataSet.Tables("Interviews")) With {.Sort = "InterviewDate DESC"}
        Select Case kind
            Case 2
                AddHandler Datasource.OnOpenContact, AddressOf ShowInterviews
                ShowInterviews(Datasource.ActiveContact)
            Case 3
                AddHandler Datasource.OnOpenVacancy, AddressOf ShowInterviews
                ShowInterviews(Datasource.ActiveVacancy)
            Case Else
                AddHandler Datasource.OnOpenCompany, AddressOf ShowInterviews
                ShowInterviews(Datasource.ActiveCompany)
        End Select
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = interviewView
    End Sub

    Private Sub ShowInterviews(ByVal Id As String)
        If String.IsNullOrEmpty(Id) Then
            interviewView.RowFilter = "InterviewId IS NULL"
            Exit Sub
        End If
        Dim key As String = Id.Replace("'", "''")
        Select Case kind
            Case 2
                interviewView.RowFilter = String.Format("CandidateId = '{0}' OR ClientId = '{0}'", key)
            Case 3
                interviewView.RowFilter = String.Format("VacancyId = '{0}'", key)
            Case Else
                ' A booked interview keeps no CompanyId: the company's are also those of its vacancies and clients.
                Dim ids As New List(Of String) From {key}
                For Each dr As DataRow In Datasource.VacanciesTable.Select(String.Format("CompanyId = '{0}'", key)).Concat(Datasource.ContactsTable.Select(String.Format("CompanyId = '{0}'", key)))
                    ids.Add(dr(0).ToString.Replace("'", "''"))
                Next
                interviewView.RowFilter = String.Format("CompanyId = '{0}' OR VacancyId IN ('{1}') OR ClientId IN ('{1}')", key, String.Join("', '", ids))
        End Select
    End Sub

    ' After an edit the row is read again from the server.
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Try
            Dim Id As String = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, DataRowView)("InterviewId").ToString
            Dim edit As New InterviewEdit(Id, False)
            Dim result As DialogResult = edit.ShowDialog()
            edit.Dispose()
            If result <> DialogResult.OK Then Exit Sub
            Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Interviews", String.Format("InterviewId = '{0}'", Id.Replace("'", "''")))
            dt.AcceptChanges()
            Datasource.GetDataSet.Merge(dt)
            dt.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
