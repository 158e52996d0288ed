' Test helper: the main window's document area as Form1_Load joins it (a tab control with its
' TabController and DisplayForm, and every added document shown in a tab), and the login dialog.
Public Module Workspace
    Private tabs As Crownwood.DotNetMagic.Controls.TabControl

    Public Sub Open()
        If tabs IsNot Nothing Then Return
        RRdata.DiaryData = New DiaryBEDO
        RRdata.DiaryData.SetTimer(New Timer)
        tabs = New Crownwood.DotNetMagic.Controls.TabControl With {.Dock = DockStyle.Fill}
        Dim host As New Form With {.Size = New Drawing.Size(1200, 800)}
        host.Controls.Add(tabs)
        host.Show()
        Dim controller As New TabController(tabs)
        RRdata.DisplayForms = New DisplayForm(tabs)
        AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd,
            Sub(c, e) If TypeOf e.Item Is RSObjectModel.Document Then e.Item.Show()
    End Sub

    ' Runs a step inside the application's message loop, as a click in the running program does.
    Public Sub InLoop(action As Action)
        Dim failure As Exception = Nothing
        Dim context As New ApplicationContext
        Dim timer As New Timer With {.Interval = 10}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Try
                                       action()
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   context.ExitThread()
                               End Sub
        timer.Start()
        Application.Run(context)
        timer.Dispose()
        Application.DoEvents()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ' Logs in through the login dialog, answering its message boxes.
    Public Function LogIn(user As String, password As String) As (Result As DialogResult, Messages As List(Of String))
        Using dialog As New LoginForm1(False)
            Dim result As DialogResult = DialogResult.None
            Dim messages = Dialogs.Answering(Sub()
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
