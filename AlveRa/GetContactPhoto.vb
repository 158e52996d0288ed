' Lets a user pick an image for a contact, uploads it to the file server, records it as the
' contact's type-45 attachment, then downloads it back to a temporary file. BrowsePhoto drives the
' flow: BrowseFiles picks the file, SaveAttachment uploads it and replaces older type-45 rows
' through AddAttachment, and GetPhoto reads the stored Ref and fetches it. Each step reports
' failures in a message box and returns Nothing rather than throwing.
Imports System.IO

Public Class GetContactPhoto
    Private contactId As String
    ''' <summary>
    ''' Taken from the active document's data object when the instance is built; GetPhoto hands its
    ''' temp files to this object.
    ''' </summary>
    Private Datasource As BusinessComponent

    Public Sub New(Id As String)
        contactId = Id
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
    End Sub

    Public Function BrowsePhoto() As String
        Dim newPhoto As String = BrowseFiles()
        ' Nothing here means the dialog was cancelled or failed.
        If newPhoto Is Nothing Then Return Nothing

        ' The extension is lowercased, so ".JPG" matches ".jpg"; a path with no extension returns
        ' Nothing without a message.
        If IO.Path.HasExtension(newPhoto) Then
            Select Case IO.Path.GetExtension(newPhoto).ToLower()
                Case ".bmp", ".gif", ".jpg", ".jpeg", ".tif", ".png"
                    SaveAttachment(contactId, newPhoto, 45)
                    Return GetPhoto()
                Case Else
                    MessageBox.Show("File is not a supported image file")
                    Return Nothing
            End Select
        End If

        Return Nothing
    End Function

    Public Function GetPhoto() As String
        Dim results As DataTable = Nothing

        Try
            Dim sqlQuery As String = String.Format("select Ref From Attachments where AttachmentType=45 AND Id='{0}'",
                SqlEscape(contactId))
            Cursor.Current = Cursors.WaitCursor
            results = RRdata.DataServer.SQLQuery(sqlQuery)
            ' Only the first row's Ref is used; SaveAttachment normally leaves one type-45 row per
            ' contact.
            If results.Rows.Count = 0 Then Return Nothing
            Dim photo As String = RRdata.FileServer.ToTempFile(results.Rows(0)(0).ToString())
            If photo Is Nothing Then Return Nothing
            ' The temp copy is passed to the data object's delete list before being returned.
            Datasource.AddToDeleteList(photo)
            Return photo
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            If results IsNot Nothing Then results.Dispose()
            Datasource = Nothing
        End Try

        Return Nothing
    End Function

    Public Function BrowseFiles() As String
        Dim fd As System.Windows.Forms.OpenFileDialog = Nothing

        Try
            fd = New OpenFileDialog()

            fd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            fd.Filter = "All files (*.*)|*.*"
            fd.RestoreDirectory = False
            fd.Title = "Select an image file"
            fd.Multiselect = False
            If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return fd.FileName
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        Finally
            fd.Dispose()
        End Try
    End Function

    Public Sub SaveAttachment(ByVal contactId As String, ByVal fileName As String, ByVal attachmentType As Integer)
        Dim qVal(3) As String
        ' Slashes in the id become dashes, so "A/B\C" gives "Vacancies\Files\A-B-C\" and the id
        ' cannot add folder levels.
        Dim strDir As String = String.Format("Vacancies\Files\{0}\", contactId.Replace("\", "-").Replace("/", "-"))
        Dim strShortFilename As String = Path.GetFileName(fileName)
        Dim strFullFilePath As String = strDir + strShortFilename
        ' AddAttachment reads index 0 as Ref, 1 as Folder and 2 as Filename.
        qVal(1) = strDir
        qVal(2) = strShortFilename

        Try
            Cursor.Current = Cursors.WaitCursor
            ' When the upload returns False, the database is left unchanged.
            If RRdata.FileServer.SaveToFileServer(fileName, strDir + Path.GetFileName(fileName)) Then
                ' Earlier photo rows are removed after a successful upload.
                If attachmentType = 45 Then
                    Dim sql0 As String = String.Format("Delete From Attachments where AttachmentType=45 and Id='{0}'",
                                                        SqlEscape(contactId))
                    ' Old photo rows are deleted before the insert, leaving one photo row for the
                    ' contact.
                    RRdata.DataSave.SQLNonQuery(sql0)
                End If
                qVal(0) = strFullFilePath
                AddAttachment(contactId, qVal, attachmentType)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Public Function AddAttachment(ByVal ContactId As String, ByVal ddItems As String(), ByVal attachmentType As Integer) As String
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The new key is returned to the caller; after a failure the caller gets Nothing.
            Dim attachmentId As String = RSObjectModel.Application.Factory.GetStringKey
            ' Type is always written as 0; only AttachmentType varies.
            Dim sql1 As String = String.Format("Insert Into Attachments(AttachmentId, Id, Type, AttachmentType, Ref, Folder, Filename) 
                                            Values('{0}','{1}',0,{2},'{3}','{4}','{5}')",
                                            SqlEscape(attachmentId), SqlEscape(ContactId), attachmentType, SqlEscape(ddItems(0)), SqlEscape(ddItems(1)), SqlEscape(ddItems(2)))
            RRdata.DataSave.SQLNonQuery(sql1)
            Return attachmentId
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    Private Shared Function SqlEscape(ByVal value As String) As String
        ' Doubling quotes turns O'Neil into O''Neil, keeping the value inside its quoted SQL
        ' literal; Nothing passes through unchanged.
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function
End Class
