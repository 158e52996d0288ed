''' <summary>
''' The template files held by the data service under Templates\&lt;folder&gt;: a copy of one can be
''' fetched to this PC, a file from this PC saved into the folder, or one deleted.
''' </summary>
Public Class Templates
    ''' <summary>
    ''' The folders offered in the combo, with SMSTexts.Folder after the fixed ones; the first,
    ''' Emails, is the one shown on opening.
    ''' </summary>
    Private Shared ReadOnly Folders As String() = {"Emails", "Documents", "Letters", "Interviews", "GDPR", "SQLScripts", SMSTexts.Folder}

    ''' <summary>
    ''' Builds the file's path on the data service from the folder the combo shows now, e.g. Letters
    ''' and a.docx give Templates\Letters\a.docx, so it must be called while the combo still shows
    ''' the file's folder.
    ''' </summary>
    Private Function FileRef(name As String) As String
        Return "Templates\" & ComboBox1.Text & "\" & name
    End Function

    Private Sub ShowFiles()
        ListBox1.Items.Clear()
        ' A Nothing list from the data service is shown as an empty one.
        ListBox1.Items.AddRange(If(RRdata.DataFiles.GetTemplatesList(ComboBox1.Text), New ArrayList).ToArray)
    End Sub

    Private Sub Templates_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.AddRange(Folders)
        ' Setting the index raises SelectedIndexChanged, which fills the file list for the first
        ' folder.
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            ShowFiles()
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        Dim name As String = ListBox1.SelectedItem.ToString
        Using dlg As New SaveFileDialog With {.FileName = name, .InitialDirectory = RRdata.sMyDocs}
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            ' The template is fetched to a temporary file and then copied over the chosen path;
            ' Nothing means the fetch failed.
            Dim temp As String = RRdata.FileServer.ToTempFile(FileRef(name))
            If temp Is Nothing Then
                MessageBox.Show("The template could not be fetched")
            Else
                IO.File.Copy(temp, dlg.FileName, True)
            End If
        End Using
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Using dlg As New OpenFileDialog With {.InitialDirectory = RRdata.sMyDocs, .Title = "Select the template to save in " & ComboBox1.Text}
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            ' The file keeps its local name in the folder, and the list is reread only when the
            ' save reports success.
            If RRdata.FileServer.SaveToFileServer(dlg.FileName, FileRef(IO.Path.GetFileName(dlg.FileName))) Then ShowFiles()
        End Using
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        If MessageBox.Show("Delete the template " & ListBox1.SelectedItem.ToString & " ?", "Templates", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub
        RRdata.DataFiles.DeleteFile(FileRef(ListBox1.SelectedItem.ToString))
        ' The list is read again from the data service so that it shows what the folder now holds.
        ShowFiles()
    End Sub
End Class
