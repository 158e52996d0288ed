Imports System.IO
''' <summary>
''' Editing a CV in Word, and opening an attachment by double-click.
''' </summary>
Partial Class C3Attachment

  ''' <summary>
  ''' Opens a temporary copy of the selected Word CV in Word. When the user is done, OK stores the
  ''' edited copy over the attachment's file (Doc_CloseSave); Cancel drops the changes.
  ''' </summary>
  Private Sub ToolStripMenuItem9_Click(ByVal sender As Object, ByVal e As EventArgs)
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim row As DataRowView = CType(BindingSource1.Item(DataGridView1.SelectedRows.Item(0).Index), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    Dim isCV As Boolean = CInt(row("AttachmentType")) = 2 OrElse CInt(row("AttachmentType")) = 21
    If Not isCV OrElse Not {".doc", ".docx", ".rtf", ".txt"}.Contains(Path.GetExtension(row("Ref").ToString).ToLower) Then
      MessageBox.Show("Only Word CVs can be edited in Word")
      Exit Sub
    End If
    EndEdit()
    Try
      Cursor.Current = Cursors.WaitCursor
      tempFile = RRdata.FileServer.ToTempFile(row("Ref").ToString)
      If tempFile Is Nothing Then Exit Sub
      newFile = row("Ref").ToString
      If WinWord Is Nothing Then WinWord = New Microsoft.Office.Interop.Word.Application
      WinWord.Visible = True
      wordDoc = WinWord.Documents.Open(tempFile)
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
      Exit Sub
    Finally
      Cursor.Current = Cursors.Default
    End Try
    If MessageBox.Show("Edit and save the CV in Word, then click OK to store it, or Cancel to drop the changes.", "Edit with Word", MessageBoxButtons.OKCancel) = DialogResult.OK Then
      Doc_CloseSave()
      Word_Quit_Handler()
    Else
      CloseWord()
      Datasource.AddToDeleteList(tempFile)
    End If
  End Sub

  ''' <summary>
  ''' Links to a contact, vacancy or company open that record; any other attachment is shown as
  ''' Show in Browser does.
  ''' </summary>
  Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim row As DataRowView = CType(BindingSource1.Item(DataGridView1.SelectedRows.Item(0).Index), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    Dim ref As String = row("Ref").ToString
    Try
      Select Case CInt(row("AttachmentType"))
        Case 5
          Dim contact As DataRow = Datasource.FindContact(ref)
          If contact IsNot Nothing Then RRdata.DisplayForms.ShowForm(GetType(Contact2), contact("DisplayName"), ref, contact("Descriptor"))
        Case 6
          Dim vacancy As DataRow = Datasource.FindVacancy(ref)
          If vacancy IsNot Nothing Then RRdata.DisplayForms.ShowForm(GetType(Vacancy3), vacancy("Company").ToString, ref)
        Case 15
          Dim company As DataRow = Datasource.FindCompany(ref)
          If company IsNot Nothing Then RRdata.DisplayForms.ShowForm(GetType(Company2), company("CompanyName").ToString, ref)
        Case Else
          ToolStripButton2_Click(sender, e)
      End Select
    Catch ex As System.Net.Sockets.SocketException
      MessageBox.Show("Data Service not available")
    End Try
  End Sub

  ''' <summary>
  ''' Word may already have closed the document or quit, so errors here are ignored.
  ''' </summary>
  Private Sub Doc_Close()
    Try
      If wordDoc IsNot Nothing Then wordDoc.Close()
    Catch ex As Exception
    End Try
    wordDoc = Nothing
  End Sub

  Private Sub Word_Quit_Handler()
    Try
      If WinWord IsNot Nothing Then WinWord.Quit()
    Catch ex As Exception
    End Try
    WinWord = Nothing
  End Sub
End Class
