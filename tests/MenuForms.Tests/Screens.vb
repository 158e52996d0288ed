' Test helpers: a form shown as the menu handler shows it, the document area the main window
' gives tabbed forms, and the answer typed into an input box.
Public Module Screens
    Public Function Shown(Of T As Form)(form As T) As T
        form.Show()
        Return form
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
        Dim typed As Boolean
        Dialogs.Handling(Sub(box)
                             If typed OrElse Not box.Controls.OfType(Of TextBox).Any Then Return
                             typed = True
                             box.Controls.OfType(Of TextBox).First.Text = answer
                             box.AcceptButton.PerformClick()
                         End Sub, action)
    End Sub
End Module
