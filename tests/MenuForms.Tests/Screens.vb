' Test helpers: a form shown as the menu handler shows it, the document area the main window
' gives tabbed forms, the answer typed into an input box and the file chosen in a file dialog.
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

    ' Runs the action, choosing the file in the file dialog it shows as typing its name and
    ' clicking Save or Open does; closes its message boxes and returns their texts.
    Public Function Choosing(file As String, action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim field = Function(target As Object, name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(target)
        Dialogs.Handling(Sub(box)
                             If Dialogs.MessageText(box) IsNot Nothing Then
                                 seen.Add(Dialogs.MessageText(box))
                                 box.Close()
                                 Return
                             End If
                             Dim owner = TryCast(box.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(box), FileDialog)
                             If owner Is Nothing Then Return
                             CType(field(owner, "fileNameComboBox"), ComboBox).Text = file
                             CType(field(owner, "openSaveButton"), Button).PerformClick()
                         End Sub, action)
        Return seen
    End Function
End Module
