Imports System.Configuration

' Test helper: starts the web services' stand-ins (stubs/) on free loopback ports, each writing to
' a new temporary folder, and points the program's settings at them: the postcode address and the
' app settings SmsPostUrl, SendGridHost and EShotHost; the website's and dotdigital's addresses go in their Services rows.
Public Class StandIns
    Implements IDisposable

    Private ReadOnly processes As New List(Of Process)
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "WebServices.Tests." & Guid.NewGuid().ToString("N"))
    Public ReadOnly Postcode, Sms, SendGrid, Website, DotDigital As String

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Postcode = Start("PostcodeService") & "/uk/lookup.asmx"
        Sms = Start("SmsGateway", "-out", Path.Combine(Folder, "sms.txt")) & "/postmsg.php?"
        SendGrid = Start("SendGridApi", "-out", Path.Combine(Folder, "mail.jsonl"))
        Website = Start("WebsiteVacancies", "-data", Path.Combine(Folder, "vacancies.xml"), "-password", "webpass") & "/service1.asmx"
        DotDigital = Start("DotDigitalApi", "-out", Path.Combine(Folder, "dotdigital"))
        Global.AlveRa.My.MySettings.Default("AlveRa_uk_co_postcodeanywhere_services_LookupUK") = Postcode
        SetAppSetting("SmsPostUrl", Sms)
        SetAppSetting("SendGridHost", SendGrid)
        SetAppSetting("EShotHost", Start("EShotApi", "-token", "eshotkey", "-out", Path.Combine(Folder, "eshot.jsonl")))
    End Sub

    ' The stand-in's address, once it listens.
    Private Function Start(name As String, ParamArray args As String()) As String
        Dim started = ServerFixture.StartStandIn(name, args)
        processes.Add(started.Process)
        Return started.Address
    End Function

    Public Function Read(file As String) As String
        Dim name As String = Path.Combine(Folder, file)
        Return If(IO.File.Exists(name), IO.File.ReadAllText(name), "")
    End Function

    ' Under Mono, once a SOAP proxy is made (the program's postcode and website proxies are), app settings come from one writable collection.
    Public Shared Sub SetAppSetting(key As String, value As String)
        Using New Global.AlveRa.WebSiteVacancies.Service1
        End Using
        ConfigurationManager.AppSettings.Set(key, value)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ServerFixture.CleanUp(processes, Folder)
    End Sub
End Class
