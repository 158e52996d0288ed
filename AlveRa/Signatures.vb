' Lets the user create, edit, delete and pick a default for HTML email signatures, kept either in
' a local Signatures folder or on the server through RRdata.DataFiles when the current user row
' has SignaturesOnServer set. The list box selects the signature loaded into the HTML editor, and
' Save writes it back. The combo box chooses the default, which is stored only when OK is pressed.
' For local files, saves take effect at once but are tracked so that Cancel can roll them back,
' while deletions are held until OK. Server deletions happen at once.
Imports System.IO

Public Class Signatures
    ''' <summary>
    ''' SignatureFile is the name, without extension, of the signature in the editor. NewDefaultFile
    ''' is the pending default: a bare file name for server users and a full local path otherwise.
    ''' </summary>
    Private SignatureFile As String = "", defaultFile As String = "", NewDefaultFile As String = ""
    ''' <summary>
    ''' isTSUser is decided once in ShowFiles and chooses between server storage and the local
    ''' folder in every later handler.
    ''' </summary>
    Private isTSUser As Boolean = False, isDirty As Boolean = False
    ''' <summary>
    ''' Local files written by Save in this session. Cancel deletes every one of them, then puts back
    ''' the earlier contents of any existing signature that a save overwrote.
    ''' </summary>
    Private newFileNames As New ArrayList
    ''' <summary>
    ''' Maps a local path to its bytes as they were before the first overwrite in this session, so
    ''' Cancel can restore them.
    ''' </summary>
    Private originalFiles As New Collections.Generic.Dictionary(Of String, Byte())
    ''' <summary>
    ''' Full local paths marked for deletion; they stay on disk, hidden from the lists, until OK
    ''' deletes them.
    ''' </summary>
    Private FilesToDelete As New ArrayList
    Private Sub Signatures_Load(sender As Object, e As EventArgs) Handles Me.Load
        WinFormHtmlEditor1.Charset = "UTF-8"
        WinFormHtmlEditor1.BodyStyle = "FONT-SIZE: 10pt; CURSOR: default; FONT-FAMILY: 'Arial'; BACKGROUND-COLOR: transparent"
        ShowFiles()
        If ListBox1.Items.Count > 0 Then
            ListBox1.SelectedItem = ListBox1.Items(0)
        End If
        ' Loads the first signature into the editor; with an empty list the handler returns at
        ' once.
        ListBox1_SelectedIndexChanged(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Fills the list and combo box with signature names and shows the current default. It is also
    ''' called after every save to refresh both.
    ''' </summary>
    Private Sub ShowFiles()
        Try
            ' Server storage is used only when the column exists, the user's row is found, and its
            ' flag is non-null and true.
            If RRdata.dtUsers.Columns.Contains("SignaturesOnServer") Then
                Dim drUser = RRdata.dtUsers.Rows.Find(RRdata.userID)
                If drUser IsNot Nothing AndAlso Not drUser.IsNull("SignaturesOnServer") _
                    AndAlso CBool(drUser("SignaturesOnServer")) Then
                    isTSUser = True
                    ShowTSUser()
                    Exit Sub
                End If
            End If
            Dim di = New DirectoryInfo(RRdata.ConfigObject.DataFolder & "Signatures")
            Dim aryfi() As FileInfo = di.GetFiles

            ' With no files the lists are left as they were rather than cleared.
            If aryfi.Length = 0 Then Exit Sub

            ListBox1.Items.Clear()
            ComboBox1.Items.Clear()
            Dim fi As FileInfo
            For Each fi In aryfi
                ' Only the extension is removed, so "Main.v2.html" is listed as "Main.v2".
                If fi.Extension.ToLower = ".html" And Not FilesToDelete.Contains(fi.FullName) Then
                    ListBox1.Items.Add(Path.GetFileNameWithoutExtension(fi.Name))
                    ComboBox1.Items.Add(Path.GetFileNameWithoutExtension(fi.Name))
                End If
            Next
            ComboBox1.Text = Path.GetFileNameWithoutExtension(CType(RSObjectModel.Application.Settings, Settings).DefaultSignatureFile)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub ShowTSUser()
        Try
            Dim fileList As New ArrayList
            Cursor.Current = Cursors.WaitCursor
            fileList = RRdata.DataFiles.GetTemplatesList($"Signatures\{RRdata.userID}")
            If fileList Is Nothing Then Return
            ListBox1.Items.Clear()
            ComboBox1.Items.Clear()
            For Each fi As String In fileList
                ' Skips the DefaultFile.txt marker and any entry whose first dot is not after the
                ' first character, so "Main.html" is listed as "Main".
                If Not fi.StartsWith("DefaultF") AndAlso fi.IndexOf(".") > 0 Then
                    ListBox1.Items.Add(Path.GetFileNameWithoutExtension(fi))
                    ComboBox1.Items.Add(Path.GetFileNameWithoutExtension(fi))
                End If
            Next
            ComboBox1.Text = Path.GetFileNameWithoutExtension(CType(RSObjectModel.Application.Settings, Settings).DefaultSignatureFile)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            If isDirty Then
                If MessageBox.Show("Do you want to save the current signature ?", "Save Signature", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Button5_Click(Me, Nothing)
                End If
            End If
            WinFormHtmlEditor1.Content.ClearContent()
            SignatureFile = InputBox("Please enter name of new signature. Press Save when edit complete.", "New Signature")
            If String.IsNullOrEmpty(SignatureFile) Then Exit Sub
            ' The shown code sets isDirty only here, so the save prompts in other handlers follow
            ' the creation of a newly named signature.
            isDirty = True
            WinFormHtmlEditor1.Select()
            WinFormHtmlEditor1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            If MessageBox.Show("Are you sure you want to delete the selected signature ?", "Delete Signature", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                If isTSUser Then
                    ' A server signature is deleted immediately, while a local one is only queued
                    ' and removed when OK is pressed.
                    RRdata.DataFiles.DeleteFile($"Templates\Signatures\{RRdata.userID}\{ListBox1.SelectedItem.ToString()}.html")
                Else
                    FilesToDelete.Add(RRdata.ConfigObject.DataFolder & "Signatures\" & ListBox1.SelectedItem.ToString & ".html")
                End If

                ComboBox1.Items.Remove(ListBox1.SelectedItem)
                ' Works for both forms of NewDefaultFile: "Main.html" and a full path ending in
                ' "Main.html" both reduce to "Main".
                If Path.GetFileNameWithoutExtension(NewDefaultFile) = ListBox1.SelectedItem.ToString Then NewDefaultFile = ""
                If ComboBox1.Text = ListBox1.SelectedItem.ToString Then
                    ComboBox1.Items.Remove(ListBox1.SelectedValue)
                    ComboBox1.Text = ""
                    CType(RSObjectModel.Application.Settings, Settings).DefaultSignatureFile = ""
                End If

                ListBox1.Items.Remove(ListBox1.SelectedItem)
                WinFormHtmlEditor1.Content.ClearContent()
                ' Reset once the signature is deleted, so the unsaved prompt is not repeated.
                isDirty = False

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' OK handler. It optionally saves, updates or clears the stored default, performs the queued
    ''' local deletions, then closes. The close sits outside the Try, so the form closes even after
    ''' an error.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            If isDirty Then
                Dim result = MessageBox.Show("Do you want to save the current signature ?", "Save Signature", MessageBoxButtons.YesNoCancel)
                ' Cancel on the prompt keeps the form open with nothing committed.
                If result = Windows.Forms.DialogResult.Cancel Then Exit Sub
                'save dialog
                If result = Windows.Forms.DialogResult.Yes Then
                    Button5_Click(Me, Nothing)
                End If
            End If
            ' With no signatures left, the default is cleared. For local users, the file the
            ' default setting points to is deleted as well.
            If ListBox1.Items.Count = 0 Then
                If isTSUser Then
                    RRdata.DataFiles.DeleteFile($"Templates\Signatures\{RRdata.userID}\DefaultFile.txt")
                Else
                    If File.Exists(CType(RSObjectModel.Application.Settings, Settings).DefaultSignatureFile) Then File.Delete(CType(RSObjectModel.Application.Settings, Settings).DefaultSignatureFile)
                    CType(RSObjectModel.Application.Settings, Settings).DefaultSignatureFile = ""
                End If
                NewDefaultFile = ""
            End If
            If NewDefaultFile <> "" Then
                RSObjectModel.Application.Settings.DefaultSignatureFile = NewDefaultFile
                If isTSUser Then
                    ' The marker file holds the default name. A server user's entry is a bare name
                    ' like "Main.html", while a local user's DefaultFile.txt gets the full path.
                    RRdata.DataFiles.SaveStringToFile(NewDefaultFile, $"Templates\Signatures\{RRdata.userID}\DefaultFile.txt")
                Else
                    Dim sw As StreamWriter
                    sw = New StreamWriter(RRdata.ConfigObject.DataFolder & "Signatures\DefaultFile.txt", False)
                    sw.WriteLine(NewDefaultFile)
                    sw.Flush()
                    sw.Close()
                    sw.Dispose()
                End If
            End If
            ' Deletions run only here, so closing with Cancel leaves every queued file in place.
            Do While FilesToDelete.Count > 0
                If File.Exists(FilesToDelete(0)) Then
                    File.Delete(FilesToDelete(0))
                End If
                FilesToDelete.RemoveAt(0)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            ' Deleting comes before restoring because an overwritten existing file is also listed
            ' in newFileNames. Restoring first would let the delete loop remove the restored copy.
            While newFileNames.Count > 0
                If File.Exists(newFileNames(0)) = True Then
                    File.Delete(newFileNames(0))
                End If
                newFileNames.RemoveAt(0)
            End While
            For Each kv In originalFiles
                File.WriteAllBytes(kv.Key, kv.Value)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        Try
            ' Clearing or rebuilding the list can raise this event with nothing selected; it is
            ' ignored.
            If ListBox1.SelectedItems.Count = 0 Then Return
            Dim clicked As Object = ListBox1.SelectedItem
            If isDirty Then
                If MessageBox.Show("Do you want to save the current signature ?", "Save Signature", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Button5_Click(Me, Nothing)
                    ' Saving calls ShowFiles, which clears the list and drops the selection, so
                    ' the item the user clicked is selected again before loading.
                    If ListBox1.SelectedItem Is Nothing Then ListBox1.SelectedItem = clicked
                End If
            End If
            SignatureFile = ListBox1.SelectedItem
            If SignatureFile = "" Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            Dim signatureHTML As String
            If isTSUser Then
                signatureHTML = RRdata.DataFiles.GetFileAsString($"Templates\Signatures\{RRdata.userID}\{SignatureFile}.html")
            Else
                Dim sr As New StreamReader(RRdata.ConfigObject.DataFolder & "Signatures\" & ListBox1.SelectedItem.ToString & ".html")
                signatureHTML = sr.ReadToEnd
                sr.Close()
                sr.Dispose()
            End If
            WinFormHtmlEditor1.Content.ClearContent()
            WinFormHtmlEditor1.Content.InsertHtml(signatureHTML, False)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Try
            Dim FileName As String = Nothing
            ' An editor with no body text is not saved, and isDirty stays set.
            If WinFormHtmlEditor1.Content.GetBodyText.Count = 0 Then Return
            Cursor.Current = Cursors.WaitCursor
            If Not isTSUser Then
                FileName = RRdata.ConfigObject.DataFolder & "Signatures\" & SignatureFile & ".html"
                ' The snapshot is taken only for a file that existed before this session and has
                ' not been snapshotted yet. For example, saving "Main" twice keeps the bytes from
                ' before the first save, and a file created here is never snapshotted, so Cancel
                ' simply deletes it.
                If File.Exists(FileName) AndAlso Not newFileNames.Contains(FileName) AndAlso Not originalFiles.ContainsKey(FileName) Then originalFiles.Add(FileName, File.ReadAllBytes(FileName))
                Dim sw As New StreamWriter(FileName)
                Dim html As String = WinFormHtmlEditor1.Content.GetBodyHtml(True)
                For Each c As Char In html
                    sw.Write(c)
                Next
                sw.Flush()
                sw.Close()
            End If
            If isTSUser Then
                RRdata.DataFiles.SaveStringToFile(WinFormHtmlEditor1.Content.GetBodyHtml(True), $"Templates\Signatures\{RRdata.userID}\{SignatureFile}.html")
            Else
                ' Recorded after the write so Cancel deletes it; existing files land here too,
                ' with their earlier bytes kept in originalFiles.
                newFileNames.Add(FileName)
            End If
            Cursor.Current = Cursors.Default
            MessageBox.Show("Signature saved to file")
            ' Cleared before ShowFiles so selection events raised while the list is rebuilt do not
            ' prompt to save again.
            isDirty = False
            ShowFiles()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Only records the choice; Button3 writes it to the settings and the marker file.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedItem Is Nothing Then Return
        If isTSUser Then
            ' Server default is the bare file name, e.g. "Main" becomes "Main.html". The local
            ' form is DataFolder & "Signatures\Main.html".
            NewDefaultFile = ComboBox1.SelectedItem.ToString() & ".html"
        Else
            NewDefaultFile = RRdata.ConfigObject.DataFolder & "Signatures\" & ComboBox1.SelectedItem.ToString & ".html"
        End If
    End Sub
End Class
