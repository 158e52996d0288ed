''' <summary>
''' The sales calls tab: the call list, periodic calls, CVs sent, interviews and meetings panels,
''' which all follow the SalesController that the tool strips drive. Each panel takes the controller
''' and the document's BusinessComponent from the active document when it is made, so the panels
''' are made on Load, once this form is the document's inspector.
''' </summary>
Public Class CallList
    Public ReadOnly Property Controller As New SalesController
    Private ReadOnly Datasource As New BusinessComponent

    Public Sub New()
        InitializeComponent()
        RSObjectModel.Application.ActiveDocument.DataObject = Datasource
    End Sub

    Private Sub CallList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Controller.SetDates(Date.Today)
        Dim panels As New Dictionary(Of String, Form) From {
            {"Call List", New ClientCallList}, {"Periodic Calls", New ClientCallList2}, {"CVs Sent", New CVsPending},
            {"Interviews", New InterviewsPending}, {"Meetings", New MeetingsList}}
        For Each panel In panels
            Dim page As New TabPage(panel.Key)
            panel.Value.TopLevel = False
            panel.Value.FormBorderStyle = FormBorderStyle.None
            panel.Value.Dock = DockStyle.Fill
            page.Controls.Add(panel.Value)
            TabControl1.TabPages.Add(page)
            panel.Value.Show()
        Next
        Dim actions As New Dictionary(Of String, Action) From {
            {"Clients", Sub() Controller.CallListContactsType(1)}, {"Candidates", Sub() Controller.CallListContactsType(2)},
            {"Show List", Sub()
                              Controller.Sector = ToolStripComboBox2.Text
                              Controller.Segment = ToolStripComboBox3.Text
                              Controller.JobTitle = ToolStripTextBox1.Text
                              Controller.JobTitleStartsWith = ToolStripButton1.Checked
                              Controller.ShowClients()
                          End Sub}, {"Clear", Sub() Controller.ClearCallList()}, {"Hot List", Sub() Controller.GetHotList()},
            {"Today", Sub() Controller.CallsToday()}, {"Weekly", Sub() Controller.WeeklyCalls()}, {"Monthly", Sub() Controller.MonthlyCalls()},
            {"Quarterly", Sub() Controller.QuarterlyCalls()}, {"Half-yearly", Sub() Controller.HalfYearlyCalls()}, {"Yearly", Sub() Controller.YearlyCalls()},
            {"Not Scheduled", Sub() Controller.NotScheduled()}, {"E-mail Selected", Sub() Controller.EMailSelected()},
            {"Refresh", Sub()
                            Controller.ShowCVs()
                            Controller.ShowInterviews()
                            Controller.TodaysMeetings()
                        End Sub}}
        ' Each button runs its action on its own Click, which it raises in the strip's overflow too.
        For Each item In actions
            Dim run As Action = item.Value
            ToolStrip1.Items.Add(New ToolStripButton(item.Key, Nothing, Sub() run()) With {.DisplayStyle = ToolStripItemDisplayStyle.Text})
        Next
        For Each user As DataRowView In RRdata.menuSource.Users
            ToolStripComboBox1.Items.Add(user("UserName").ToString)
        Next
        ToolStripComboBox1.SelectedItem = RSObjectModel.Application.LoginName
        ToolStripComboBox2.Items.AddRange((From r As DataRowView In RRdata.menuSource.Sectors Select r("Sector")).ToArray)
        ToolStripComboBox3.Items.AddRange((From r As DataRowView In RRdata.menuSource.Segments("") Select r("Segment")).ToArray)
        AddHandler ToolStripComboBox1.SelectedIndexChanged, AddressOf UserSelected
    End Sub

    Private Sub UserSelected(sender As Object, e As EventArgs)
        Dim user As String = ToolStripComboBox1.Text
        Controller.CallListUserChanged(user)
        Controller.FollowUpUserChanged(user)
        Controller.CallBackUserChanged(user)
        Controller.MeetingsUserChanged(user)
    End Sub

    ''' <summary>
    ''' The panels end their edits (the call list saves itself) and let go of the controller.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Datasource.EndEdits()
        Datasource.CloseForms()
        Return True
    End Function
End Class
