''' <summary>
''' Edits one Interviews row of the active record's data set (the row the caller has added or
''' loaded, found by its key). The values go into the row on OK; the caller saves it. Columns the
''' table lacks leave their boxes disabled.
''' </summary>
Public Class NewInterview
    Protected interview As DataRow
    Private fields As Dictionary(Of String, Control)
    Private interviewDate1 As Date

    Public Property IsNewInterview As Boolean

    Public ReadOnly Property InterviewDate As Date
        Get
            Return interviewDate1
        End Get
    End Property

    Public Sub New(data As BusinessComponent, Id As String)
        Me.New()
        interview = data.GetDataSet.Tables("Interviews").Rows.Find(Id)
    End Sub

    Protected Sub New()
        InitializeComponent()
        fields = New Dictionary(Of String, Control) From {
            {"Interviewer", TextBox1}, {"Address1", TextBox2}, {"Address2", TextBox3}, {"Address3", TextBox4},
            {"City", TextBox5}, {"Postcode", TextBox6}, {"Telephone", TextBox7}, {"Station", TextBox8},
            {"Status", ComboBox1}, {"Notes", TextBox9}}
    End Sub

    ''' <summary>
    ''' Keeps the changed row; InterviewEdit saves it to the data server here.
    ''' </summary>
    Protected Overridable Function Commit() As Boolean
        Return True
    End Function

    Private Sub NewInterview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = If(IsNewInterview, "New Interview", "Interview")
        For Each status As DataRowView In RRdata.menuSource.InterviewStatus
            ComboBox1.Items.Add(status("StatusValue").ToString)
        Next
        If interview Is Nothing Then
            Button1.Enabled = False
            Exit Sub
        End If
        Label1.Text = String.Format("{0} - {1}  {2}", interview("CandidateName"), interview("Company"), interview("Job"))
        interviewDate1 = If(interview.IsNull("InterviewDate"), Date.Now, CDate(interview("InterviewDate")))
        DateTimePicker1.Value = interviewDate1.Date
        DateTimePicker2.Value = interviewDate1
        For Each field As KeyValuePair(Of String, Control) In fields
            field.Value.Enabled = interview.Table.Columns.Contains(field.Key)
            If field.Value.Enabled Then field.Value.Text = interview(field.Key).ToString
        Next
        CheckBox1.Enabled = interview.Table.Columns.Contains("IsFinalInterview")
        CheckBox1.Checked = CheckBox1.Enabled AndAlso Not interview.IsNull("IsFinalInterview") AndAlso CBool(interview("IsFinalInterview"))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        interviewDate1 = DateTimePicker1.Value.Date + DateTimePicker2.Value.TimeOfDay
        interview("InterviewDate") = interviewDate1
        For Each field As KeyValuePair(Of String, Control) In fields
            If field.Value.Enabled Then interview(field.Key) = field.Value.Text.Trim
        Next
        If CheckBox1.Enabled Then interview("IsFinalInterview") = CheckBox1.Checked
        interview.EndEdit()
        If Commit() Then DialogResult = DialogResult.OK
    End Sub
End Class
