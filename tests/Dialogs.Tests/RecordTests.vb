' The dialogs that write into the open record or straight to the data server: the value entered
' reaches the row, and is saved where the dialog saves.
<Collection("Server")>
Public Class RecordTests
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    ''' <summary>
    ''' A candidate on the data server, opened as the active record the way a record window opens it.
    ''' </summary>
    Private Shared Function OpenContact(name As String) As BusinessComponent
        Dim id As String = RSObjectModel.Application.Factory.GetStringKey
        ' The candidate is inserted straight on the server. The name fills FirstName and builds
        ' DisplayName as the name followed by " Test".
        Assert.True(RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, FirstName, LastName, DisplayName, Company, Descriptor, Type) Values ('{0}', '{1}', 'Test', '{1} Test', 'Acme', 2, 'Candidate')", id, name)))
        Dim record As New BusinessComponent
        ' GetContactData loads that row into the record's tables and returns True when it finds
        ' the row.
        Assert.True(record.GetContactData(id))
        ' The dialogs that write into the open record take only an id. They reach the record
        ' through ActiveDocument's DataObject, so this line must run before any of those dialogs
        ' opens.
        RSObjectModel.Application.ActiveDocument = New RSObjectModel.Document(name, "Contact", id, Nothing) With {.DataObject = record}
        Return record
    End Function

    ''' <summary>
    ''' Reads one column of one row back from the server as text, so a test checks what reached the
    ''' database, not just the in-memory row.
    ''' </summary>
    Private Shared Function Saved(table As String, id As String, column As String) As String
        Return RRdata.DataServer.GetItem(table, id, column).ToString
    End Function

    ''' <summary>
    ''' Each number is trimmed and kept as typed in its Template column, and stored as digits only
    ''' in the plain column. For example, " 020 7946-0001 " becomes "020 7946-0001" and
    ''' "02079460001". The plus sign, brackets and spaces drop out of the mobile number, and a box
    ''' left empty leaves its column empty.
    ''' </summary>
    <Fact>
    Public Sub EditTelsKeepsEachNumberAsTypedAndAsDigits()
        Dim record As BusinessComponent = OpenContact("Tel")
        Dim contact As DataRow = record.ContactsTable.Rows(0)
        ' contact(0) is the ContactId. TextBox1 feeds the work number and TextBox3 feeds the
        ' mobile number.
        Using dialog As New EditTels(contact(0).ToString, "Tel", "Test", "Candidate")
            dialog.Show()
            dialog.TextBox1.Text = " 020 7946-0001 "
            dialog.TextBox3.Text = "+44 (7700) 900123"
            dialog.Button1.PerformClick()
        End Using
        Assert.Equal(("020 7946-0001", "02079460001"), (contact("TelTemplate").ToString, contact("WorkTel").ToString))
        Assert.Equal(("+44 (7700) 900123", "447700900123"), (contact("MobileTelTemplate").ToString, contact("MobileTel").ToString))
        Assert.Equal("", contact("HomeTel").ToString)
    End Sub

    ''' <summary>
    ''' BankForm only adds rows to the open record's dataset. Nothing reaches the server until
    ''' SaveData runs on GetChanges, which returns "ok" when the save succeeds.
    ''' </summary>
    <Fact>
    Public Sub BankFormAddsTheCandidatesBankDetailsThatTheRecordSaves()
        Dim record As BusinessComponent = OpenContact("Bank")
        Dim id As String = record.ContactsTable.Rows(0)(0).ToString
        Using dialog As New BankForm(id)
            dialog.Show()
            dialog.Controls.Find("BankName", True).Single.Text = "First Bank"
            dialog.Controls.Find("SortCode", True).Single.Text = "12-34-56"
            dialog.Button1.PerformClick()
        End Using
        Assert.Equal("ok", RRdata.DataSave.SaveData(record.GetDataSet.GetChanges))
        Assert.Equal(("First Bank", "12-34-56"), (Saved("BankDetails", id, "BankName"), Saved("BankDetails", id, "SortCode")))
    End Sub

    <Fact>
    Public Sub OfferDetailsEditsTheShortlistsLatestOffer()
        Dim offers As DataTable = OpenContact("Offer").GetDataSet.Tables("Offers")
        ' Both offers belong to shortlist SL1, and the second one has the later DateOffered.
        For Each o As (Id As String, Position As String, Offered As Date) In {("O-OLD", "Junior", #1/1/2024#), ("O-NEW", "Senior", #2/1/2024#)}
            Dim row As DataRow = offers.NewRow
            row("OfferId") = o.Id
            row("ShortlistId") = "SL1"
            row("Position") = o.Position
            row("DateOffered") = o.Offered
            offers.Rows.Add(row)
        Next
        ' FindOffer returns Nothing for a shortlist with no offers.
        Assert.Null(OfferDetails.FindOffer(offers, "SL2"))
        ' OfferDetails edits the offer with the latest DateOffered on the shortlist, so the later
        ' position is shown and only that row changes. It finds the Offers table through the
        ' active record.
        Using dialog As New OfferDetails("SL1")
            dialog.Show()
            Assert.Equal("Senior", dialog.TextBox1.Text)
            dialog.NumericUpDown1.Value = 52000
            dialog.ComboBox2.Text = "Accepted"
            dialog.Button1.PerformClick()
        End Using
        ' Rows.Find relies on OfferId being the Offers table's primary key.
        Dim offer As DataRow = offers.Rows.Find("O-NEW")
        Assert.Equal((52000, "Accepted"), (CInt(offer("SalaryOffered")), offer("OfferStatus").ToString))
    End Sub

    ''' <summary>
    ''' SetField converts the text to the column's type. An equal value returns True without
    ''' touching the row, "250" is stored as the integer 250, text that cannot convert returns
    ''' False, and empty text stores DBNull.
    ''' </summary>
    <Fact>
    Public Sub CompanyDetailsSetFieldConvertsToTheColumnsType()
        Dim companies As New DataTable
        companies.Columns.Add("HeadCount", GetType(Integer))
        Dim company As DataRow = companies.Rows.Add(10)
        ' AcceptChanges makes the row Unchanged, so the next assert can show that writing an equal
        ' value does not mark the row Modified.
        company.AcceptChanges()
        Assert.True(CompanyDetails.SetField(company, "HeadCount", "10"))
        Assert.Equal(DataRowState.Unchanged, company.RowState)
        Assert.True(CompanyDetails.SetField(company, "HeadCount", "250"))
        Assert.Equal(250, company("HeadCount"))
        Assert.False(CompanyDetails.SetField(company, "HeadCount", "many"))
        Assert.True(CompanyDetails.SetField(company, "HeadCount", ""))
        Assert.True(company.IsNull("HeadCount"))
    End Sub

    ''' <summary>
    ''' The dialog starts from AttachmentName. A name with a folder in it is refused with a message
    ''' and Transfer stays False; a bare name is written to Saveas and sets Transfer to True.
    ''' </summary>
    <Fact>
    Public Sub CVAttachDetailTakesOnlyABareFileName()
        Dim entries As New DataTable
        For Each column As String In {"SenderName", "AttachmentName", "Saveas"}
            entries.Columns.Add(column)
        Next
        entries.Columns.Add("Transfer", GetType(Boolean))
        entries.Rows.Add("Ann", "cv.docx", "Don't Import", False)
        ' The dialog edits the DataRowView it is given, so its changes appear directly in the
        ' entries table.
        Dim entry As DataRowView = entries.DefaultView(0)
        Using dialog As New CVAttachDetail(entry)
            dialog.Show()
            Assert.Equal("cv.docx", dialog.TextBox1.Text)
            dialog.TextBox1.Text = "../cv.docx"
            Assert.Equal({"Please enter a file name without a folder"}, Dialogs.Answering(Sub() dialog.Button1.PerformClick()))
            Assert.False(CBool(entry("Transfer")))
            dialog.TextBox1.Text = "Ann Smith CV.docx"
            dialog.Button1.PerformClick()
        End Using
        Assert.Equal(("Ann Smith CV.docx", True), (entry("Saveas").ToString, CBool(entry("Transfer"))))
    End Sub

    ''' <summary>
    ''' UpdateSql must quote the apostrophe in the company name for the statement to run. The end
    ''' date must read back as the same day.
    ''' </summary>
    <Fact>
    Public Sub EmploymentDetailsUpdateIsSavedWithQuotes()
        Dim id As String = RSObjectModel.Application.Factory.GetStringKey
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Employments (EmploymentId, Company) Values ('{0}', 'Old')", id))
        Dim job As New Employment With {.EmploymentId = id, .Company = "O'Brien & Co", .JobTitle = "Clerk", .StartDate = #3/1/2020#, .EndDate = #6/30/2022#}
        Assert.True(RRdata.DataSave.SQLNonQuery(EmploymentDetails.UpdateSql(job)))
        Assert.Equal(("O'Brien & Co", "Clerk"), (Saved("Employments", id, "Company"), Saved("Employments", id, "JobTitle")))
        Assert.Equal(#6/30/2022#, CDate(Saved("Employments", id, "EndDate")))
    End Sub

    ''' <summary>
    ''' With False, InterviewEdit loads an existing interview by its id, which is why TextBox1
    ''' already shows the interviewer. OK writes the edits to the server.
    ''' </summary>
    <Fact>
    Public Sub InterviewEditSavesTheInterviewToTheServer()
        Dim id As String = RSObjectModel.Application.Factory.GetStringKey
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Interviews (InterviewId, CandidateName, Company, Job, Interviewer) Values ('{0}', 'Ann', 'Acme', 'Clerk', 'Bob')", id))
        Using dialog As New InterviewEdit(id, False)
            dialog.Show()
            Assert.Equal("Bob", dialog.TextBox1.Text)
            dialog.TextBox1.Text = "Carol"
            dialog.ComboBox1.Text = "Arranged"
            dialog.Button1.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        Assert.Equal(("Carol", "Arranged"), (Saved("Interviews", id, "Interviewer"), Saved("Interviews", id, "Status")))
    End Sub

    <Fact>
    Public Sub MarketMapEditMakesTheContactsEntry()
        Dim id As String = OpenContact("Map").ContactsTable.Rows(0)(0).ToString
        Using dialog As New MarketMapEdit(id)
            dialog.Show()
            ' Rows are found by their Tag, which holds the column name, not by their position.
            ' Cell 1 holds the value that OK saves.
            dialog.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Tag) = "Relationship").Cells(1).Value = "Hiring manager"
            dialog.Button1.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        Dim map As DataTable = RRdata.DataServer.SelectFromTable("MarketMap", String.Format("ContactId = '{0}'", id))
        Assert.Equal("Hiring manager", map.Rows(0)("Relationship").ToString)
    End Sub

    ''' <summary>
    ''' LeadClient and LeadCompany set the client and company as the dialog's own pickers would. OK
    ''' is refused until a company is set, and the lead is then saved open, with the contact's name
    ''' as ReferredBy.
    ''' </summary>
    <Fact>
    Public Sub LeadsCaptureSavesAnOpenLeadReferredByTheContact()
        Dim record As BusinessComponent = OpenContact("Lead")
        Dim id As String = record.ContactsTable.Rows(0)(0).ToString
        Using dialog As New LeadsCapture(id, "Lead Test")
            dialog.Show()
            dialog.LeadClient("Lead Test", id)
            Assert.Equal({"Please enter the company"}, Dialogs.Answering(Sub() dialog.Button1.PerformClick()))
            dialog.LeadCompany("Acme")
            dialog.TextBox3.Text = "Engineer"
            dialog.Button1.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        Dim lead As DataRow = RRdata.DataServer.SelectFromTable("Leads", String.Format("ClientId = '{0}'", id)).Rows(0)
        Assert.Equal(("Acme", "Engineer", "Lead Test", False), (lead("Company").ToString, lead("Position").ToString, lead("ReferredBy").ToString, CBool(lead("Closed"))))
    End Sub

    <Fact>
    Public Sub Contract2RefusesARateThatIsNotANumberAndSavesTheContract()
        ' Contract2 opens with an empty id, and its properties supply the company, job and ids.
        ' The Job value is saved as the contract's Description.
        Using dialog As New Contract2("") With {.Company = "Acme", .Job = "Welder", .CompanyId = "CO-T", .VacancyId = "V-T"}
            dialog.Show()
            dialog.TextBox1.Text = "twelve"
            dialog.TextBox2.Text = "20"
            ' A pay rate that is not a number is refused. A valid one, "12.50", is then saved as
            ' the decimal 12.5.
            Assert.Equal({"Please enter the pay rate"}, Dialogs.Answering(Sub() dialog.Button1.PerformClick()))
            dialog.TextBox1.Text = "12.50"
            dialog.Button1.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        Dim contract As DataRow = RRdata.DataServer.SelectFromTable("Contracts2", "VacancyId = 'V-T'").Rows(0)
        Assert.Equal(("Welder", 12.5D, 20D), (contract("Description").ToString, CDec(contract("PayRate")), CDec(contract("ChargeRate"))))
    End Sub

    <Fact>
    Public Sub SetCallPlanSpacesTheCalls()
        ' PlanDates(start, gap, count) returns count dates spaced gap days apart, beginning at
        ' start itself. Three calls seven days apart give start, start plus 7 days and start plus
        ' 14 days, all at the same time of day.
        Assert.Equal({#5/1/2024 10:00#, #5/8/2024 10:00#, #5/15/2024 10:00#}, SetCallPlan.PlanDates(#5/1/2024 10:00#, 7, 3))
        ' A count of zero gives no dates.
        Assert.Empty(SetCallPlan.PlanDates(#5/1/2024#, 7, 0))
    End Sub

    <Fact>
    Public Sub PrintVacancyPrintsTheFilledInFields()
        Dim vacancies As New DataTable
        vacancies.Columns.Add("JobTitle")
        vacancies.Columns.Add("Salary")
        vacancies.Columns.Add("StartDate", GetType(Date))
        vacancies.Columns.Add("Comments")
        Dim vacancy As DataRow = vacancies.Rows.Add(" Welder ", "", #7/4/2024#)
        ' Only filled-in fields are printed, as "Column: value". Text is trimmed and dates use the
        ' dd MMM yyyy form, so the empty Salary and the null Comments, which Rows.Add left DBNull,
        ' are skipped.
        Assert.Equal({"JobTitle: Welder", "StartDate: 04 Jul 2024"}, PrintVacancy.VacancyLines(vacancy))
    End Sub

    <Fact>
    Public Sub ClientTermsAddsTheTermsRowThatTheRecordSaves()
        Dim record As BusinessComponent = OpenContact("Terms")
        Dim id As String = record.ContactsTable.Rows(0)(0).ToString
        Dim agreed As String = ""
        Using dialog As New ClientTerms(id)
            ' The handler captures the contact id that TermsAgreed passes once the terms are
            ' added.
            AddHandler dialog.TermsAgreed, Sub(contact) agreed = contact
            dialog.Show()
            dialog.TextBox1.Text = "30 days"
            dialog.TextBox3.Text = "20%"
            dialog.Button1.PerformClick()
        End Using
        Assert.Equal("ok", RRdata.DataSave.SaveData(record.GetDataSet.GetChanges))
        Assert.Equal((id, "30 days", "20%"), (agreed, Saved("ClientTerms", id, "PaymentTerms"), Saved("ClientTerms", id, "Fee")))
        ' A second ClientTerms for the same contact must show the terms that were just saved.
        Using dialog As New ClientTerms(id)
            dialog.Show()
            Assert.Equal("30 days", dialog.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LogItem2RenamesAnExistingLogButNotToNothing()
        Dim logId As String = RSObjectModel.Application.Factory.GetStringKey
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into LogItems (LogItemId, ItemId, Subject) Values ('{0}', 'C-LOG', 'Entered')", logId))
        ' With False, LogItem2 edits the existing log found by its id. A subject of only a space
        ' is refused, so the subject is trimmed before it is checked.
        Using dialog As New LogItem2(logId, False, "Log Test")
            dialog.Show()
            Assert.Equal("Entered", dialog.TextBox1.Text)
            dialog.TextBox1.Text = " "
            Assert.Equal({"Please enter the subject of the log"}, Dialogs.Answering(Sub() dialog.Button1.PerformClick()))
            dialog.TextBox1.Text = "Registered by phone"
            dialog.Button1.PerformClick()
        End Using
        Assert.Equal("Registered by phone", Saved("LogItems", logId, "Subject"))
    End Sub

    ' A new log written in LogItem2 is saved under the user logged in.
    <Fact>
    Public Sub LogItem2SavesANewLogUnderTheUser()
        ' The new log takes its UserId from the user logged in. U1 is Admin's id on the test
        ' server.
        Dialogs.LogIn("Admin", "admin")
        ' With True, a new log is written for item C-NEWLOG instead of an existing one being
        ' loaded.
        Using dialog As New LogItem2("C-NEWLOG", True, "Log Test")
            dialog.Show()
            dialog.TextBox1.Text = "Rang about the role"
            dialog.Button1.PerformClick()
        End Using
        Assert.Equal({"U1"}, RRdata.DataServer.SQLQuery("Select UserId From LogItems Where ItemId = 'C-NEWLOG'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Sub

    ''' <summary>
    ''' The account needs both a handle and a token. OK saves a Services row with the ServiceType
    ''' and ConnectionString checked below, and adds it to the shared Services lookup table as well.
    ''' </summary>
    <Fact>
    Public Sub TwitterAccountNeedsATokenAndJoinsTheLookups()
        Dim services As DataTable = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services")
        Using dialog As New TwitterAccount
            dialog.Show()
            dialog.TextBox1.Text = "@acmejobs"
            Assert.Equal({"Please paste the account's access token"}, Dialogs.Answering(Sub() dialog.Button1.PerformClick()))
            dialog.TextBox3.Text = "tok-1"
            dialog.Button1.PerformClick()
        End Using
        Dim account As DataRow = services.Select("ServiceName = '@acmejobs'").Single
        Try
            Assert.Equal(("17", "tok-1"), (Saved("Services", account(0).ToString, "ServiceType"), Saved("Services", account(0).ToString, "ConnectionString")))
        Finally
            ' The row is removed from the shared lookup table so later tests do not see the
            ' account. The server row stays.
            services.Rows.Remove(account)
        End Try
    End Sub
    ''' <summary>
    ''' Two contacts get the same ChartParent but different CompanyIds. After OpenCompany("OC-A")
    ''' and a Yes answer, only the OC-A contact's ChartParent may be cleared.
    ''' </summary>
    <Fact>
    Public Sub ClearOrgChartClearsOnlyTheOpenCompanysChart()
        Dim record As BusinessComponent = OpenContact("Chart")
        Dim otherId As String = RSObjectModel.Application.Factory.GetStringKey
        Assert.True(RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, FirstName, LastName, DisplayName, Descriptor) Values ('{0}', 'Other', 'Test', 'Other Test', 1)", otherId)))
        Dim own As DataRow = record.ContactsTable.Rows(0)
        ' FindContact returns the second contact's row from the record's data, so both rows being
        ' changed live in the same tables.
        Dim other As DataRow = record.FindContact(otherId)
        own("CompanyId") = "OC-A" : own("ChartParent") = "XXX"
        other("CompanyId") = "OC-B" : other("ChartParent") = "XXX"
        Using chart As New OrgChart
            chart.Show()
            record.OpenCompany("OC-A")
            ' Yes is given to every modal form that the clear button opens.
            Dialogs.Handling(Sub(f) f.DialogResult = DialogResult.Yes, Sub() chart.ToolStripButton1.PerformClick())
        End Using
        Assert.Equal(("", "XXX"), (own("ChartParent").ToString, other("ChartParent").ToString))
    End Sub
End Class
