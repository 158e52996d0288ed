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

    ' Runs the action in the message loop with the main window's document area (one for the whole
    ' run: each TabController stays joined to the application's tabs).
    Public Sub InDocumentArea(action As Action)
        Workspace.Open()
        NewDiary()
        Workspace.InLoop(action)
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
