''' <summary>
''' Opening a contractor document by double-click.
''' </summary>
Partial Class ContractorAttachments

    ''' <summary>
    ''' A Word or text file (60) opens in Word and a sheet (61) in Excel, each from a temporary copy
    ''' that EndEdit stores back over the attachment's file; a PDF (62) is shown as a file.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        If ListView1.SelectedItems.Count = 0 Then Return
        Dim attDr As DataRow = Datasource.AttachmentsTable.Rows.Find(ListView1.SelectedItems(0).Tag)
        If attDr Is Nothing OrElse attDr.RowState = DataRowState.Deleted Then Return
        Dim attachmentType As Integer = CInt(attDr("AttachmentType"))
        If attachmentType = 62 Then
            ShowInBrowserToolStripMenuItem_Click(sender, e)
            Return
        End If
        If attachmentType <> 60 AndAlso attachmentType <> 61 Then Return
        Try
            Cursor.Current = Cursors.WaitCursor
            EndEdit()
            Dim tempFile As String = RRdata.FileServer.ToTempFile(attDr("Ref").ToString)
            If tempFile Is Nothing Then Return
            tempfiles.Add(tempFile)
            newFiles.Add(attDr("Ref").ToString)
            If attachmentType = 60 Then
                If WinWord Is Nothing Then WinWord = New Microsoft.Office.Interop.Word.Application
                WinWord.Visible = True
                wordDoc = WinWord.Documents.Open(tempFile)
            Else
                If Excel Is Nothing Then Excel = New Microsoft.Office.Interop.Excel.Application
                Excel.Visible = True
                Excel.Workbooks.Open(tempFile)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
