''' <summary>
''' Showing a found CV in Word.
''' </summary>
Partial Public Class CVResults

    ''' <summary>
    ''' Opens a temporary copy of the selected CV in Word, read-only; the copy is deleted with the
    ''' other temporary files. The stored path is the displayed one without its first three
    ''' characters, as elsewhere in this form.
    ''' </summary>
    Private Sub ShowInWord()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim tempFile As String = RRdata.FileServer.ToTempFile(dvResults.Item(DataGridView1.SelectedRows(0).Index)("SYSTEM.ItemPathDisplay").ToString.Substring(3))
            If tempFile Is Nothing Then Exit Sub
            RRdata.FileServer.AddToDeleteList(tempFile)
            If WinWord Is Nothing Then WinWord = New Microsoft.Office.Interop.Word.Application
            WinWord.Visible = True
            doc = WinWord.Documents.Open(tempFile, ReadOnly:=True)
        Catch ex As Exception
            MessageBox.Show("Cannot show CV in Word")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
