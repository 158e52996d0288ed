' Drives the application's own forms and service classes end to end inside the shared "Server"
' collection. The constructor logs in once and seeds one contact and two vacancies. Each test then
' opens a screen, presses its buttons through Dialogs, and checks two things: the message-box
' texts that come back, and what the StandIns fixture recorded or now returns. Any test that
' changes a setting, a Services row or an app setting puts it back in a Finally block, so later
' tests still see the seeded state.
Imports System.Reflection

' The jobs that call outside web services, run against their stand-ins: postcode lookup, SMS,
' publishing a vacancy to the website and mail through SendGrid.
<Collection("Server")>
Public Class WebServiceTests
    Implements IClassFixture(Of StandIns)

    ''' <summary>
    ''' The class fixture gives the service URLs used to restore settings, and Read gives the files
    ''' the services wrote, such as sms.txt and mail.jsonl.
    ''' </summary>
    Private ReadOnly services As StandIns
    Private Const ContactId As String = "WS-C1", JobNumber As String = "WS-JN1"
    ''' <summary>
    ''' Shared because xUnit builds a new instance of the class for every test, and only this flag
    ''' stops the log-in and the inserts from running again.
    ''' </summary>
    Private Shared prepared As Boolean
    ''' <summary>
    ''' Shared and kept on a shown Form, so the WebManager that OpenWebManager puts in a tab sits on
    ''' a live window in every test.
    ''' </summary>
    Private Shared ReadOnly tabs As New Crownwood.DotNetMagic.Controls.TabControl With {.Dock = DockStyle.Fill}

    ''' <summary>
    ''' Asking for ServerFixture makes xUnit create the collection fixture before this constructor
    ''' runs.
    ''' </summary>
    Public Sub New(server As ServerFixture, services As StandIns)
        Me.services = services
        ' Once: log in, and what Form1's start sets up for these screens; a contact and two vacancies.
        If prepared Then Return
        prepared = True
        Dialogs.LogIn("Admin", "admin")
        RSObjectModel.Application.SetStyle(Nothing, CType(RSObjectModel.Application.Settings, Settings).UIStyle)
        Dim main As New Form
        main.Controls.Add(tabs)
        main.Show()
        ' County 'Sampleshire' is what the address lookup test expects in ComboBox2 and the
        ' website test expects in County.
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Email, MobileTel, County) VALUES ('WS-C1', 1, 'Jane', 'Doe', 'Jane Doe', 'jane@example.com', '07700900123', 'Sampleshire')")
        ' WS-JN2 is touched only by the wrong-password test, so publishing WS-JN1 elsewhere cannot
        ' make its check pass or fail.
        RRdata.DataSave.SQLNonQuery("INSERT INTO Vacancies (JobNumber, VacancyId, Status, Company, ContactId, JobTitle, Location, Sector, Salary, Salary1, PermanentJob) VALUES ('WS-JN1', 7, 0, 'Acme Ltd', 'WS-C1', 'Senior Developer', 'London', 'IT', '50000', '60000', 1), ('WS-JN2', 8, 0, 'Acme Ltd', 'WS-C1', 'Tester', 'Leeds', 'IT', '30000', '35000', 1)")
    End Sub

    ''' <summary>
    ''' Builds a new component loaded from the database on each call, so every form gets the
    ''' contact's current data.
    ''' </summary>
    Private Shared Function Contact() As BusinessComponent
        Dim bedo As New BusinessComponent
        bedo.GetContactData(ContactId)
        Return bedo
    End Function

    ' Runs action while each modal form of type T is handed to answer; message boxes are closed.
    Private Shared Function Handling(Of T As Form)(action As Action, answer As Action(Of T)) As List(Of String)
        ' Dialogs.Handling passes each form to the filter, and only a visible form of type T
        ' reaches answer; the outer Answering returns the message texts raised while the action
        ' runs.
        Return Dialogs.Answering(Sub() Dialogs.Handling(Sub(f) If TypeOf f Is T AndAlso f.Visible Then answer(CType(f, T)), action))
    End Function

    Private Shared Function Box(form As Form, name As String) As Control
        ' Searches nested controls too; Single throws if no control, or more than one, has that
        ' name.
        Return form.Controls.Find(name, True).Single()
    End Function

    ' Postcode button on a contact's address, then the first address offered.
    Private Shared Function LookUp(postcode As String) As (Address As ContactAddress, Messages As List(Of String))
        Dim address As ContactAddress = CType(RSObjectModel.Application.Factory, Factory).GetContactAddress(ContactId, "Contact", Contact())
        address.Show()
        Box(address, "ComboBox7").Text = postcode
        Dim messages = Dialogs.Answering(Sub()
                                             address.Button6.PerformClick()
                                             ' Picks an address only when the lookup offered one,
                                             ' so a failed lookup leaves the list empty instead of
                                             ' throwing.
                                             If address.ComboBox8.Items.Count > 0 Then address.ComboBox8.SelectedIndex = 0
                                         End Sub)
        Return (address, messages)
    End Function

    <Fact>
    Public Sub APostcodeTypedIntoAContactsAddressFillsTheAddress()
        Dim answer = LookUp("zz1 2ab")
        Using address As ContactAddress = answer.Address
            ' The postcode is typed in lower case; the next check expects ComboBox7 to read it
            ' back as "ZZ1 2AB".
            Assert.Equal({"Unit 7 Market Yard, High Road, Old Town, Exampleton"}, address.ComboBox8.Items.Cast(Of String))
            Assert.Equal({"Unit 7 Market Yard", "High Road", "Old Town", "Exampleton", "ZZ1 2AB", "Sampleshire"},
                         {"ComboBox1", "ComboBox4", "ComboBox5", "ComboBox6", "ComboBox7", "ComboBox2"}.Select(Function(name) Box(address, name).Text))
            Assert.Equal({"This is not a residential address"}, answer.Messages)
            ' Label4 stays hidden after a good lookup and is shown after a failed one, as the next
            ' test checks.
            Assert.False(address.Label4.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AnUnknownPostcodeOrAServiceThatIsDownFillsNothing()
        Dim answer = LookUp("ZZ5 5ZZ")
        Using address As ContactAddress = answer.Address
            Assert.True(address.Label4.Visible)
            Assert.Empty(address.ComboBox8.Items)
            Assert.Equal("", Box(address, "ComboBox1").Text)
        End Using
        Dim settings = Global.AlveRa.My.MySettings.Default
        ' Points the lookup at an address with no service behind it, so the web call fails.
        settings("AlveRa_uk_co_postcodeanywhere_services_LookupUK") = "http://127.0.0.1:1/uk/lookup.asmx"
        Try
            Dim lookup As New PostcodeLookup()
            ' Both calls return Nothing when the service cannot be reached, not an empty list.
            Assert.Null(lookup.GetPostcodeList("ZZ1 1AA"))
            Assert.Null(lookup.GetErrors())
        Finally
            settings("AlveRa_uk_co_postcodeanywhere_services_LookupUK") = services.Postcode
        End Try
    End Sub

    <Fact>
    Public Sub ATextSentToAContactReachesTheGatewayWithItsText()
        ' Replaces the application's shared SendSMS, so the screen below sends through this
        ' connected instance.
        RRdata.SMS = New SendSMS
        Assert.Equal("OK", RRdata.SMS.Connect(2))
        Using text As QuickText = CType(RSObjectModel.Application.Factory, Factory).GetQuickText("447700900123|Jane Doe|Jane")
            text.Show()
            text.TextBox2.Text = "Hello [FirstName], the interview is at 10:00 & lasts 1h"
            Assert.Equal({"447700900123: Message Sent" & Environment.NewLine}, Dialogs.Answering(Sub() text.Button1.PerformClick()))
            Assert.Equal(DialogResult.OK, text.DialogResult)
        End Using
        ' The gateway writes one tab-separated record per text; TrimEnd drops the trailing newline
        ' so EndsWith checks the fields of the last record.
        Assert.EndsWith(vbTab & "admin@localhost" & vbTab & "AGENCY" & vbTab & "447700900123" & vbTab & "Hello Jane, the interview is at 10:00 & lasts 1h", services.Read("sms.txt").TrimEnd())
    End Sub

    <Fact>
    Public Sub ATextIsRefusedWithoutAPasswordOrAGateway()
        ' An empty password alone is enough for Connect to refuse; the Finally puts back '1234'
        ' for the other SMS test.
        RRdata.DataSave.SQLNonQuery("UPDATE Services SET Password = '' WHERE ServiceId = 'S2'")
        Try
            Assert.Equal("SMS Password not valid", New SendSMS().Connect(2))
        Finally
            RRdata.DataSave.SQLNonQuery("UPDATE Services SET Password = '1234' WHERE ServiceId = 'S2'")
        End Try
        StandIns.SetAppSetting("SmsPostUrl", "http://127.0.0.1:1/postmsg.php?")
        Try
            Dim sms As New SendSMS
            ' Connect still reports OK with the unreachable URL; the failure only shows up when
            ' SendText tries the gateway.
            Assert.Equal("OK", sms.Connect(2))
            Assert.StartsWith("Cannot connect to Text service", sms.SendText("447700900123", "Hello", "AGENCY"))
        Finally
            StandIns.SetAppSetting("SmsPostUrl", services.Sms)
        End Try
    End Sub

    ' Web Vacancies in a document tab, with the website's Services row pointing at the stand-in.
    Private Function OpenWebManager(password As String) As WebManager
        ' Single needs exactly one ServiceType 5 row. Changing the cached row reaches WebManager
        ' without touching the database.
        Dim row As DataRow = RRdata.dtServices.Select("ServiceType = 5").Single()
        row("ConnectionString") = services.Website
        row("Password") = password
        Dim manager As New WebManager
        tabs.TabPages.Clear()
        ' Adding the tab loads the manager, and Answering closes any message box that loading
        ' raises.
        Dialogs.Answering(Sub() tabs.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("WebManager", manager)))
        Return manager
    End Function

    Private Shared Function Drop(manager As WebManager, Optional job As String = JobNumber) As List(Of String)
        ' CSV drag data with the job number in the second field, in the shape the grid's drop
        ' handler reads.
        Dim data As New DataObject(DataFormats.CommaSeparatedValue, "1," & job & ",Acme Ltd/Senior Developer")
        ' OnDragDrop is protected, so it is called through reflection on the grid; this runs the
        ' drop handler without a real mouse drag.
        Dim onDragDrop = GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return Handling(Of WebEntry)(Sub() onDragDrop.Invoke(manager.DataGrid1, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)}),
                                     Sub(entry)
                                         entry.CheckBox1.Checked = True
                                         entry.TextBox4.Text = "Senior developer for our London office."
                                         entry.Button1.PerformClick()
                                     End Sub)
    End Function

    Private Function OnSite() As List(Of DataRow)
        Dim site As New Global.AlveRa.WebSiteVacancies.Service1 With {.Url = services.Website}
        Dim current As DataSet = site.GetAllCurrentVacancies()
        ' A DataSet with no tables means nothing is published, which gives an empty list.
        Return If(current.Tables.Count = 0, New List(Of DataRow), current.Tables(0).Rows.Cast(Of DataRow).ToList())
    End Function

    <Fact>
    Public Sub AVacancyPublishedToTheWebsiteAppearsInItsList()
        Using manager As WebManager = OpenWebManager("webpass")
            ' The first drop raises no message, but dropping the same job again, after sending, is
            ' refused as already listed.
            Assert.Empty(Drop(manager))
            Dim sent = Dialogs.Answering(Sub() manager.ToolStripButton2.PerformClick())
            Assert.Equal({"Send changes to the web site - Continue ?", "Web Site updated: 1 added, 0 changed, 0 removed, 1 held"}, sent)
            Assert.Equal({"Vacancy is already in the list"}, Drop(manager))
        End Using
        Dim vacancy As DataRow = OnSite().Single()
        Assert.Equal({JobNumber, "Acme Ltd", "Senior Developer", "London", "Sampleshire", "Senior developer for our London office."},
                     {"JobNumber", "Company", "JobTitle", "Location", "County", "VacancyText"}.Select(Function(c) vacancy(c).ToString()))
    End Sub

    <Fact>
    Public Sub TheWebsiteRefusesChangesSentWithTheWrongPassword()
        Using manager As WebManager = OpenWebManager("wrong")
            Drop(manager, "WS-JN2")
            Dim sent = Dialogs.Answering(Sub() manager.ToolStripButton2.PerformClick())
            Assert.Equal("Web Site refused the changes: wrong password", sent.Last())
        End Using
        Assert.DoesNotContain(OnSite(), Function(r) r("JobNumber").ToString() = "WS-JN2")
    End Sub

    <Fact>
    Public Sub AMailSentThroughSendGridReachesTheApi()
        Dim messages As List(Of String)
        Using mail As New SMTPGDPR("jim@example.com", "Jim Smith", Contact())
            mail.Show()
            mail.TextBox1.Text = "Your application"
            mail.WinFormHtmlEditor1.BodyHtml = "<p>Dear Jim, thank you for applying.</p>"
            messages = Dialogs.Answering(Sub() mail.ToolStripButton1.PerformClick())
        End Using
        Assert.Equal({"Email Sent"}, messages)
        ' mail.jsonl holds one JSON object per line, and the last line is the request this test
        ' just caused.
        Dim sent = Newtonsoft.Json.Linq.JObject.Parse(services.Read("mail.jsonl").Trim().Split(ChrW(10)).Last())("mail")
        Assert.Equal("admin@localhost", sent("from")("email").ToString())
        Assert.Equal("jim@example.com", sent("personalizations")(0)("to")(0)("email").ToString())
        Assert.Equal("Your application", sent("personalizations")(0)("subject").ToString())
        Assert.Equal("<p>Dear Jim, thank you for applying.</p>", sent("content")(0)("value").ToString())
    End Sub

    <Fact>
    Public Sub AMailWithoutASubjectOrAnApiKeyIsNotSent()
        ' Snapshot taken so the last check can show that neither refused case posted anything.
        Dim before As String = services.Read("mail.jsonl")
        Using mail As New SMTPGDPR("jim@example.com", "Jim Smith", Contact())
            mail.Show()
            Assert.Equal({"Please enter a Subject for the E-Mail"}, Dialogs.Answering(Sub() mail.ToolStripButton1.PerformClick()))
            Assert.NotEqual(DialogResult.OK, mail.DialogResult)
        End Using
        Dim row As DataRow = RRdata.dtServices.Select("ServiceType = 39").Single()
        ' An empty ConnectionString means there is no API key. The constructor itself raises the
        ' message and sets Abort, so it is built inside Answering.
        row("ConnectionString") = ""
        Try
            Dim mail As SMTPGDPR = Nothing
            Assert.Equal({"The Services record must have a SendGrid API key"}, Dialogs.Answering(Sub() mail = New SMTPGDPR("jim@example.com", "Jim Smith", Contact())))
            Assert.Equal(DialogResult.Abort, mail.DialogResult)
            mail.Dispose()
        Finally
            ' Puts back the key the other mail test depends on.
            row("ConnectionString") = "SG.local"
        End Try
        Assert.Equal(before, services.Read("mail.jsonl"))
    End Sub
End Class
