' Test helpers: the local SMTP server the mailers send to, and the e-mailer driven as a user drives it.

' The SMTP server of smtpsink.py (Debian's python3-aiosmtpd) on 127.0.0.1:25, the port SMTPMailer
' uses for the Services row's host (127.0.0.1 in the first data); each message it gets is a text file.
Public Class SmtpSink
    Implements IDisposable

    Private ReadOnly sink As Process
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "Email.Tests." & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        Dim script As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "smtpsink.py")
        sink = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Format("""{0}"" 25 ""{1}""", script, folder)) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True})
        If sink.StandardOutput.ReadLine() <> "ready" Then Throw New InvalidOperationException("SMTP server: " & sink.StandardError.ReadToEnd())
    End Sub

    ' The messages that went to an address, as the headers and decoded parts the server wrote.
    Public Function MessagesTo(address As String) As List(Of String)
        Return Directory.GetFiles(folder).Select(AddressOf File.ReadAllText).Where(Function(m) m.Contains("Rcpt: " & address) OrElse m.Contains(", " & address)).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        sink.StandardInput.Close()
        If Not sink.WaitForExit(5000) Then sink.Kill()
        Directory.Delete(folder, True)
    End Sub
End Class

<CollectionDefinition("Mail")>
Public Class MailCollection
    Implements ICollectionFixture(Of ServerFixture), ICollectionFixture(Of SmtpSink)
End Class

Public Module Desk
    ' Logs in as the first data's user through the login dialog, and makes what Form1_Load makes for
    ' the mailers: the logger and the main window (its progress bar and message queue).
    Public Sub Open()
        If RRdata.userId <> "U1" Then Dialogs.LogIn("Admin", "admin")
        RRdata.Logger1 = New Logger
        Form1.FormObj = New Form1
        Dim handle As IntPtr = Form1.FormObj.Handle
    End Sub

    ' A candidate on the data server, opened as the active record the way a record window opens it.
    Public Function Candidate(first As String, email As String, Optional lastMailShot As String = Nothing) As BusinessComponent
        Dim id As String = RSObjectModel.Application.Factory.GetStringKey
        Assert.True(RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Email, Username, LastMailShot) Values ('{0}', 2, '{1}', 'Test', '{1} Test', '{2}', 'Admin', {3})",
                                                               id, first, email, If(lastMailShot Is Nothing, "NULL", "'" & lastMailShot & "'"))))
        Dim record As New BusinessComponent
        Assert.True(record.GetContactData(id))
        RSObjectModel.Application.ActiveDocument = New RSObjectModel.Document(first, "Contact", id, Nothing) With {.DataObject = record}
        Return record
    End Function

    Public Function Id(record As BusinessComponent) As String
        Return record.ContactsTable.Rows(0)(0).ToString
    End Function

    ' The journal's events for a contact.
    Public Function Journal(contactId As String) As List(Of Integer)
        Return RRdata.DataServer.SQLQuery(String.Format("Select Event From Journal Where EntityId = '{0}'", contactId)).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToList()
    End Function

    ' Runs a user's steps on an open e-mailer, answering message boxes and accepting the SMTP
    ' settings dialog, then waits until the e-mailer reports its send complete (when wait is set).
    Public Function Drive(emailer As Emailer2, steps As Action, Optional wait As Boolean = True) As List(Of String)
        Dim done As Boolean
        AddHandler emailer.SendCompleted, Sub() done = True
        Dim settings As New Timer With {.Interval = 100}
        AddHandler settings.Tick, Sub()
                                      For Each f In Application.OpenForms.OfType(Of SMTPCredentials).ToList()
                                          If f.Visible Then f.Button1.PerformClick()
                                      Next
                                  End Sub
        settings.Start()
        Try
            Dim seen = Dialogs.Answering(Sub()
                                             steps()
                                             Dim deadline As Date = Date.Now.AddSeconds(20)
                                             Do While wait AndAlso Not done AndAlso Date.Now < deadline
                                                 Application.DoEvents()
                                                 Threading.Thread.Sleep(20)
                                             Loop
                                         End Sub)
            Assert.DoesNotContain(seen, Function(m) m.Contains("Exception"))
            Return seen
        Finally
            settings.Dispose()
        End Try
    End Function

    ' Shows the e-mailer and lets its posted start-up (Shown) run.
    Public Sub Show(emailer As Emailer2)
        emailer.Show()
        Pump()
    End Sub

    Public Sub Pump()
        For i = 1 To 10
            Application.DoEvents()
        Next
    End Sub

    Public Function Attachment(name As String, text As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), name)
        IO.File.WriteAllText(file, text)
        Return file
    End Function
End Module
