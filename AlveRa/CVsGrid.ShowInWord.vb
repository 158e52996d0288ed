''' <summary>
''' Showing a CV in Word.
''' </summary>
Partial Class CVsGrid

    ''' <summary>
    ''' Opens a temporary copy of the selected CV in Word, read-only; the copy is deleted with the
    ''' other temporary files.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs)
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        Try
            Cursor.Current = Cursors.WaitCursor
            tempFile = RRdata.FileServer.ToTempFile(CVFolder + dvCVs(i).Item("Folder") + "\" + dvCVs(i).Item("Filename"))
            If tempFile Is Nothing Then Exit Sub
            RRdata.FileServer.AddToDeleteList(tempFile)
            If WinWord Is Nothing Then WinWord = New Microsoft.Office.Interop.Word.Application
            WinWord.Visible = True
            doc = WinWord.Documents.Open(tempFile, ReadOnly:=True)
        Catch ex As Net.Sockets.SocketException
            RSObjectModel.Application.ShowStatus(Me, "CV Service not available")
        Catch ex As Exception
            MessageBox.Show("Cannot show CV in Word")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
