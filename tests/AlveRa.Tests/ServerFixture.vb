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
        Dim exe As String = StandIn("GarteLixServer")
        Dim port As Integer = FreePort()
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
        ' Disposed here, the open windows are not left to Mono's finalizers as the test domain unloads.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        CleanUp({server}, Folder)
    End Sub

    ' A loopback port free now.
    Public Shared Function FreePort() As Integer
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
    End Function

    ' Starts the built stand-in stubs/<name> on a free loopback port with the arguments given;
    ' returns once it listens (it prints its first line then), with its address.
    Public Shared Function StartStandIn(name As String, ParamArray args As String()) As (Process As Process, Address As String)
        Dim port As Integer = FreePort()
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", String.Join(" ", {"""" & StandIn(name) & """", "-port", port.ToString}.Concat(args.Select(Function(a) """" & a & """")))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        If p.StandardOutput.ReadLine() Is Nothing Then Throw New InvalidOperationException(name & " did not start")
        Return (p, "http://127.0.0.1:" & port)
    End Function

    ' The built program of the stand-in stubs/<name>.
    Public Shared Function StandIn(name As String) As String
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", name, "bin", "Debug", "net48", name & ".exe"))
    End Function

    ' Ends the processes a fixture started and deletes its folder.
    Public Shared Sub CleanUp(processes As IEnumerable(Of Process), folder As String)
        For Each p As Process In processes
            Try
                p.Kill()
            Catch ex As InvalidOperationException
            End Try
        Next
        Try
            Directory.Delete(folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

<CollectionDefinition("Server")>
Public Class ServerCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class

' Test helper: answers the dialogs that a call shows, so a modal box doesn't stop the run.
Public Module Dialogs
    ' Runs the action while a timer hands each modal form that is open to handle.
    Public Sub Handling(handle As Action(Of Form), action As Action)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                       handle(f)
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ' The text of a message box; Nothing for another form.
    Public Function MessageText(box As Form) As String
        Dim field = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, Nothing, CStr(field.GetValue(box)))
    End Function

    ' Closes the message boxes that the action shows and returns their texts.
    Public Function Answering(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Handling(Sub(f)
                     If MessageText(f) Is Nothing Then Return
                     seen.Add(MessageText(f))
                     f.Close()
                 End Sub, action)
        Return seen
    End Function

    ' Logs in through the login dialog, answering its message boxes.
    Public Function LogIn(user As String, password As String) As (Result As DialogResult, Messages As List(Of String))
        Using dialog As New LoginForm1(False)
            Dim result As DialogResult = DialogResult.None
            Dim messages = Answering(Sub()
                                         dialog.Show()
                                         dialog.UsernameTextBox.Text = user
                                         dialog.PasswordTextBox.Text = password
                                         dialog.OK.PerformClick()
                                         result = dialog.DialogResult
                                     End Sub)
            Return (result, messages)
        End Using
    End Function
End Module
