Imports System.IO

' Click-to-dial (a record's telephone links, where the SPS setting and a ServiceType 48 row are on):
' the link sends the contact's number, the user's own number and the caller id to the dialler's
' stand-in (stubs/PhoneDialler).
<Collection("Server")>
Public Class DiallingTests
    Private ReadOnly folder As String

    Public Sub New(server As ServerFixture)
        Workspace.Ready()
        folder = server.Folder
    End Sub

    <Fact>
    Public Sub TheWorkNumberLinkDialsTheTemplateNumberThroughTheDialler()
        Dim calls = Path.Combine(folder, "calls.txt")
        Dim dialler = ServerFixture.StartStandIn("PhoneDialler", "-out", calls)
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        RRdata.dtServices.Select("ServiceType=48").Single()("ConnectionString") = dialler.Address & "/dial"
        RRdata.dtUsers.Rows.Find(RRdata.userId)("DonkyUserId") = "01632 960111"
        settings.IsSPS = True
        Try
            Dim window = Workspace.NewContact(1, "Dan", "Dial")
            window.DataSource.ContactsTable.Rows.Find(window.Id)("TelTemplate") = "+44 1632 960222"
            Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(window.PersonalPanel, "LinkLabel31_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))))
            Assert.Matches("\tdialuser\tfrom 01632 960111\tto 00441632960222\tcaller id 441632960000\n$", File.ReadAllText(calls))
            Workspace.CloseActive()
        Finally
            settings.IsSPS = False
            dialler.Process.Kill()
        End Try
    End Sub

    ' The dialler not reachable: the link says the call was not made, and the record stays open.
    <Fact>
    Public Sub AWorkNumberLinkWithTheDiallerDownSaysTheCallWasNotMade()
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        Dim service = RRdata.dtServices.Select("ServiceType=48").Single()
        Dim address = service("ConnectionString")
        service("ConnectionString") = "http://127.0.0.1:" & ServerFixture.FreePort() & "/dial"
        RRdata.dtUsers.Rows.Find(RRdata.userId)("DonkyUserId") = "01632 960111"
        settings.IsSPS = True
        Try
            Dim window = Workspace.NewContact(1, "Don", "Down")
            window.DataSource.ContactsTable.Rows.Find(window.Id)("TelTemplate") = "01632 960333"
            Assert.Equal({"Call Not made"}, Workspace.Answering(Sub() Workspace.Raise(window.PersonalPanel, "LinkLabel31_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))))
            Workspace.CloseActive()
        Finally
            settings.IsSPS = False
            service("ConnectionString") = address
        End Try
    End Sub
End Class
