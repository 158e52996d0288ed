''' <summary>
''' The standard SMS texts that QuickText offers: one file per text, Templates\SMS\&lt;name&gt;.txt in
''' the data service's file store.
''' </summary>
Public Class SMSTexts
    ''' <summary>
    ''' Used both as the folder passed to GetTemplatesList and as the middle part of each file
    ''' reference.
    ''' </summary>
    Friend Const Folder As String = "SMS"

    Friend Shared Function TextRef(name As String) As String
        ' For example, the name Reminder gives Templates\SMS\Reminder.txt.
        Return "Templates\" & Folder & "\" & name & ".txt"
    End Function

    ''' <summary>
    ''' A text's name becomes its file name, so it must be non-blank with no path or file-name
    ''' separators in it.
    ''' </summary>
    Friend Shared Function ValidName(name As String) As Boolean
        ' The separators \ / and : are checked on top of the invalid file-name characters; for
        ' example, "a/b" fails and "Reminder" passes.
        Return Not String.IsNullOrWhiteSpace(name) AndAlso name.IndexOfAny(IO.Path.GetInvalidFileNameChars.Concat({"\"c, "/"c, ":"c}).ToArray) < 0
    End Function

    Friend Shared Function TextNames() As List(Of String)
        ' A Nothing list becomes an empty one, and each entry loses its folder and extension, so
        ' Templates\SMS\Reminder.txt becomes Reminder.
        Return If(RRdata.DataFiles.GetTemplatesList(Folder), New ArrayList).Cast(Of String).Select(Function(f) IO.Path.GetFileNameWithoutExtension(f)).ToList
    End Function

    Private Sub ShowNames()
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(TextNames.ToArray)
    End Sub

    Private Sub SMSTexts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ShowNames()
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Clearing the list in ShowNames can raise this event with no selection, and that case is
        ' skipped here.
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        ' The name box takes the selected name, so saving without renaming writes back to the same
        ' file reference.
        TextBox1.Text = ListBox1.SelectedItem.ToString
        TextBox2.Text = RRdata.DataFiles.GetFileAsString(TextRef(TextBox1.Text))
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        Label2.Text = TextBox2.TextLength.ToString & " characters"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim name As String = TextBox1.Text.Trim
        If Not ValidName(name) Then
            MessageBox.Show("Please enter a name without \ / : * ? "" < > |")
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            MessageBox.Show("The text is blank")
            Exit Sub
        End If
        If Not RRdata.DataFiles.SaveStringToFile(TextBox2.Text, TextRef(name)) Then
            MessageBox.Show("The text could not be saved")
            Exit Sub
        End If
        ShowNames()
        ' Reselecting raises SelectedIndexChanged, which reads the saved text back from the store.
        ListBox1.SelectedItem = name
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        If MessageBox.Show("Delete the text " & ListBox1.SelectedItem.ToString & " ?", "Standard SMS Texts", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        RRdata.DataFiles.DeleteFile(TextRef(ListBox1.SelectedItem.ToString))
        TextBox1.Clear()
        TextBox2.Clear()
        ' The list is rebuilt from the store, so it shows whatever the store now holds.
        ShowNames()
    End Sub
End Class
