''' <summary>
''' Editing an Excel attachment.
''' </summary>
Partial Class V2Attachment

    ''' <summary>
    ''' Opens a temporary copy of the selected Excel file (22) in Excel; EndEdit stores the copy back
    ''' over the attachment's file.
    ''' </summary>
    Private Sub MenuItem7_Click_1(ByVal sender As Object, ByVal e As EventArgs)
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(ListView1.SelectedItems(0).Tag)
        If dr Is Nothing OrElse dr.RowState = DataRowState.Deleted Then Exit Sub
        If CInt(dr("AttachmentType")) <> 22 Then
            MessageBox.Show("Only Excel files can be edited here")
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            EndEdit()
            tempFile = RRdata.FileServer.ToTempFile(dr("Ref").ToString)
            If tempFile Is Nothing Then Exit Sub
            newFile = dr("Ref").ToString
            tempfiles.Add(tempFile)
            newFiles.Add(newFile)
            If Excel Is Nothing Then Excel = New Microsoft.Office.Interop.Excel.Application
            Excel.Visible = True
            Excel.Workbooks.Open(tempFile)
        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
