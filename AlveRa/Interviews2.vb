Imports DevExpress.XtraBars
Imports RSObjectModel
Imports DevExpress.XtraEditors

Public Class Interviews2
    Dim DataSource As BusinessComponent
    Dim dsData As DataSet
    Dim doc As Document
    Dim dsInterviews As DataSet
    Dim dtInterviews As DataTable
    Dim DateTimeBinding1 As Binding
    Dim CheckBox1Binding1 As Binding
    Dim nullDate As Date = Date.Parse("2000-01-01")
    Dim TemplateList As New ArrayList
    Dim templateText As System.Text.StringBuilder
    Dim emailer As Emailer2
    Dim emailType As Integer = 0
    Dim drCandidate, drClient As DataRow
    Dim CheckBox3Binding1 As Binding

    Dim startDate, endDate As DateTime
    Dim logList As New ArrayList
    Dim diaryList As New ArrayList
    Dim currentUser As String = ""
    Dim users As ArrayList
    Dim usersCount As Integer = 0
    Dim gotAllInterviews As Boolean = False
    Public Event InterviewClicked(Id As String)
    Public Event DataChanged()
    Dim currentMobileNo As String
    ''' <summary>
    ''' Each entry costs two queries per reload in GetSelectedUsers; Load adds the login name twice.
    ''' </summary>
    Private selectedUsers As New List(Of String)

    Private newInterviewClientId, newInterviewCandidateId, newInterviewVacancyId As String
    Private newInterviewDate As Date = Nothing
    Private UserTeams As Dictionary(Of String, String)
    Private saveFailed As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DataSource = New BusinessComponent
        Application.ActiveDocument.DataObject = DataSource
        dsData = DataSource.GetDataSet

        ' Only the schema is cloned, so the grid's table is separate from dsData. Rows added or
        ' saved through dsData appear in the grid only after a reload from the server, and
        ' deleting a grid row does not touch dsData.
        dtInterviews = dsData.Tables("Interviews").Clone
        dtInterviews.TableName = "Interviews"

    End Sub

    Private Sub Interviews2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        doc = Application.ActiveDocument

        SplitContainer1.Panel1MinSize = 0
        SplitContainer1.Panel1Collapsed = True

        With DataGridView2
            .DefaultCellStyle.Font = New Font("Calibri", 8.5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .ReadOnly = True
            .AllowUserToDeleteRows = True
            .AllowUserToAddRows = False
            .AllowDrop = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = True
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            .AutoGenerateColumns = True
        End With

        ' Administrators keep the new-interview buttons whatever the setting.
        If Not Application.Settings.IsAdministrator() AndAlso Application.Settings.DisableNewInterviewButtons Then
            BarButtonItem2.Enabled = False
            BarButtonItem3.Enabled = False
        End If

        ' Built only when a Teams table exists. Users with no TeamId or an unknown team are left
        ' out, and the first row per username wins. With no Teams table, UserTeams stays Nothing
        ' and names are shown bare.
        If Application.CustomTables.Tables.Contains("Teams") Then
            UserTeams = New Dictionary(Of String, String)
            Dim TeamsTable = Application.CustomTables.Tables("Teams")
            Dim TeamRow As DataRow = Nothing
            For Each row As DataRow In RRdata.dtUsers.Rows
                If Not UserTeams.ContainsKey(row("Username").ToString) Then
                    If Not String.IsNullOrEmpty(row("TeamId").ToString) Then
                        TeamRow = TeamsTable.Rows.Find(row("TeamId").ToString)
                        If TeamRow IsNot Nothing Then
                            UserTeams.Add(row("Username").ToString, TeamRow("TeamName").ToString)
                        End If
                    End If
                End If
            Next
        End If

        BarButtonItem1.Caption = ""
        usersCount = RRdata.dtUsers.Rows.Count

        ' Walks back to the latest Sunday (today if it is Sunday), then one day forward. A
        ' Wednesday gives the Monday of that week, and a Sunday gives the next day. The editor is
        ' given startDate.
        startDate = Date.Today
        While startDate.DayOfWeek <> DayOfWeek.Sunday
            startDate = startDate.AddDays(-1)
        End While
        startDate = startDate.AddDays(1)
        BarEditItem1.EditValue = startDate

        endDate = Date.Today.AddDays(100)
        BarEditItem2.EditValue = endDate.AddDays(1)

        selectedUsers.Add(Application.LoginName)
        BarButtonItem1.Caption = Application.LoginName

        selectedUsers.Add(Application.LoginName)
        ' Runs before binding, so the Merge can add the joined columns (MobileTel, JobTitle,
        ' VacancyNo) that SetColumns looks up by name.
        GetSelectedUsers(selectedUsers)

        BindingSource1.DataSource = dtInterviews
        DataGridView2.DataSource = BindingSource1

        ' Columns were generated by the binding just above. Turning generation off afterwards
        ' keeps them, and the settings from SetColumns, when the bindings are reset.
        DataGridView2.AutoGenerateColumns = False
        SetColumns()

        Application.ShowStatus(Me, "Double click a row to edit an Interview")

    End Sub

    Private Sub SetColumns()

        For Each col As DataGridViewColumn In DataGridView2.Columns
            col.Visible = False
        Next

        ' Columns are looked up by name, so a missing one throws here.
        With DataGridView2
            .Columns("CandidateName").Visible = True
            .Columns("CandidateName").DisplayIndex = 0
            .Columns("CandidateName").HeaderText = "Candidate"

            .Columns("JobTitle").Visible = True
            .Columns("JobTitle").DisplayIndex = 1
            .Columns("JobTitle").HeaderText = "Cand JobTitle"

            .Columns("Company").Visible = True
            .Columns("Company").DisplayIndex = 2
            .Columns("Company").HeaderText = "Client Company"
            .Columns("ClientName").Visible = True
            .Columns("ClientName").DisplayIndex = 3
            .Columns("ClientName").HeaderText = "Client"

            .Columns("Job").Visible = True
            .Columns("Job").DisplayIndex = 4
            .Columns("Job").HeaderText = "Position"

            .Columns("InterviewDate").Visible = True
            .Columns("InterviewDate").DisplayIndex = 5
            .Columns("InterviewDate").HeaderText = "Interview Date"

            .Columns("Username").Visible = True
            .Columns("Username").DisplayIndex = 6
            .Columns("Username").HeaderText = "Team/Consultant"

            .Columns("InterviewNo").Visible = True
            .Columns("InterviewNo").DisplayIndex = 7
            .Columns("InterviewNo").Width = 110
            .Columns("Status").Visible = True
            .Columns("Status").DisplayIndex = 8

            .Columns("MobileTel").Visible = True
            .Columns("MobileTel").DisplayIndex = 9

            .Columns("VacancyNo").Visible = True
            .Columns("VacancyNo").DisplayIndex = 10
        End With


    End Sub

    ''' <summary>
    ''' Format handler for a date binding. A DateTimePicker cannot show DBNull, so the value becomes
    ''' nullDate and the format "''" shows an empty box.
    ''' </summary>
    Private Sub DateFormat1(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            CType(CType(sender, Binding).Control, DateTimePicker).CustomFormat = "''"
            e.Value = nullDate
        Else
            CType(CType(sender, Binding).Control, DateTimePicker).CustomFormat = "dd MMM yyyy HH:mm"
        End If

    End Sub

    ''' <summary>
    ''' Any non-null value, including a stored False, gives True; only DBNull gives False.
    ''' </summary>
    Private Sub CheckFormat1(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = False
        Else
            e.Value = True
        End If

    End Sub

    Private Sub BindingSource1_CurrentChanged(sender As Object, e As EventArgs) Handles BindingSource1.CurrentChanged

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs)
        BindingSource1.EndEdit()
    End Sub

    Private Sub OnItemChanged(ByVal Id As String)

        ' Id must be among the rows currently in BindingSource1.
        BindingSource1.ResetItem(BindingSource1.Find("InterviewId", Id))
        DataGridView2.Refresh()


    End Sub

    ''' <summary>
    ''' Adds a new Interviews row to dsData, not to the grid table, in Added state with InterviewNo
    ''' 1 and status Active. It reaches the database only through DataSource.Save. Returns the key
    ''' in column 0.
    ''' </summary>
    Private Function GetNewInterview() As String

        Dim table As DataTable = dsData.Tables("Interviews")
        Dim drTemp As DataRow = table.NewRow()

        drTemp(0) = Application.Factory.GetStringKey

        drTemp("InterviewNo") = 1
        drTemp("RegDate") = Date.Now()
        drTemp("Username") = Application.LoginName
        drTemp("UserId") = RRdata.userId
        drTemp("InterviewDate") = Date.Now()
        drTemp("Notified") = False
        drTemp("Status") = "Active"

        drTemp.EndEdit()

        table.Rows.Add(drTemp)

        Return drTemp(0)

    End Function

    Private Sub BarButtonItem9_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem9.ItemClick

        Dim Id As String

        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub
        Dim Candidate As String

        Try

            ' The grid row index is used as the BindingSource index. This holds because the grid
            ' is bound to BindingSource1 and shows rows in its order.
            Id = BindingSource1.Item(DataGridView2.SelectedRows(0).Index)(0)
            Dim Status As String = BindingSource1.Item(DataGridView2.SelectedRows(0).Index)("CandidateStatusRecord").ToString

            If Status = "" Then
                MessageBox.Show("There is no shortlist record for this candidate")
                Exit Sub
            End If

            ' The shortlist row is fetched only when it is not already cached in CandidatesList2.
            ' AcceptChanges marks the fetched rows Unchanged, so the merge does not queue them as
            ' inserts on the next save.
            If dsData.Tables("CandidatesList2").Rows.Find(Status) Is Nothing Then
                Dim dt As DataTable = RRdata.DataServer.SelectFromTable("CandidatesList2", String.Format("ShortListId = '{0}'", SqlText(Status)))
                dt.AcceptChanges()
                dt.TableName = "CandidatesList2"
                dsData.Merge(dt)
                dt.Dispose()
                ' The server has no such shortlist row either, so the status dialog is not opened
                ' and nothing is shown.
                If dsData.Tables("CandidatesList2").Rows.Find(Status) Is Nothing Then
                    Exit Sub
                End If
            End If

            Dim SetCandidateStatus As SetStatus = New SetStatus(Status, True)

            SetCandidateStatus.ShowDialog()
            SetCandidateStatus.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' CheckedChanged also fires when the item is unchecked, so this range is applied then too.
    ''' </summary>
    Private Sub BarCheckItem1_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItem1.CheckedChanged
        Try
            startDate = Date.Today
            BarEditItem1.EditValue = startDate

            ' Pending covers today to 101 days ahead.
            endDate = Date.Today.AddDays(101)
            BarEditItem2.EditValue = endDate
            GetSelectedUsers(selectedUsers)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Application.ShowStatus(Me, BindingSource1.Count.ToString + " Interviews")
    End Sub
    Private Sub BarCheckItem2_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItem2.CheckedChanged
        Try
            startDate = Date.Today
            BarEditItem1.EditValue = startDate

            ' Both ends are today, which the query widens to the whole day.
            endDate = Date.Today
            BarEditItem2.EditValue = endDate
            GetSelectedUsers(selectedUsers)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Application.ShowStatus(Me, BindingSource1.Count.ToString + " Interviews")
    End Sub
    Private Sub BarCheckItem4_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItem4.CheckedChanged
        Try
            startDate = Date.Today

            ' On Wednesday the 17th the walk stops on Sunday the 14th, the start becomes Sunday
            ' the 7th and the end Saturday the 13th. On a Sunday the walk stops at once, so the
            ' previous Sunday starts the range.
            While startDate.DayOfWeek <> DayOfWeek.Sunday
                startDate = startDate.AddDays(-1)
            End While
            startDate = startDate.AddDays(-7)
            BarEditItem1.EditValue = startDate

            endDate = startDate.AddDays(6)
            BarEditItem2.EditValue = endDate
            GetSelectedUsers(selectedUsers)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Application.ShowStatus(Me, BindingSource1.Count.ToString + " Interviews")
    End Sub

    Private Sub BarButtonItem8_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem8.ItemClick

        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

        Dim Id As String

        Try

            Dim index As Integer = DataGridView2.SelectedRows(0).Index
            ' Managers can delete any interview. Others can delete only rows whose Username equals
            ' their login name exactly, since String.Equals is case-sensitive.
            If Not Application.Settings.IsManager AndAlso Not String.Equals(Application.LoginName, BindingSource1.Item(index)("Username").ToString) Then
                MessageBox.Show("You do not have permission to delete this Interview")
                Exit Sub
            End If
            ' contactId holds the CandidateId. Diary rows are matched on ContactId against it,
            ' on the interview type (5) and on the interview's day, and only the first
            ' non-deleted match is deleted.
            Dim contactId = BindingSource1.Item(index)("CandidateId").ToString
            Dim interviewDate = BindingSource1.Item(index)("InterviewDate")
            Id = BindingSource1.Item(index)(0)
            Dim status As String
            If MessageBox.Show("Are you sure you want to delete the selected Interview ?", "Delete Interview", MessageBoxButtons.YesNo) = DialogResult.Yes Then

                status = "Interview Deleted for " & BindingSource1.Item(index)("CandidateName").ToString & " at " & BindingSource1.Item(index)("Company").ToString

                ' The first argument is 1 with vacancy ids and 0 with contact ids, as in the other
                ' log calls.
                DataSource.CreateLog(0, BindingSource1.Item(index)("CandidateId").ToString, status, "", 5, Date.Now, "")
                DataSource.CreateLog(1, BindingSource1.Item(index)("VacancyId").ToString, status, "", 5, Date.Now, "")
                DataSource.CreateLog(0, BindingSource1.Item(index)("ClientId").ToString, status, "", 5, Date.Now, "")

                ' The logs above are written first because a row's fields cannot be read once it
                ' is Deleted. Deleting here only removes the row from the grid table; the SQL
                ' below removes it from the database.
                BindingSource1.Item(index).Row.Delete()
                DataGridView2.Refresh()

                Cursor.Current = Cursors.WaitCursor
                Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From Interviews Where InterviewId = '{0}'", SqlText(Id)))
                Dim row As DataRow = Nothing
                For Each drDiaryEntry As DataRow In RRdata.DiaryData.DiaryTable.Rows
                    If drDiaryEntry.RowState <> DataRowState.Deleted Then
                        If String.Equals(drDiaryEntry("ContactId").ToString, contactId) AndAlso drDiaryEntry("Type").ToString = "5" AndAlso Not IsDBNull(interviewDate) AndAlso Not drDiaryEntry.IsNull("ItemDate") AndAlso CDate(drDiaryEntry("ItemDate")).Date = CDate(interviewDate).Date Then
                            row = drDiaryEntry
                            Exit For
                        End If
                    End If
                Next
                If row IsNot Nothing Then
                    row.Delete()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub BarCheckItem3_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItem3.CheckedChanged

        ' February gets 29 days when the current year is a leap year. February is read only when
        ' the current month is March, so that year is the right one. On the 15th of March in a
        ' leap year the range is 1 to 29 February; in January it is 1 to 31 December of the
        ' previous year.
        Dim daysInMonths() As Integer = {31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
        Dim cm As Integer = Date.Today.Month

        If Date.IsLeapYear(Date.Today.Year) Then
            daysInMonths(1) = 29
        End If

        Try

            If cm = 1 Then
                startDate = New Date(Date.Today.Year - 1, 12, 1)
                BarEditItem1.EditValue = startDate

                endDate = New Date(Date.Today.Year - 1, 12, 31)
                BarEditItem2.EditValue = endDate
            Else
                startDate = New Date(Date.Today.Year, cm - 1, 1)
                BarEditItem1.EditValue = startDate

                endDate = New Date(Date.Today.Year, cm - 1, daysInMonths(cm - 2))
                BarEditItem2.EditValue = endDate
            End If

            GetSelectedUsers(selectedUsers)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Application.ShowStatus(Me, BindingSource1.Count.ToString + " Interviews")

    End Sub

    Private Sub Button7_Activate(sender As Object, e As EventArgs)
        If DataGridView2.SelectedRows.Count <> 1 Then Exit Sub

        Dim Id As String
        Id = BindingSource1.Item(DataGridView2.SelectedRows(0).Index)(0)
        Dim dr As DataRow = dsInterviews.Tables("Interviews").Rows.Find(Id)

        Dim NewId As String = GetNewInterview()
        Dim drNew As DataRow = dsData.Tables("Interviews").Rows.Find(NewId)
        drNew.BeginEdit()
        drNew(1) = dr(1)
        drNew(2) = dr(2)
        drNew(3) = dr(3)
        drNew(4) = dr(4)
        drNew(5) = dr(5)
        drNew(6) = Date.Now()
        drNew(7) = dr(7)
        drNew(8) = False
        drNew(9) = dr(9)
        drNew(10) = dr(10)
        drNew(11) = dr(11)
        drNew(12) = dr(12) + 1
        drNew(13) = dr(13)
        drNew(14) = dr(14)
        drNew(15) = dr(15)
        drNew(16) = dr(16)
        drNew(17) = ""
        drNew(18) = ""
        drNew(19) = dr(19)
        drNew(20) = dr(20)
        drNew(21) = dr(21)
        drNew(22) = dr(22)
        drNew(23) = Date.Now()
        drNew(24) = dr(24)
        drNew(25) = dr(25)
        drNew.EndEdit()

        dsInterviews.Tables("Interviews").ImportRow(drNew)

        BindingSource1.ResetBindings(False)
        Dim rowIndex As Integer = BindingSource1.Find("InterviewId", drNew(0))
        If rowIndex <> -1 Then
            BindingSource1.Position = BindingSource1.Find("InterviewId", drNew(0))
            DataGridView2.Rows(rowIndex).Selected = True

        End If

    End Sub

    Private Sub DataGridView2_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView2.DoubleClick
        Dim Id As String
        Dim sql As String = "SELECT Interviews.*, Contacts.MobileTel, Contacts.JobTitle, Vacancies.VacancyId as VacancyNo 
                                            FROM Interviews INNER JOIN 
                                            Vacancies ON Interviews.VacancyId = Vacancies.JobNumber INNER JOIN 
                                            Contacts ON Interviews.CandidateId = Contacts.ContactId 
                                            Where InterviewId= '{0}'
                                            Order by Interviews.Username, Interviews.InterviewDate"

        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

        Id = BindingSource1.Item(DataGridView2.SelectedRows(0).Index)(0)
        Dim edit As InterviewEdit = New InterviewEdit(Id, False)
        Dim result As DialogResult = edit.ShowDialog

        edit.Dispose()

        If result = DialogResult.OK Then
            BindingSource1.SuspendBinding()
            ' Only this interview is re-read, and it is merged over the existing grid row by key.
            ' The query joins Vacancies, so an interview without a vacancy returns nothing and its
            ' row keeps the old values.
            dtInterviews.Merge(RRdata.DataServer.SQLQuery(String.Format(sql, SqlText(Id))))
            BindingSource1.ResumeBinding()
            BindingSource1.ResetBindings(False)
        End If

    End Sub

    ''' <summary>
    ''' Returns False when the user cancels or the save fails. An exception shows the message and still returns
    ''' True.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Try
            DataSource.EndEdits()
            If dsData.HasChanges Then
                Select Case MessageBox.Show("Do you want to save changes to Interviews ?", "Interviews Closing",
                                     MessageBoxButtons.YesNoCancel)
                    Case DialogResult.Yes
                        SaveChanges()
                        If saveFailed Then Return False
                        CloseDown()
                        Return True
                    Case DialogResult.No
                        CloseDown()
                        Return True
                    Case DialogResult.Cancel
                        Return False
                End Select
            End If
            CloseDown()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Application.ShowStatus(Me, "Ready")
        End Try
        Return True

    End Function

    Private Sub CloseDown()

        If BindingSource1 IsNot Nothing Then BindingSource1.Dispose()
        DataSource = Nothing
        RibbonControl1.Dispose()
        doc = Nothing
        Me.Close()

    End Sub

    Private Sub SaveChanges()

        Dim dvInterviews As DataView
        Dim row As DataRow
        ' One view serves the whole loop; its filter is changed for each modified row.
        dvInterviews = New DataView(dsData.Tables("Interviews"))
        dvInterviews.RowStateFilter = DataViewRowState.OriginalRows

        saveFailed = False
        Try
            ' Row states are read here, so this loop has to run while the edits are still pending.
            For Each row In dsData.Tables("Interviews").Rows
                Select Case row.RowState
                    Case DataRowState.Added
                        logList.Add(row(0))
                        diaryList.Add(row(0))
                    Case DataRowState.Modified
                        dvInterviews.RowFilter = String.Format("InterviewId = '{0}'", row(0))
                        ' dvInterviews shows original row versions, so this compares the saved
                        ' InterviewDate with the edited one. Only new rows and rows whose date
                        ' changed get a log and a diary entry; other edits are saved without them.
                        If Not Object.Equals(row("InterviewDate"), dvInterviews(0)("InterviewDate")) Then
                            logList.Add(row(0))
                            diaryList.Add(row(0))
                        End If

                End Select
            Next
            MakeEntries()
            DataSource.Save()
        Catch ex As Exception
            saveFailed = True
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a shortlist row in CandidatesList2 from interview Id, with interview number "1", all
    ''' stage flags False and CompanyId empty. Returns the new key.
    ''' </summary>
    Private Function CreateShortList(Id As String) As String

        Dim dr1 As DataRow = Nothing

        Try

            Dim dr0 As DataRow = dsData.Tables("Interviews").Rows.Find(Id)

            dr1 = dsData.Tables("CandidatesList2").NewRow()
            dr1(0) = Application.Factory.GetStringKey
            dr1("RegDate") = Date.Today
            dr1("UserName") = Application.LoginName
            dr1("Userid") = RRdata.userId
            dr1("InterviewNumber") = "1"
            dr1("ContactId") = dr0("CandidateId").ToString
            dr1("ClientId") = dr0("ClientId").ToString
            dr1("JobNumber") = dr0("VacancyId").ToString
            dr1("DisplayName") = dr0("CandidateName").ToString
            dr1("Interview1") = dr0("InterviewDate")
            dr1("Interviewer") = dr0("ClientName")
            dr1("Lastupdate") = Date.Now
            dr1("ContactSource") = ""
            dr1("Position") = dr0("Job").ToString
            dr1("ClientName") = dr0("ClientName").ToString
            dr1("Company") = dr0("Company").ToString
            dr1("CompanyId") = ""
            dr1("Interested") = False
            dr1("NotInterested") = False
            dr1("CVReceived") = False
            dr1("CVRevised") = False
            dr1("CVSent") = False
            dr1("ToBeArranged") = False
            dr1("Rejected") = False
            dr1("Offered") = False
            dr1("Accepted") = False
            dr1("Withdrawn") = False
            dr1.EndEdit()

            dsData.Tables("CandidatesList2").Rows.Add(dr1)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return dr1(0)

    End Function

    Private Sub MakeEntries()
        Dim Id As String
        Dim dr0, dr1 As DataRow

        If diaryList.Count <> 0 Then
            For Each Id In diaryList
                dr0 = dsData.Tables("Interviews").Rows.Find(Id)
                ' Deleted rows get no diary entry.
                If dr0.RowState <> DataRowState.Deleted Then
                    dr1 = RRdata.DiaryData.GetNewEntry
                    dr1("ItemDate") = CDate(dr0("InterviewDate")).Date
                    ' A TimeOfDay of "14:30:00" gives "14:30", and the diary date keeps only the
                    ' day part.
                    dr1("Time") = CDate(dr0("InterviewDate")).TimeOfDay.ToString.Substring(0, 5)
                    dr1("Subject") = "Interview for " + dr0("CandidateName") + " at " + dr0("Company")
                    dr1("Type") = 5
                    dr1("ContactId") = dr0("CandidateId").ToString
                    dr1("Username") = dr0("Username")
                    dr1("Icon") = 1
                    dr1("UserId") = RRdata.userId
                    dr1("RegDate") = Date.Now
                    dr1.EndEdit()

                    RRdata.DiaryData.DiaryTable.Rows.Add(dr1)
                    ' Quotes are doubled before the text goes to AddToOutlook.
                    RRdata.DiaryData.AddToOutlook(CDate(dr0("InterviewDate")), dr1("Subject").ToString.Replace("'", "''"), dr0("Notes").ToString.Replace("'", "''"), 1)
                End If
            Next
        End If

        If logList.Count <> 0 Then
            For Each Id In logList
                dr0 = dsData.Tables("Interviews").Rows.Find(Id)
                DataSource.CreateLog(0, dr0("CandidateId").ToString, "Interview at " + dr0("Company").ToString + " on " + CDate(dr0("InterviewDate")).ToString("dd MMM yyyy H:mm"), "", 5, Date.Now, "")
            Next
        End If

    End Sub

    Private Sub BarButtonItem13_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem13.ItemClick
        Try

            For Each rowView As DataRowView In BindingSource1
                ' Nulls in Boolean, String and Integer columns become False, "" and 0 across all
                ' loaded rows; columns of other types, such as dates, stay null. Column names come
                ' from dsData's table, which the grid table was cloned from.
                For Each col As DataColumn In dsData.Tables("Interviews").Columns
                    If rowView.Row.IsNull(col.ColumnName) Then
                        If col.DataType Is GetType(Boolean) Then
                            rowView(col.ColumnName) = False
                        ElseIf col.DataType Is GetType(String) Then
                            rowView(col.ColumnName) = ""
                        ElseIf col.DataType Is GetType(Integer) Then
                            rowView(col.ColumnName) = 0
                        End If
                    End If
                Next
            Next
            BindingSource1.EndEdit()
            Application.ShowStatus(Me, "Nulls removed from Interview records")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BarButtonItem14_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem14.ItemClick
        If BindingSource1.Count = 0 Then Exit Sub

        Try

            ' SelectAll needs MultiSelect. The previous setting is put back afterwards.
            Dim wasMultiSelect As Boolean = DataGridView2.MultiSelect
            DataGridView2.MultiSelect = True
            DataGridView2.SelectAll()
            DataGridView2.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.SetDataObject(DataGridView2.GetClipboardContent)
            DataGridView2.MultiSelect = wasMultiSelect

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        ' With PersonalViewsOnly set, the view stays on the login user.
        If RRdata.PersonalViewsOnly Then Exit Sub
        Dim TeamSelector As TeamsExplorer = Nothing
        Try
            TeamSelector = New TeamsExplorer
            If TeamSelector.ShowDialog() = DialogResult.OK Then

                selectedUsers = TeamSelector.selectedUsers

                ' selectedUsers has already been replaced by the dialog's list. An empty list
                ' without allUsers leaves the caption and the grid as they are until the next
                ' reload, which then returns nothing.
                If selectedUsers.Count = 0 And Not TeamSelector.allUsers Then Exit Sub
                BarButtonItem1.Caption = TeamSelector.selectedItem

                If TeamSelector.allUsers Then
                    GetAllUsers()
                Else
                    GetSelectedUsers(selectedUsers)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            TeamSelector.Dispose()
        End Try
    End Sub

    Private Sub GetAllUsers()

        ' The culture is switched to en-US for the load and put back to RRdata.currentCulture in
        ' Finally.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            Cursor.Current = Cursors.WaitCursor
            Application.ShowStatus(Me, "Please wait while the data is read for the selected users")

            BindingSource1.EndEdit()
            BindingSource1.RemoveFilter()

            BindingSource1.SuspendBinding()
            dtInterviews.Clear()
            Dim sql As String = "SELECT Interviews.*, Contacts.MobileTel, Contacts.JobTitle, Vacancies.VacancyId as VacancyNo 
                                            FROM Interviews INNER JOIN 
                                            Vacancies ON Interviews.VacancyId = Vacancies.JobNumber INNER JOIN 
                                            Contacts ON Interviews.CandidateId = Contacts.ContactId 
                                            Where Interviews.InterviewDate >= '{0}T00:00:00' AND Interviews.InterviewDate <= '{1}T23:59:59' 
                                            Order by Interviews.Username, Interviews.InterviewDate"
            dtInterviews.Merge(RRdata.DataServer.SQLQuery(String.Format(sql, startDate.ToString("yyyy-MM-dd"), endDate.ToString("yyyy-MM-dd"))))
            Dim sql2 As String = "SELECT Interviews.*, Contacts.MobileTel, Contacts.JobTitle FROM Interviews INNER JOIN 
                                            Contacts ON Interviews.CandidateId = Contacts.ContactId 
                                            Where Interviews.VacancyId is null AND Interviews.InterviewDate >= '{0}T00:00:00' AND Interviews.InterviewDate <= '{1}T23:59:59' 
                                            Order by Interviews.Username, Interviews.InterviewDate"
            dtInterviews.Merge(RRdata.DataServer.SQLQuery(String.Format(sql2, startDate.ToString("yyyy-MM-dd"), endDate.ToString("yyyy-MM-dd"))))
            BindingSource1.ResumeBinding()
            BindingSource1.ResetBindings(False)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
            Application.ShowStatus(Me, "Double click a row to edit an Interview")
        End Try
    End Sub

    Private Sub GetSelectedUsers(users As List(Of String))

        ' Dates are sent as whole days. With a start on the 4th and an end on the 10th, the range
        ' runs from the 4th at 00:00:00 to the 10th at 23:59:59 inclusive, so a start equal to the
        ' end gives one day.
        Dim sql As String = "SELECT Interviews.*, Contacts.MobileTel, Contacts.JobTitle, Vacancies.VacancyId as VacancyNo 
                                            FROM Interviews INNER JOIN 
                                            Vacancies ON Interviews.VacancyId = Vacancies.JobNumber INNER JOIN 
                                            Contacts ON Interviews.CandidateId = Contacts.ContactId 
                                            Where Interviews.Username = '{0}' AND Interviews.InterviewDate >= '{1}T00:00:00' AND Interviews.InterviewDate <= '{2}T23:59:59' 
                                            Order by Interviews.Username, Interviews.InterviewDate"
        Dim sql2 As String = "SELECT Interviews.*, Contacts.MobileTel, Contacts.JobTitle FROM Interviews INNER JOIN 
                                            Contacts ON Interviews.CandidateId = Contacts.ContactId 
                                            Where VacancyId is null AND Interviews.Username = '{0}' AND Interviews.InterviewDate >= '{1}T00:00:00' AND Interviews.InterviewDate <= '{2}T23:59:59' 
                                            Order by Interviews.Username, Interviews.InterviewDate"

        Try
            Cursor.Current = Cursors.WaitCursor
            Application.ShowStatus(Me, "Please wait while the data is read for the selected users")

            BindingSource1.EndEdit()
            BindingSource1.RemoveFilter()

            BindingSource1.SuspendBinding()
            dtInterviews.Clear()
            ' Each user costs two queries. The first returns interviews whose VacancyId matches a
            ' vacancy and adds VacancyNo; the second returns interviews with no VacancyId. An
            ' interview whose VacancyId matches no JobNumber is in neither result. An empty list
            ' leaves the grid empty.
            For Each user In users
                dtInterviews.Merge(RRdata.DataServer.SQLQuery(String.Format(sql, SqlText(user), startDate.ToString("yyyy-MM-dd"), endDate.ToString("yyyy-MM-dd"))))
                dtInterviews.Merge(RRdata.DataServer.SQLQuery(String.Format(sql2, SqlText(user), startDate.ToString("yyyy-MM-dd"), endDate.ToString("yyyy-MM-dd"))))
            Next
            BindingSource1.ResumeBinding()
            BindingSource1.ResetBindings(False)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            Application.ShowStatus(Me, "Double click a row to edit an Interview")
            ' This method does not set the culture itself; it only restores RRdata.currentCulture.
            System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try

    End Sub

    Private Sub BarButtonItem10_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem10.ItemClick

        Try

            ' Refresh always reloads through selectedUsers, so an all-users view is replaced by
            ' the users from the last selection.
            GetSelectedUsers(selectedUsers)

            Application.ShowStatus(Me, "Ready")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        SplitContainer1.Panel1Collapsed = False

        ' Opens the booking panel at 300 pixels; Load collapsed it with a minimum size of 0.
        SplitContainer1.SplitterDistance = 300

    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        ' Only the candidate and the client are checked; the date is always the picker's current
        ' value.
        If String.IsNullOrEmpty(newInterviewCandidateId) Or String.IsNullOrEmpty(newInterviewClientId) Then
            MessageBox.Show("You must drag in a candidate and client/vacancy and set the interview date")
            Exit Sub
        End If

        SplitContainer1.Panel1Collapsed = True
        newInterviewDate = DateTimePicker1.Value

        Dim drClient = DataSource.FindContact(newInterviewClientId)

        Dim drInterview = dsData.Tables("Interviews").NewRow
        drInterview(0) = Application.Factory.GetStringKey
        Dim newInterviewId = drInterview(0).ToString

        If Not String.IsNullOrEmpty(newInterviewVacancyId) Then
            Dim drVacancy = DataSource.FindVacancy(newInterviewVacancyId)
            drInterview("VacancyId") = drVacancy(0).ToString
            drInterview("Job") = drVacancy("JobTitle").ToString
            drInterview("Company") = drVacancy("Company").ToString
            drInterview("ClientName") = drVacancy("DisplayName").ToString
            drInterview("ClientId") = drVacancy("ContactId").ToString
            drInterview("Interviewer") = drVacancy("DisplayName").ToString
            drInterview("InterviewerId") = drVacancy("ContactId").ToString
        Else
            drInterview("Company") = drClient("Company").ToString
            drInterview("ClientName") = drClient("DisplayName").ToString
            drInterview("ClientId") = drClient("ContactId").ToString
            drInterview("Interviewer") = drClient("DisplayName").ToString
            drInterview("InterviewerId") = drClient("ContactId").ToString
        End If

        ' Address and telephone always come from the client contact, even when a vacancy supplied
        ' the names.
        drInterview("Address1") = drClient("Address1").ToString
        drInterview("Address2") = drClient("Address2").ToString
        drInterview("Address3") = drClient("Address3").ToString
        drInterview("Telephone") = drClient("WorkTel").ToString
        drInterview("Postcode") = drClient("Postcode").ToString
        drInterview("City") = drClient("City").ToString
        drInterview("Username") = Application.LoginName
        drInterview("RegDate") = Date.Now
        drInterview("IsFinalInterview") = False
        drInterview("InterviewNo") = 1
        drInterview("Notified") = False
        drInterview("CompanyId") = drClient("CompanyId").ToString
        drInterview("UserId") = RRdata.userId
        drInterview("InterviewDate") = newInterviewDate
        drInterview("CandidateId") = newInterviewCandidateId
        drInterview("CandidateName") = TextBox1.Text
        dsData.Tables("Interviews").Rows.Add(drInterview)
        DataSource.Save()
        ClearNewItems()

        BarButtonItem10.PerformClick()
        ' The new row is looked for in the reloaded grid table. The booking logs are therefore
        ' written only when the login name is in selectedUsers and the interview date lies in the
        ' current range.
        For Each rowRef As DataRow In dtInterviews.Rows
            If rowRef.RowState <> DataRowState.Deleted Then
                If Object.Equals(rowRef("InterviewId"), newInterviewId) Then
                    DataSource.CreateLog(0, rowRef("CandidateId").ToString, "New Interview booked at " + rowRef("Company").ToString + " on " + CDate(rowRef("InterviewDate")).ToString("dd MMM yyyy HH:mm"), "", 5, Date.Now, "")
                    DataSource.CreateLog(0, rowRef("ClientId").ToString, "New Interview booked for " + rowRef("CandidateName").ToString + " on " + CDate(rowRef("InterviewDate")).ToString("dd MMM yyyy HH:mm"), "", 5, Date.Now, "")
                    If Not String.IsNullOrEmpty(rowRef("VacancyId").ToString) Then
                        DataSource.CreateLog(1, rowRef("VacancyId").ToString, "New Interview booked for " + rowRef("CandidateName").ToString + " at " + rowRef("Company").ToString + " on " + CDate(rowRef("InterviewDate")).ToString("dd MMM yyyy HH:mm"), "", 5, Date.Now, "")
                    End If
                    Exit For
                End If
            End If
        Next
        Application.ShowStatus(Me, "New interview created")

    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        SplitContainer1.Panel1Collapsed = True
        ClearNewItems()
    End Sub

    Private Sub ClearNewItems()
        TextBox1.Clear()
        TextBox2.Clear()
        TextBox3.Clear()
        TextBox4.Clear()
        newInterviewCandidateId = ""
        newInterviewClientId = ""
        newInterviewVacancyId = ""
        newInterviewDate = Nothing
    End Sub

    Private Sub Panel1_DragEnter(sender As Object, e As DragEventArgs) Handles SplitContainer1.Panel1.DragEnter
        ' triggers when you have dragged something *over* the target control
        e.Effect = DragDropEffects.All

    End Sub

    Private Sub Panel1_DragDrop(sender As Object, e As DragEventArgs) Handles SplitContainer1.Panel1.DragDrop
        Dim type As String
        Dim Id As String
        Dim values() As String
        Dim dr As DataRow

        Dim sql As String = "SELECT ProfileInstances.HasItem FROM ProfileInstances INNER JOIN 
                                        Profiles ON ProfileInstances.ProfileId = Profiles.ProfileId 
                                        WHERE ContactId ='{0}' AND ((Profiles.Description LIKE 'childcare disquali%' AND ProfileInstances.HasItem ='True') 
                                                                    OR (Profiles.Description= 'registration pack' AND ProfileInstances.HasItem ='True') 
                                                                    OR (Profiles.Description= 'right to work uk' AND ProfileInstances.HasItem ='True'))"
        Dim dso As DataObject = e.Data
        If dso.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            ' The drop payload is "type,id" text: type 0 is a contact and type 1 is a vacancy.
            ' Other types are ignored.
            values = dso.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            If values.Length < 2 Then Exit Sub
            type = values(0)
            Id = values(1)
            Select Case type

                Case "0"
                    dr = DataSource.FindContact(Id)
                    If dr Is Nothing Then Exit Sub
                    ' Column 1 is the contact type: 1 is taken as a client and 2 as a candidate.
                    ' Other types are ignored.
                    Select Case dr(1)

                        Case 1
                            ' Client
                            TextBox2.Text = dr("DisplayName").ToString
                            TextBox3.Text = dr("Company").ToString
                            newInterviewClientId = dr("ContactId").ToString
                        Case 2
                            If Application.Settings.IsCyraVik Then
                                Dim CrisisTable As DataTable = RRdata.DataServer.SQLQuery(String.Format(sql, SqlText(dr("ContactId").ToString)))
                                ' Exactly three rows must come back, one per required profile
                                ' flag. Fewer means a check is missing, and a duplicate profile
                                ' instance also makes the count differ and blocks the candidate.
                                If CrisisTable.Rows.Count <> 3 Then
                                    MessageBox.Show("Candidate requires further checks. Please contact Compliance.")
                                    CrisisTable.Dispose()
                                    ' Cancelling clears every dropped item, including a client or
                                    ' vacancy dropped earlier, and hides the panel.
                                    Button16.PerformClick()
                                    Exit Sub
                                End If
                            End If
                            TextBox1.Text = dr("DisplayName").ToString
                            newInterviewCandidateId = dr("ContactId").ToString
                    End Select
                Case "1"
                    dr = DataSource.FindVacancy(values(1).ToString)
                    If dr IsNot Nothing Then
                        ' Dropping a vacancy also sets the client to the vacancy's contact. A
                        ' later client drop does not clear newInterviewVacancyId, so Button15
                        ' still takes job, company and client name from the vacancy.
                        newInterviewVacancyId = dr(0).ToString
                        newInterviewClientId = dr("ContactId").ToString
                        TextBox2.Text = dr("DisplayName").ToString
                        TextBox3.Text = dr("Company").ToString
                        TextBox4.Text = dr("JobTitle").ToString
                    End If
            End Select
        End If
    End Sub

    Private Sub BarButtonItem3_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        If DataGridView2.SelectedRows.Count <> 1 Then Exit Sub

        Dim Id As String
        Dim rowIndex As Integer
        rowIndex = DataGridView2.SelectedRows(0).Index
        BindingSource1.Position = rowIndex

        Dim oldInterviewRowView As DataRowView = BindingSource1.Current
        Dim newInterviewId As String = GetNewInterview()
        Dim drNew As DataRow = dsData.Tables("Interviews").Rows.Find(newInterviewId)
        drNew.BeginEdit()
        Id = drNew(0).ToString
        ' Values are copied by ordinal from the selected row. dtInterviews is a clone of the
        ' Interviews table, so ordinals 0 to 25 line up with it; reordering or inserting
        ' Interviews columns changes what each line copies. Column 12 is incremented, columns 6
        ' and 23 get the current time, column 8 becomes False, and columns 17 and 18 are emptied.
        drNew(1) = oldInterviewRowView(1)
        drNew(2) = oldInterviewRowView(2)
        drNew(3) = oldInterviewRowView(3)
        drNew(4) = oldInterviewRowView(4)
        drNew(5) = oldInterviewRowView(5)
        drNew(6) = Date.Now()
        drNew(7) = oldInterviewRowView(7)
        drNew(8) = False
        drNew(9) = oldInterviewRowView(9)
        drNew(10) = oldInterviewRowView(10)
        drNew(11) = oldInterviewRowView(11)
        drNew(12) = oldInterviewRowView(12) + 1
        drNew(13) = oldInterviewRowView(13)
        drNew(14) = oldInterviewRowView(14)
        drNew(15) = oldInterviewRowView(15)
        drNew(16) = oldInterviewRowView(16)
        drNew(17) = ""
        drNew(18) = ""
        drNew(19) = oldInterviewRowView(19)
        drNew(20) = oldInterviewRowView(20)
        drNew(21) = oldInterviewRowView(21)
        drNew(22) = oldInterviewRowView(22)
        drNew(23) = Date.Now()
        drNew(24) = oldInterviewRowView(24)
        drNew(25) = oldInterviewRowView(25)
        drNew.EndEdit()

        BindingSource1.EndEdit()
        ' The new row is saved before InterviewEdit opens, and the editor is given only its Id.
        DataSource.Save()
        Dim edit As InterviewEdit = New InterviewEdit(Id, False)
        edit.ShowDialog()
        edit.Dispose()

        BarButtonItem10.PerformClick()
        ' The row is read after the reload, so the logs show the date set in InterviewEdit. As
        ' with a new booking, nothing is logged if the row falls outside the loaded users or
        ' dates.
        For Each rowRef As DataRow In dtInterviews.Rows
            If rowRef.RowState <> DataRowState.Deleted Then
                If Object.Equals(rowRef("InterviewId"), Id) Then
                    DataSource.CreateLog(0, rowRef("CandidateId").ToString, "Further Interview booked at " + rowRef("Company").ToString + " on " + CDate(rowRef("InterviewDate")).ToString("dd MMM yyyy HH:mm"), "", 5, Date.Now, "")
                    DataSource.CreateLog(0, rowRef("ClientId").ToString, "Further Interview booked for " + rowRef("CandidateName").ToString + " on " + CDate(rowRef("InterviewDate")).ToString("dd MMM yyyy HH:mm"), "", 5, Date.Now, "")
                    If Not String.IsNullOrEmpty(rowRef("VacancyId").ToString) Then
                        DataSource.CreateLog(1, rowRef("VacancyId").ToString, "Further Interview booked for " + rowRef("CandidateName").ToString + " at " + rowRef("Company").ToString + " on " + CDate(rowRef("InterviewDate")).ToString("dd MMM yyyy HH:mm"), "", 5, Date.Now, "")
                    End If
                    Exit For
                End If
            End If
        Next
        Application.ShowStatus(Me, "New interview created")
    End Sub

    Private Sub DataGridView2_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DataGridView2.RowPostPaint
        ' The team prefix is applied when the Username cell is formatted.
    End Sub

    Private Sub DataGridView2_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView2.CellFormatting
        If UserTeams IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso DataGridView2.Columns(e.ColumnIndex).Name = "Username" Then
            Dim Team As String = Nothing
            ' Only the shown text becomes "Team/user"; the bound value keeps the bare name.
            ' Users without a team keep the bare name.
            If e.Value IsNot Nothing AndAlso UserTeams.TryGetValue(e.Value.ToString, Team) Then
                e.Value = Team + "/" + e.Value.ToString
                e.FormattingApplied = True
            End If
        End If
    End Sub

    Private Sub BarButtonItem11_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem11.ItemClick
        Dim Id As String

        ' One selected row opens a single Outlook message; several go to the Emailer2 form as
        ' recipients.
        If DataGridView2.SelectedRows.Count = 1 Then
            Dim rowIndex As Integer = DataGridView2.SelectedRows(0).Index
            Dim candidateId As String = BindingSource1.Item(rowIndex)("CandidateId").ToString

            Dim emailAddress As String = RRdata.DataServer.GetItem("Contacts", candidateId, "Email")
            Dim ooe As New OutlookDirect(Me, candidateId, emailAddress, DataSource)
            ooe.RecipientName = BindingSource1.Item(rowIndex)("CandidateName").ToString
            ooe.ShowEmail()
        Else
            Dim email As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", DataSource)
            Dim candidateId As String
            Dim emailAddress As String

            Try
                Cursor.Current = Cursors.WaitCursor

                For Each rowIndex As DataGridViewRow In DataGridView2.SelectedRows
                    candidateId = BindingSource1.Item(rowIndex.Index)("CandidateId").ToString
                    emailAddress = RRdata.DataServer.GetItem("Contacts", candidateId, "Email")
                    email.SetCallingDoc(doc)
                    email.Recipient(candidateId, emailAddress)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub BarButtonItem12_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem12.ItemClick
        Dim phoneNumbers As ArrayList
        Dim count As Integer = 0
        Dim numbers As System.Text.StringBuilder
        Dim tel As String
        Dim TextDialog As QuickText
        Dim txt As String

        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

        phoneNumbers = New ArrayList
        count = 0
        numbers = New System.Text.StringBuilder

        Try
            For Each rowIndex As DataGridViewRow In DataGridView2.SelectedRows
                If Not String.IsNullOrEmpty(BindingSource1.Item(rowIndex.Index)("MobileTel").ToString.Trim) Then
                    Dim candidateId As String = BindingSource1.Item(rowIndex.Index)("CandidateId").ToString
                    tel = MobileTelConditioning(BindingSource1.Item(rowIndex.Index)("MobileTel").ToString)
                    If tel IsNot Nothing Then
                        numbers.Append(tel)
                        If Not RRdata.SMS Is Nothing Then
                            ' Each entry is "tel" or, when RRdata.SMS is set, "tel|full name|first
                            ' word of name", and entries are joined with commas. Rows with no
                            ' usable number are skipped.
                            Dim names() = BindingSource1.Item(rowIndex.Index)("CandidateName").ToString.Split(New Char() {" "c})
                            numbers.Append("|" + BindingSource1.Item(rowIndex.Index)("CandidateName").ToString)
                            numbers.Append("|" + names(0))
                        End If
                        numbers.Append(",")
                        phoneNumbers.Add(candidateId)
                        count += 1
                    End If
                End If
            Next

            If count = 0 Then Exit Sub
            ' Removes the trailing comma; count > 0 guarantees there is one.
            numbers.Length = numbers.Length - 1

            TextDialog = New QuickText(numbers.ToString)
            If TextDialog.ShowDialog = DialogResult.Cancel Then
                TextDialog.Dispose()
                Exit Sub
            End If
            txt = TextDialog.GetText
            TextDialog.Dispose()

            If phoneNumbers.Count = 0 Then Exit Sub

            For Each id As String In phoneNumbers
                DataSource.CreateLog(0, id, "Text Message Sent: " + txt, txt, 4, Date.Now, "")
                Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contacts Set LastUpdate = '{0}' Where ContactId ='{1}'", Date.Now.ToString("yyyy-MM-ddTHH:mm:ss", System.Globalization.CultureInfo.InvariantCulture), SqlText(id)))
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Everything except digits is removed first, so "+44 7123 456789" arrives as 447123456789. A
    ''' leading 0 is replaced by 44, so 07123456789 gives 447123456789, and a leading 7 gets 44 in
    ''' front. Empty input returns Nothing.
    ''' </summary>
    Private Function MobileTelConditioning(rawNumber As String) As String
        rawNumber = rawNumber.Trim
        rawNumber = New String(rawNumber.Where(Function(c) Char.IsDigit(c)).ToArray)

        If String.IsNullOrEmpty(rawNumber) Then Return Nothing
        If Not IsNumeric(rawNumber) Then Return Nothing


        If rawNumber.StartsWith("00") Then
            Return MobileTelCheck(rawNumber.Substring(2))
        ElseIf rawNumber.StartsWith("0") Then
            Return MobileTelCheck("44" + rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("+") Then
            Return MobileTelCheck(rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("7") Then
            Return MobileTelCheck("44" + rawNumber)
        ElseIf rawNumber.StartsWith("44") Then
            Return MobileTelCheck(rawNumber)
        Else
            Return MobileTelCheck(rawNumber)
        End If
    End Function
    Private Function MobileTelCheck(number As String) As String
        ' When any service row has ServiceType 23, numbers shorter than 12 digits are dropped:
        ' 447123456789 (12 digits) passes and 44712345678 (11 digits) does not.
        If RRdata.dtServices.Select.Count(Function(p) p("ServiceType") = 23) > 0 Then
            ' UK Number only
            If number.Length < 12 Then
                Return Nothing
            Else
                Return number
            End If
        Else
            Return number
        End If
    End Function

    Private Function SqlText(value As Object) As String
        ' Doubles single quotes so the value can sit inside a quoted SQL literal; Nothing gives
        ' "".
        If value Is Nothing Then Return ""
        Return value.ToString.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Handles both date editors, and reloads through selectedUsers like Refresh.
    ''' </summary>
    Private Sub BarEditItem1_EditValueChanged(sender As Object, e As EventArgs) Handles BarEditItem1.EditValueChanged, BarEditItem2.EditValueChanged
        startDate = CDate(BarEditItem1.EditValue)
        endDate = CDate(BarEditItem2.EditValue)
        GetSelectedUsers(selectedUsers)

    End Sub

    Private Sub BarButtonItem4_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem4.ItemClick

        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

        Try
            Dim rowIndex As Integer = DataGridView2.SelectedRows(0).Index
            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Item(rowIndex)("CandidateName"), BindingSource1.Item(rowIndex)("CandidateId"), RRModule.Candidates)
        Catch ex As Exception
            MessageBox.Show("Cannot open form")
        End Try

    End Sub
End Class
