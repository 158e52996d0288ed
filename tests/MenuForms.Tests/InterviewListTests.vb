' The Interview List's jobs on a selected interview: 2nd+ Interview and Show/Change Status.
<Collection("Server")>
Public Class InterviewListTests
    Public Sub New(server As ServerFixture)
        RRdata.sLogInName = "Admin"
        RRdata.userId = "U1"
        RSObjectModel.Application.LoginName = "Admin"
    End Sub

    ' Tomorrow's interview of a shortlisted candidate for a vacancy, selected in the Interview List.
    Private Shared Function Selected(id As String) As Interviews2
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('C{0}', 2, 'Ian Terview', 'Terview')", id))
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Vacancies (JobNumber, VacancyId, Status, Company, JobTitle) Values ('V{0}', 0, 0, 'Acme Ltd', 'Fitter')", id))
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into CandidatesList2 (ShortListId, JobNumber, ContactId, DisplayName) Values ('S{0}', 'V{0}', 'C{0}', 'Ian Terview')", id))
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Interviews (InterviewId, VacancyId, CandidateId, CandidateName, Company, Username, InterviewNo, InterviewDate, CandidateStatusRecord) Values ('{0}', 'V{0}', 'C{0}', 'Ian Terview', 'Acme Ltd', 'Admin', 1, '{1:yyyy-MM-dd} 10:00:00', 'S{0}')", id, Date.Today.AddDays(1)))
        Dim list = CType(RRdata.DisplayForms.ShowForm(GetType(Interviews2), "Interview List"), Interviews2)
        list.BarButtonItem10.PerformClick()
        list.DataGridView2.ClearSelection()
        list.DataGridView2.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("InterviewId").Value.ToString = id).Selected = True
        Return list
    End Function

    ' Runs the action with the dialog of type T filled in by fill; closes the other boxes it shows
    ' (a message, an error) and returns their texts.
    Private Shared Function Filling(Of T As Form)(fill As Action(Of T), action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dialogs.Handling(Sub(f)
                             If TypeOf f Is T Then
                                 fill(CType(f, T))
                             ElseIf f.Visible Then
                                 seen.Add(If(Dialogs.MessageText(f), f.Text))
                                 f.Close()
                             End If
                         End Sub, action)
        Return seen
    End Function

    ' The list opened on any day lists the interviews from the Monday it starts on (tomorrow on a Sunday).
    <Fact>
    Public Sub TheListShowsTheInterviewOnTheMondayItStartsOn()
        Dim monday = Date.Today.AddDays(If(Date.Today.DayOfWeek = DayOfWeek.Sunday, 1, 1 - CInt(Date.Today.DayOfWeek)))
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('CIL4', 2, 'Mona Day', 'Day')")
        RRdata.DataSave.SQLNonQuery("Insert Into Vacancies (JobNumber, VacancyId, Status, Company, JobTitle) Values ('VIL4', 0, 0, 'Acme Ltd', 'Fitter')")
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Interviews (InterviewId, VacancyId, CandidateId, CandidateName, Company, Username, InterviewNo, InterviewDate) Values ('IL4', 'VIL4', 'CIL4', 'Mona Day', 'Acme Ltd', 'Admin', 1, '{0:yyyy-MM-dd} 09:00:00')", monday))
        InDocumentArea(Sub()
                           Dim list = CType(RRdata.DisplayForms.ShowForm(GetType(Interviews2), "Interview List"), Interviews2)
                           list.BarButtonItem10.PerformClick()
                           Assert.Contains("IL4", list.DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("InterviewId").Value.ToString))
                       End Sub)
    End Sub

    ' 2nd+ Interview, its dialog OK'd: a second interview of the candidate for the vacancy, numbered 2, beside the first.
    <Fact>
    Public Sub SecondInterviewStoresTheNextInterviewOfTheCandidateForTheVacancy()
        InDocumentArea(Sub()
                           Dim list = Selected("IL2")
                           Assert.Empty(Filling(Of InterviewEdit)(Sub(f) f.Button1.PerformClick(), Sub() list.BarButtonItem3.PerformClick()))
                       End Sub)
        Dim saved = RRdata.DataServer.SQLQuery("Select VacancyId, InterviewNo From Interviews Where CandidateId = 'CIL2' Order By InterviewNo").Rows
        Assert.Equal({"VIL2 1", "VIL2 2"}, saved.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString))
        Assert.Equal("1", RRdata.DataServer.GetItem("Interviews", "IL2", "InterviewNo").ToString)
    End Sub

    ' Delete Interview, answered Yes, on a candidate with a call back and the interview's diary entry: the interview's entry goes, the call back stays.
    <Fact>
    Public Sub DeleteRemovesTheInterviewsDiaryEntryAndKeepsTheCallBack()
        InDocumentArea(Sub()
                           Dim list = Selected("IL5")
                           Dim entry = Function(type As Integer, subject As String)
                                           Dim d As DataRow = RRdata.DiaryData.GetNewEntry
                                           d("Type") = type : d("Username") = "Admin" : d("ContactId") = "CIL5" : d("ItemDate") = Date.Today.AddDays(1) : d("Time") = "10:00" : d("Subject") = subject
                                           RRdata.DiaryData.DiaryTable.Rows.Add(d)
                                           Return d
                                       End Function
                           Dim callBack = entry(3, "Call Ian")
                           Dim interview = entry(5, "Interview for Ian Terview at Acme Ltd")
                           Dialogs.Handling(Sub(f) If Dialogs.MessageText(f) IsNot Nothing Then f.DialogResult = DialogResult.Yes, Sub() list.BarButtonItem8.PerformClick())
                           Dim gone = Function(r As DataRow) r.RowState = DataRowState.Deleted OrElse r.RowState = DataRowState.Detached
                           Dim removed = {gone(callBack), gone(interview)}
                           If Not gone(callBack) Then callBack.Delete()
                           If Not gone(interview) Then interview.Delete()
                           Assert.Equal({False, True}, removed)
                       End Sub)
    End Sub

    ' Show/Change Status on the interview's candidate, Offered ticked and OK'd: the candidate's shortlist row is offered.
    <Fact>
    Public Sub ShowChangeStatusKeepsTheTickedStatusOnTheShortlistRow()
        Dim list As Interviews2 = Nothing
        InDocumentArea(Sub() list = Selected("IL3"))
        Assert.Empty(Filling(Of SetStatus)(Sub(f)
                                               f.CheckBox2.Checked = True
                                               f.ValidateChildren()
                                               f.Button1.PerformClick()
                                           End Sub, Sub() list.BarButtonItem9.PerformClick()))
        Dim shortlist As DataRow = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).GetDataSet.Tables("CandidatesList2").Rows.Find("SIL3")
        Assert.True(CBool(shortlist("Offered")))
    End Sub

    ' The status change is logged on the candidate with the company's name as typed, quote and all.
    <Fact>
    Public Sub ShowChangeStatusLogsTheCompanyAsTyped()
        Dim list As Interviews2 = Nothing
        InDocumentArea(Sub() list = Selected("IL6"))
        RRdata.DataSave.SQLNonQuery("Update CandidatesList2 Set Company = 'O''Neil Ltd', ClientName = 'Cy Client' Where ShortListId = 'SIL6'")
        Assert.Empty(Filling(Of SetStatus)(Sub(f)
                                               f.CheckBox2.Checked = True
                                               f.Button1.PerformClick()
                                           End Sub, Sub() list.BarButtonItem9.PerformClick()))
        Assert.Equal("Ian Terview Offered for position at O'Neil Ltd (Cy Client)", RRdata.DataServer.SQLQuery("Select Subject From LogItems Where ItemId = 'CIL6'").Rows(0)(0))
    End Sub
End Class
