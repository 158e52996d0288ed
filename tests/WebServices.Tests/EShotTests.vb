Imports Newtonsoft.Json.Linq

' The search screen's E-Shot upload (SearchGUI's Upload → SearchResults2.EShotFileUpload) against
' stubs/EShotApi: the list found or made, the selected contacts posted, each one's activity logged; and its dotdigital upload against stubs/DotDigitalApi.
<Collection("Server")>
Public Class EShotTests
    Implements IClassFixture(Of StandIns)

    Private ReadOnly services As StandIns
    Private Shared gui As SearchGUI

    Public Sub New(server As ServerFixture, services As StandIns)
        Me.services = services
        ' Once: log in, a document area as Form1 joins it, and a search for three contacts, all selected.
        If gui IsNot Nothing Then Return
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Email, Location) VALUES " &
                                    "('ES-C1', 2, 'Ann', 'O''Neil', 'Ann O''Neil', 'ann@example.com', 'Eshotville'), ('ES-C2', 2, 'Bob', 'Ray', 'Bob Ray', 'MAILTO:Bob@Example.com', 'Eshotville'), " &
                                    "('ES-C3', 2, 'Cy', 'Low', 'Cy Low', 'cy-at-example', 'Eshotville')")
        Dim search As New MiniController
        search.SetSearch(0, True)
        search.SearchItem("Location", "Equals", "Eshotville", "Properties")
        search.DoSearch(False)
        gui = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI)
        gui.SearchResults1.SelectAll()
    End Sub

    ' Runs a step of the E-Shot group, giving each input box (under Mono a modal form with a text
    ' box) the next answer; returns the messages shown, with those of an upload's reply if sends.
    Private Function Run(action As Action, sends As Boolean, ParamArray answers As String()) As List(Of String)
        Dim given As New Queue(Of String)(answers)
        Dim before As String = services.Read("eshot.jsonl")
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Controls.OfType(Of TextBox).Any()).ToList()
                                           box.Controls.OfType(Of TextBox).Single().Text = given.Dequeue()
                                           CType(box.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            timer.Start()
            Return Dialogs.Answering(Sub()
                                         action()
                                         If sends Then Pump(15, Function() services.Read("eshot.jsonl") <> before)
                                         Pump(0.5, Function() False)
                                     End Sub)
        End Using
    End Function

    Private Shared Sub Pump(seconds As Double, done As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do Until done() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' The Upload button for account Main.
    Private Function Upload(list As String, Optional sends As Boolean = True) As List(Of String)
        gui.BarEditItem8.EditValue = "Main"
        Return Run(Sub() gui.BarButtonItem25.PerformClick(), sends, list)
    End Function

    Private Function Uploads() As List(Of JObject)
        Return services.Read("eshot.jsonl").Split({ChrW(10)}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) JObject.Parse(l)).ToList()
    End Function

    Private Shared Function Logged(list As String) As String()
        Return RRdata.DataServer.SQLQuery("SELECT ItemId FROM LogItems WHERE Subject = 'E-Mailed via E-Shot using account Main/" & list & "' ORDER BY ItemId").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
    End Function

    <Fact>
    Public Sub SelectedContactsGoToANewListAndEachOneIsLogged()
        Assert.Equal({"Uploaded OK"}, Upload("Spring list"))
        Dim sent As JObject = Uploads().Last()
        Assert.Equal(1, CInt(sent("SubaccountID")))
        Assert.Single(sent("GroupIds"))
        Assert.Equal({"ann@example.com,Ann,O_Neil", "bob@example.com,Bob,Ray"},
                     sent("Contacts").Select(Function(c) c("Email").ToString() & "," & c("Firstname").ToString() & "," & c("Lastname").ToString()).OrderBy(Function(s) s))
        Assert.Equal({"ES-C1", "ES-C2"}, Logged("Spring list"))
    End Sub

    ' A name with an accent reaches the service as it is stored, not with "?" in its place.
    <Fact>
    Public Sub AnAccentedNameReachesTheServiceIntact()
        Dim bob As DataRowView = gui.SearchResults1.BindingSource1.Cast(Of DataRowView)().Single(Function(r) r("ContactId").ToString() = "ES-C2")
        bob("FirstName") = "Zoë"
        bob.EndEdit()
        Try
            Assert.Equal({"Uploaded OK"}, Upload("Accent list"))
        Finally
            bob("FirstName") = "Bob"
            bob.EndEdit()
        End Try
        Assert.Contains("bob@example.com,Zoë,Ray", Uploads().Last()("Contacts").Select(Function(c) c("Email").ToString() & "," & c("Firstname").ToString() & "," & c("Lastname").ToString()))
    End Sub

    <Fact>
    Public Sub AnExistingListIsFoundWhateverItsCase()
        Upload("Autumn list")
        Upload("AUTUMN LIST")
        Dim last = Uploads().Skip(Uploads().Count - 2).ToList()
        Assert.Equal(last(0)("GroupIds").ToString(), last(1)("GroupIds").ToString())
    End Sub

    <Fact>
    Public Sub WithoutAnAccountOrAKeyNothingIsSent()
        Dim account As DataRow = RRdata.dtServices.Select("ServiceType = 19").Single()
        Dim before = Uploads().Count
        Try
            account("AuthorisationCode") = ""
            Assert.Equal({"You must have an API key to use the E-Shot service"}, Upload("Winter list", False))
            account("ServiceType") = 0
            Assert.Equal({"You must have an account to use the E-Shot emailing service"}, Upload("Winter list", False))
        Finally
            account("ServiceType") = 19
            account("AuthorisationCode") = "eshotkey"
        End Try
        Assert.Equal(before, Uploads().Count)
        Assert.Empty(Logged("Winter list"))
    End Sub

    <Fact>
    Public Sub AListTheServiceWillNotMakeStopsTheUpload()
        Dim before = Uploads().Count
        Assert.Equal({"Error creating E-Shot List"}, Upload("   ", False))
        Assert.Equal(before, Uploads().Count)
        Assert.Empty(Logged("   "))
    End Sub

    ' The CSV variant (SearchGUI's Create CSV) writes the file to the Documents folder, with no key.
    <Fact>
    Public Sub TheCsvVariantWritesTheFileWithoutAKey()
        Dim account As DataRow = RRdata.dtServices.Select("ServiceType = 19").Single()
        Dim documents As String = RRdata.sMyDocs
        RRdata.sMyDocs = services.Folder
        Try
            account("AuthorisationCode") = ""
            Assert.Equal({"File " & services.Folder & "\eshot-export.csv created"}, Run(Sub() gui.SearchResults1.CreateCSV("Main", False), False, "Summer list", "eshot-export"))
        Finally
            account("AuthorisationCode") = "eshotkey"
            RRdata.sMyDocs = documents
        End Try
        Assert.Equal({"Email,Firstname,Lastname", "bob@example.com,Bob,Ray", "ann@example.com,Ann,O_Neil"}.OrderBy(Function(s) s),
                     services.Read("eshot-export.csv").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(s) s))
    End Sub

    ' Create CSV for an account name that has no E-Shot setting (no account id) still writes the file.
    <Fact>
    Public Sub TheCsvVariantNeedsNoAccountSetting()
        Dim documents As String = RRdata.sMyDocs
        RRdata.sMyDocs = services.Folder
        gui.BarEditItem8.EditValue = "Other"
        Try
            Assert.Equal({"File " & services.Folder & "\eshot-other.csv created"}, Run(Sub() gui.BarButtonItem42.PerformClick(), False, "Other list", "eshot-other"))
        Finally
            RRdata.sMyDocs = documents
        End Try
        Assert.Contains("ann@example.com,Ann,O_Neil", services.Read("eshot-other.csv"))
    End Sub

    ' An account whose name holds an apostrophe is found in the settings: the upload goes to its account id.
    <Fact>
    Public Sub AnAccountNameWithAnApostropheFindsItsSetting()
        Dim account As DataRow = RRdata.dtSettings.NewRow()
        account("SettingsId") = "ES2"
        account("Id") = 132
        account("StrValue1") = "Jo's"
        account("StrValue2") = "2"
        account("IntValue1") = 0
        RRdata.dtSettings.Rows.Add(account)
        gui.BarEditItem8.EditValue = "Jo's"
        Try
            Assert.Equal({"Uploaded OK"}, Run(Sub() gui.BarButtonItem25.PerformClick(), True, "Jo list"))
        Finally
            RRdata.dtSettings.Rows.Remove(account)
        End Try
        Assert.Equal(2, CInt(Uploads().Last()("SubaccountID")))
    End Sub

    ' dotdigital's Upload (SearchGUI) makes the address book on the first upload to a new name and
    ' sends it the selected contacts, each one logged; a second upload to the name reuses the book.
    <Fact>
    Public Sub ADotdigitalUploadMakesTheBookOnceAndSendsTheSelectedContacts()
        RRdata.dtServices.Select("ServiceType = 43").Single()("ConnectionString") = services.DotDigital
        gui.BarEditItem6.EditValue = "dotdigital"
        gui.BarEditItem7.EditValue = "Spring book"
        Assert.Equal({"Contacts uploaded to dotdigital", "Contacts uploaded to dotdigital"}, Run(Sub()
                                                                                                  gui.BarButtonItem24.PerformClick()
                                                                                                  gui.BarButtonItem24.PerformClick()
                                                                                              End Sub, False))
        Assert.Equal({"import1-book1.csv", "import2-book1.csv"}, Directory.GetFiles(Path.Combine(services.Folder, "dotdigital")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Contains("ann@example.com,Ann,O'Neil", services.Read("dotdigital/import1-book1.csv"))
        Assert.Equal(2, RRdata.DataServer.SQLQuery("SELECT ItemId FROM LogItems WHERE ItemId = 'ES-C1' AND Subject = 'E-Mailed via dotdigital using account dotdigital/Spring book'").Rows.Count)
    End Sub
End Class
