' Test helper: the main window's document area as Form1_Load joins it (a tab control with its
' TabController and DisplayForm, and every added document shown in a tab).
Public Module Workspace
    Public Controller As TabController

    Public Sub Open()
        If Controller IsNot Nothing Then Return
        RRdata.DiaryData = New DiaryBEDO
        RRdata.DiaryData.SetTimer(New Timer)
        Dim tabs As New Crownwood.DotNetMagic.Controls.TabControl With {.Dock = DockStyle.Fill}
        Dim host As New Form With {.Size = New Drawing.Size(1200, 800)}
        host.Controls.Add(tabs)
        host.Show()
        Controller = New TabController(tabs)
        RRdata.DisplayForms = New DisplayForm(tabs)
        AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd,
            Sub(c, e) If TypeOf e.Item Is RSObjectModel.Document Then e.Item.Show()
    End Sub

    ' Closes the active document's tab, as its X does, so the tests keep below the 20 tabs that
    ' bring up a warning.
    Public Sub CloseActive()
        Dim page = CType(RSObjectModel.Application.ActiveTab.TabPage, Crownwood.DotNetMagic.Controls.TabPage)
        Controller.CloseTabPage(page)
        page.Dispose()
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
End Module
