''' <summary>
''' Dialog that records a candidate's placement in a vacancy. On load it fills the currency list and
''' the start-date picker. On OK (Button1) it writes log entries, SQL updates, Outlook appointments
''' and diary callbacks, depending on which checkboxes are ticked. Two pop-up menus (Button3,
''' Button4) let the user pick a contact source or status, and each pick is written to the database
''' at once. The caller passes a contact id and job number, may preset StartDate, and after an OK
''' result reads Currency, StartSalary, BillableSalary, SetClosed and AddToPlacements.
''' </summary>
Public Class Placed

    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private contactId As String, jobNumber As String, shortlistId As String
    ''' <summary>
    ''' startDate1 starts as the default Date, which Load, Button1 and the picker handler treat as
    ''' "no start date set"; closeVacancy is overwritten in Button1 before the caller reads it
    ''' through SetClosed.
    ''' </summary>
    Private closeVacancy As Boolean = True, ToPlacements As Boolean = True, startDate1 As Date = Nothing
    ''' <summary>
    ''' After OK, startingSalary holds the value written to the database (monthly when IsQuataRex),
    ''' while billSalary keeps the annual figure as typed.
    ''' </summary>
    Private startingSalary As Integer = 0, billSalary As Integer = 0
    Private currencySalary As String = ""
    ''' <summary>
    ''' Set only by a pick from the source menu; Button1 refuses to proceed without it when the
    ''' IsEnergize setting is on.
    ''' </summary>
    Private sourceUpdated As Boolean = False
    Private ContextMenu1 As ContextMenu

    Public Sub New(ByVal Id As String, ByVal job As String)

        InitializeComponent()

        ' Binds to the active document's data object, so the contact and vacancy lookups in
        ' Button1 search that document's tables.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet

        contactId = Id
        jobNumber = job.ToString

    End Sub

    Public ReadOnly Property Currency() As String
        Get
            Return currencySalary
        End Get
    End Property

    Public ReadOnly Property BillableSalary() As Integer
        Get
            Return billSalary
        End Get
    End Property

    Public ReadOnly Property StartSalary() As Integer
        Get
            Return startingSalary
        End Get
    End Property

    ''' <summary>
    ''' Can be set before the dialog is shown; Load then displays it instead of the "Not Entered"
    ''' placeholder.
    ''' </summary>
    Public Property StartDate() As Date
        Get
            Return startDate1
        End Get
        Set(ByVal Value As Date)
            startDate1 = Value
        End Set
    End Property

    Public ReadOnly Property AddToPlacements() As Boolean
        Get
            Return ToPlacements
        End Get
    End Property

    Public ReadOnly Property SetClosed() As Boolean
        Get
            Return closeVacancy
        End Get
    End Property

    Private Sub Placed_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        For Each drv As DataRowView In menuSource.Currencies
            ComboBox1.Items.Add(drv("TypeValue").ToString)
        Next

        DateTimePicker1.CustomFormat = "dd MMM yyyy"

        ' With no preset date, the picker shows the literal text "Not Entered" but holds today
        ' plus 30 days; Button1 checks for that text to tell whether the user ever chose a date.
        If startDate1 <> Nothing Then
            DateTimePicker1.Value = startDate1
        Else
            DateTimePicker1.CustomFormat = "'Not Entered'"
            startDate1 = Date.Today.Date.AddDays(30)
            DateTimePicker1.Value = startDate1
        End If

        Dim source As String = Datasource.ContactsTable.Rows.Find(contactId)("ContactSource").ToString

        Dim sRows = dtSettings.Select

        ' Pre-ticks the callback option when any settings row has Id 231.
        If sRows.Count(Function(a) a("Id") = 231) > 0 Then

            CheckBox10.Checked = True
        End If

        ' Attached only after the picker value is set above, so the programmatic assignment does
        ' not fire the handler and clear the placeholder format.
        AddHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged

    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. it's becomes
    ''' it''s; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlEscape(ByVal value As String) As String

        If value Is Nothing Then Return ""

        Return value.Replace("'", "''")

    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim drVacancy As DataRow = Nothing, drContact As DataRow = Nothing, drCoContact As DataRow = Nothing

        ' Forces en-US formatting while SQL text and log subjects are built; the Finally block
        ' puts currentCulture back even when an exception is shown.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        Try

            ' Blocks the OK step until a source has been picked through Button3's menu, and
            ' highlights that button as the way forward.
            If CType(RSObjectModel.Application.Settings, Settings).IsEnergize And sourceUpdated = False Then

                MessageBox.Show("Please update the source of the candidate before continuing")

                Button3.BackColor = Color.LightGreen

                Exit Sub

            End If

            currencySalary = ComboBox1.Text

            ' An empty job number leaves drVacancy as Nothing, and every vacancy-dependent step
            ' below checks for that.
            If jobNumber <> "" Then

                drVacancy = Datasource.FindVacancy(jobNumber)

            End If

            drContact = Datasource.FindContact(contactId)

            Dim name1 As Object = drContact("DisplayName").ToString

            If CheckBox1.Checked = True Then

                If drVacancy IsNot Nothing Then

                    MakeLogEntry(contactId, 0, name1 + " Accepted position of " + drVacancy("JobTitle").ToString _
                             + " at " + drVacancy("Company").ToString, "")

                Else

                    MakeLogEntry(contactId, 0, name1 + " Accepted", "")


                End If

                If startDate1 <> Nothing Then

                    ' Stores the date at midday in ISO form, so the written value does not depend
                    ' on the thread culture.
                    DataSave.SQLNonQuery(String.Format("Update Candidates Set StartDate = '{0}T12:00:00' Where ContactId = '{1}'",
                                                       startDate1.ToString("yyyy-MM-dd"), SqlEscape(contactId)))

                    MakeLogEntry(contactId, 0, "Start Date " & startDate1.ToString("dd MM yyyy"), "")

                End If

            End If

            ' Logs against the vacancy itself with log type 1, keyed by the first column of the
            ' vacancy row.
            If CheckBox2.Checked = True AndAlso drVacancy IsNot Nothing Then

                MakeLogEntry(drVacancy(0), 1, name1 + " Accepted position of " + drVacancy("JobTitle").ToString, "")

                If startDate1 <> Nothing Then

                    MakeLogEntry(drVacancy(0), 1, name1 + " Start Date " + startDate1.ToString("dd MM yyyy"), "")

                End If

            End If

            ' This entry on the vacancy's own contact is written whenever that contact is found,
            ' with no checkbox involved.
            If Not drVacancy Is Nothing Then

                drCoContact = Datasource.FindContact(drVacancy("ContactId").ToString)

                If drCoContact IsNot Nothing Then

                    MakeLogEntry(drCoContact(0), 0, name1 + " Accepted position of " + drVacancy("JobTitle").ToString _
                        + " at " + drVacancy("Company").ToString, "")

                    If startDate1 <> Nothing Then

                        MakeLogEntry(drCoContact(0), 0, name1 + " Start Date " + startDate1.ToString("dd MM yyyy"), "")

                    End If

                End If

            End If

            closeVacancy = CheckBox5.Checked

            ' A vacancy can only be closed if one was found, whatever the checkbox says.
            If drVacancy Is Nothing Then closeVacancy = False

            If CheckBox6.Checked = True AndAlso drVacancy IsNot Nothing Then

                drContact("Company") = drVacancy("Company").ToString
                drContact("CompanyId") = drVacancy("CompanyId").ToString

                Dim drCompany = Datasource.CompaniesTable.Rows.Find(drVacancy("CompanyId").ToString)

                ' Takes the sector from the cached Companies table when the company is loaded;
                ' otherwise it reads the single field from the data server.
                If drCompany IsNot Nothing Then

                    drContact("Sector") = drCompany("Sector").ToString

                Else

                    drContact("Sector") = RSObjectModel.Application.DataService.DataServer.GetItem("Companies", drVacancy("CompanyId").ToString, "Sector")

                End If

                drContact.EndEdit()

            End If

            If CheckBox7.Checked = True Then

                Dim sal As Integer

                ' Non-numeric input skips the whole salary block with no message. The Integer
                ' fields then keep their previous values.
                If Integer.TryParse(TextBox1.Text, sal) Then

                    startingSalary = TextBox1.Text

                    billSalary = startingSalary

                    If CType(RSObjectModel.Application.Settings, Settings).IsQuataRex Then

                        ' For example, 50000 becomes 4166.67 and is stored in the Integer as 4167;
                        ' billSalary stays 50000.
                        Dim monthlySalary As Decimal = CType(startingSalary, Decimal) / 12.0

                        startingSalary = monthlySalary

                    End If

                    DataSave.SQLNonQuery(String.Format("Update Candidates Set StartingSalary = {0}, CurrentSalary = {0} Where ContactId = '{1}'",
                                                                    startingSalary, SqlEscape(contactId)))

                    ' Written only when the loaded Candidates table has this column.
                    If dsData.Tables("Candidates").Columns.Contains("DateSalaryEntered") Then

                        DataSave.SQLNonQuery(String.Format("Update Candidates Set DateSalaryEntered = '{0}T10:00:00' Where ContactId = '{1}'",
                            Date.Today.ToString("yyyy-MM-dd"), SqlEscape(contactId)))

                    End If

                    DataSave.SQLNonQuery(String.Format("Update Candidates Set Currency3 = N'{0}' Where ContactId = '{1}'",
                                                                    SqlEscape(currencySalary), SqlEscape(contactId)))

                    If Datasource.ContactsTable.Columns.Contains("CurrentSalary") Then

                        DataSave.SQLNonQuery(String.Format("Update Contacts Set CurrentSalary = {0} Where ContactId = '{1}'",
                                                                        startingSalary, SqlEscape(contactId)))

                    End If

                End If

            End If

            If CheckBox8.Checked = True AndAlso drVacancy IsNot Nothing Then

                drContact("JobTitle") = drVacancy("JobTitle").ToString

            End If

            ' Requires a date the user actually picked; the appointment is set for 9:00 on the
            ' start day.
            If CheckBox9.Checked = True AndAlso drVacancy IsNot Nothing AndAlso DateTimePicker1.CustomFormat <> "'Not Entered'" Then

                Dim jobBody = drContact("DisplayName").ToString & " starts at " & drVacancy("Company").ToString & " with position of " & drVacancy("JobTitle").ToString

                DiaryData.AddToOutlook(DateTimePicker1.Value.Date.AddHours(9), "Job Start: " & drContact("DisplayName").ToString, _
                                       jobBody, 8)

                If CType(RSObjectModel.Application.Settings, Settings).IsQuataRex Then

                    Dim pendingDate As Date = DateTimePicker1.Value.Date.AddDays(-3)

                    ' The pending reminder falls three days before the start and is moved back two
                    ' more days off a weekend. A Tuesday start gives Saturday, which moves to
                    ' Thursday; a Wednesday start gives Sunday, which moves to Friday.
                    If pendingDate.DayOfWeek = DayOfWeek.Saturday Or pendingDate.DayOfWeek = DayOfWeek.Sunday Then

                        pendingDate = pendingDate.AddDays(-2)

                    End If

                    jobBody = drContact("DisplayName").ToString & " starts at " & drVacancy("Company").ToString & " with position of " & drVacancy("JobTitle").ToString

                    DiaryData.AddToOutlook(pendingDate.Date.AddHours(9), "Job Start Pending: " & drContact("DisplayName").ToString, _
                                       jobBody, 8)

                End If

            End If

            If CheckBox10.Checked AndAlso drVacancy IsNot Nothing Then

                ' Three follow-up calls at 7, 31 and 62 days from today, not from the start date.
                CreateCallBack(drContact("DisplayName").ToString, drVacancy("Company").ToString, Date.Today.AddDays(7))
                CreateCallBack(drContact("DisplayName").ToString, drVacancy("Company").ToString, Date.Today.AddDays(31))
                CreateCallBack(drContact("DisplayName").ToString, drVacancy("Company").ToString, Date.Today.AddDays(62))

            End If

            System.Threading.Thread.CurrentThread.CurrentCulture = currentCulture

            ' Same teardown as Cancel. The result fields stay set so the caller can still read the
            ' properties after Close.
            RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged

            dsData = Nothing

            Datasource = Nothing

            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        Finally

            System.Threading.Thread.CurrentThread.CurrentCulture = currentCulture

        End Try

    End Sub

    Private Sub CreateCallBack(name As String, company As String, dt As Date)

        Dim tblDiary = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("DiaryTable")

        Dim dateCall As Date = dt

        ' Weekend dates move forward two days, so Saturday lands on Monday and Sunday on Tuesday.
        If dateCall.DayOfWeek = DayOfWeek.Saturday Or dateCall.DayOfWeek = DayOfWeek.Sunday Then

            dateCall = dateCall.AddDays(2)

        End If

        Dim drNew = tblDiary.NewRow()

        drNew(0) = RSObjectModel.Application.Factory.GetStringKey()
        ' ItemDate carries the same 10:00 time that is written as text in the Time column.
        drNew("ItemDate") = dateCall.AddHours(10.0)
        drNew("Time") = "10:00"
        drNew("Icon") = 3
        drNew("Type") = 3
        drNew("Regdate") = DateTime.Now
        drNew("TaskCompleted") = False
        drNew("ContactId") = contactId
        drNew("UserId") = userId
        drNew("Username") = RSObjectModel.Application.LoginName
        drNew("Descriptor") = "Call Placed Candidate"
        drNew("Subject") = "Call " & name & "placed at " & company & " on " & Date.Today.ToString("dd MMM yyyy")
        drNew("Text") = ""

        ' The row is only added to the in-memory DiaryTable; nothing here saves it.
        tblDiary.Rows.Add(drNew)


    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        dsData = Nothing

        Datasource = Nothing

        Me.Close()

    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' The first real change restores the date format, which removes the "Not Entered"
            ' marker that Button1 checks.
            DateTimePicker1.CustomFormat = "dd MMM yyyy"

            ' Stored at midday, matching the time Button1 writes to the Candidates StartDate.
            startDate1 = DateTimePicker1.Value.Date.AddHours(12)

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        End Try

    End Sub


    ''' <summary>
    ''' Fixes the last three CreateLog arguments to 1, the current time and an empty string for
    ''' every entry in this dialog.
    ''' </summary>
    Private Sub MakeLogEntry(ByVal ItemId As String, ByVal logType As Integer, ByVal subject As String, ByVal sText As String)

        ' Subject and text are passed as typed; CreateLog quotes them itself.
        Datasource.CreateLog(logType, ItemId, subject, sText, 1, DateTime.Now, "")

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ContextMenu1 = New ContextMenu

        Dim v7Dataview As DataView

        v7Dataview = menuSource.SourceType

        ' Menu text comes from the view's third column by index, and items appear in TypeValue
        ' order.
        v7Dataview.Sort = "TypeValue ASC"

        For Each drv As DataRowView In v7Dataview

            ContextMenu1.MenuItems.Add(drv(2).ToString, New EventHandler(AddressOf Users3_Click))

        Next

        ContextMenu1.Show(TextBox2, New Point(10, 10))

        v7Dataview.Dispose()

    End Sub


    Private Sub Users3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Handles the click event of the menu items.
        TextBox2.Text = ContextMenu1.MenuItems.Item(sender.index).Text

        sourceUpdated = True


        Dim sQuery As String = "Update Contacts Set ContactSource = N'{0}' Where ContactId = '{1}'"

        ' The source is written to Contacts straight away, independent of whether the dialog later
        ' ends with OK or Cancel.
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sQuery, SqlEscape(TextBox2.Text), SqlEscape(contactId)))

        Dim mi As MenuItem

        ' Unhooks every item before the menu is disposed; a new menu is built on each button
        ' click.
        For Each mi In ContextMenu1.MenuItems

            RemoveHandler mi.Click, AddressOf Users3_Click

        Next

        ContextMenu1.Dispose()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ContextMenu1 = New ContextMenu

        Dim v7Dataview As DataView

        v7Dataview = menuSource.CandidateStatus

        v7Dataview.Sort = "StatusValue ASC"

        For Each drv As DataRowView In v7Dataview

            ContextMenu1.MenuItems.Add(drv("StatusValue").ToString, New EventHandler(AddressOf Users4_Click))

        Next

        ContextMenu1.Show(TextBox3, New Point(10, 10))

        v7Dataview.Dispose()

    End Sub

    ''' <summary>
    ''' Works the same way as the source pick, but writes ContactStatus and does not set the flag
    ''' Button1 checks.
    ''' </summary>
    Private Sub Users4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Handles the click event of the menu items.
        TextBox3.Text = ContextMenu1.MenuItems.Item(sender.index).Text

        Dim sQuery As String = "Update Contacts Set ContactStatus = N'{0}' Where ContactId = '{1}'"

        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sQuery, SqlEscape(TextBox3.Text), SqlEscape(contactId)))

        Dim mi As MenuItem

        For Each mi In ContextMenu1.MenuItems

            RemoveHandler mi.Click, AddressOf Users4_Click

        Next

        ContextMenu1.Dispose()

    End Sub

End Class
