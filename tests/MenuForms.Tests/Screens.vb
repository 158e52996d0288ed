' Test helpers: a form shown as the menu handler shows it, the login dialog, the document area the
' main window gives tabbed forms, and the answer typed into an input box.
Public Module Screens
    Public Function Shown(Of T As Form)(form As T) As T
        form.Show()
        Return form
    End Function

    Public Function LogIn(user As String, password As String) As DialogResult
        Using dialog As New LoginForm1(False)
            Dim result As DialogResult = DialogResult.None
            Dialogs.Answering(Sub()
                                  dialog.Show()
                                  dialog.UsernameTextBox.Text = user
                                  dialog.PasswordTextBox.Text = password
                                  dialog.OK.PerformClick()
                                  result = dialog.DialogResult
                              End Sub)
            Return result
        End Using
    End Function

    Public Sub NewDiary()
        RRdata.DiaryData = New DiaryBEDO
        RRdata.DiaryData.SetTimer(New Timer)
    End Sub

    ' Runs the action with a main window's document area, closed at the end.
    Public Sub InDocumentArea(action As Action)
        NewDiary()
        Dim tabs As New Crownwood.DotNetMagic.Controls.TabControl With {.Dock = DockStyle.Fill}
        Using host As New Form
            host.Controls.Add(tabs)
            host.Show()
            Dim controller As New TabController(tabs)
            RRdata.DisplayForms = New DisplayForm(tabs)
            Dim show As RSObjectModel.CollectionAddHandler = Sub(c, e) If TypeOf e.Item Is RSObjectModel.Document Then e.Item.Show()
            AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, show
            Try
                action()
            Finally
                RemoveHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, show
            End Try
        End Using
    End Sub

    ' Runs the action, typing the answer into the first modal box with a text box that it shows.
    Public Sub Typing(answer As String, action As Action)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Controls.OfType(Of TextBox).Any)
                                   If box Is Nothing Then Return
                                   timer.Stop()
                                   box.Controls.OfType(Of TextBox).First.Text = answer
                                   box.AcceptButton.PerformClick()
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
    End Sub
End Module
