Imports System.IO
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp

' Test helper: starts the data server's stand-in on a free loopback port with a new database,
' registers the program's GarteLix proxies the way Form1.ConnectToServer does, and runs the
' start-up steps of Form1_Load up to the settings object (the configuration in a new folder).
Public Class ServerFixture
    Implements IDisposable

    Private ReadOnly server As Process
    Public ReadOnly Folder As String

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "AlveRa.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "files"))
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "GarteLixServer", "bin", "Debug", "net48", "GarteLixServer.exe"))
        server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" -port {1} -db ""{2}"" -files ""{3}"" -parent {4}",
            exe, port, Path.Combine(Folder, "test.db"), Path.Combine(Folder, "files"), Process.GetCurrentProcess().Id)) With {.UseShellExecute = False})
        Dim deadline As Date = Date.Now.AddSeconds(30)
        Do
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit Do
            Catch ex As Net.Sockets.SocketException
                If Date.Now > deadline Then Throw
                Threading.Thread.Sleep(200)
            End Try
        Loop

        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Folder, "config"))
        RRdata.ConfigObject = New RSConfiguration()
        ChannelServices.RegisterChannel(New TcpChannel(New Hashtable, New BinaryClientFormatterSinkProvider, New BinaryServerFormatterSinkProvider), False)
        Dim url As String = "tcp://127.0.0.1:" & port & "/"
        RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.RSFunctions1), url & "RSFunctions1.rem")
        RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.RSDatasave1), url & "RSDatasave1.rem")
        RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.RSProperties1), url & "RSProperties1.rem")
        RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.TalraTo), url & "TalraTo.rem")
        RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.WDS1), url & "WDS1.rem")
        RRdata.DataServer = New GarteLix.RSFunctions1
        RRdata.DataSave = New GarteLix.RSDatasave1
        RRdata.DataProperties = New GarteLix.RSProperties1
        RRdata.DataFiles = New GarteLix.TalraTo
        RRdata.WinSearch = New GarteLix.WDS1
        With RSObjectModel.Application.DataService
            .DataServer = RRdata.DataServer
            .Datasave = RRdata.DataSave
            .DataProperties = RRdata.DataProperties
            .DataFiles = RRdata.DataFiles
            .WDSSearch = RRdata.WinSearch
        End With
        RRdata.RandomNo = New MsdnMag.CryptoRandom
        RSObjectModel.Application.Factory = New Factory
        RRdata.dsDataSet1 = RRdata.DataServer.GetMenuTables()
        RRdata.TableSetup()
        RSObjectModel.Application.CustomTables = RRdata.dsDataSet1
        RSObjectModel.Application.Settings = New Settings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            server.Kill()
        Catch ex As InvalidOperationException
        End Try
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

<CollectionDefinition("Server")>
Public Class ServerCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class

' Test helper: answers the message boxes that a call shows, so a modal box doesn't stop the run.
Public Module Dialogs
    Public Function Answering(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Modal AndAlso f.GetType().Name = "MessageBoxForm" Then
                                           seen.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function
End Module
