Imports RSDatasave2
Imports RRdata
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports RSObjectModel

Public Class JSController
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private jobNo As String
    Private folder As String
    Private serverFileRef As String
    Private localFileRef As String
    Private winword As Microsoft.Office.Interop.Word.Application
    '
    '   Constructor, NEAR FINAL - 21/05/21
    '
    Public Sub New()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
        ' Registration lets the host call CloseDown when the record closes.
        Datasource.RegisterForClose(Me)
    End Sub
    '
    '   Public properties, NEAR FINAL - 21/05/21
    '
    Public Property JobNumber As String
        Get
            Return jobNo
        End Get
        Set(value As String)
            jobNo = value
        End Set
    End Property
    '
    '   == Property, NEAR FINAL - 26/05/21
    '
    Public Property FolderName As String
        Get
            Return folder
        End Get
        Set(value As String)
            folder = value
        End Set
    End Property
    '
    '   == Property, NEAR FINAL - 21/05/21
    '
    Public Property ServerFile As String
        Get
            Return serverFileRef
        End Get
        Set(value As String)
            serverFileRef = value
        End Set
    End Property
    '
    '   == Property, NEAR FINAL - 21/05/21
    '
    Public Property LocalFile As String
        Get
            Return localFileRef
        End Get
        Set(value As String)
            localFileRef = value
        End Set
    End Property
    '
    '   Public functions, NEAR FINAL - 21/05/21
    '
    Public Sub CloseDown()
        ' Called by the host to allow any resources etc, to be cleaned up when the parent is closed
        If winword IsNot Nothing Then
            winword = Nothing
        End If
        Datasource = Nothing
    End Sub
    '
    '   == Function, NEAR FINAL - 01/06/21
    '   Shows a job specification in a window
    '
    Public Function OnShowJobSpec(attachmentId As String) As String

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Find looks the id up by the table's primary key; an unknown id returns an empty
            ' string with no message.
            Dim row As DataRow = dsData.Tables("Attachments").Rows.Find(attachmentId)
            If row Is Nothing Then Return ""
            ' Is it a file?
            Select Case IO.Path.GetExtension(row("Filename")).ToLower
                Case ".pdf"
                    MessageBox.Show("A PDF file cannot be shown in this window - Show in Browser")
                    Return ""
                Case ".rtf"
                    SaveJobSpecFile(row("Ref"), 12)         'Save the latest job spec to database
                    ' Row("Ref") is read after SaveJobSpecFile, which may already have rewritten
                    ' this same row if it is the type-12 attachment.
                    serverFileRef = row("Ref")
                    localFileRef = FileServer.ToTempFile(row("Ref").ToString)      'Read from file server and save to temp file
                    Datasource.AddToDeleteList(localFileRef)    ' Ensures the file is deleted when we close
                    Return localFileRef

                Case ".doc", ".docx", ".txt", ".htm", ".ppt"
                    ' This value is replaced by the ref of the converted file when SaveJobSpecFile
                    ' runs below.
                    serverFileRef = row("Ref")                  ' Save the original ref of the file we are downloading
                    Dim tempRef = FileServer.ToTempFile(row("Ref").ToString)
                    localFileRef = ConvertToRTF(tempRef)        'Convert to RTF
                    If localFileRef Is Nothing Then
                        ' The downloaded copy is still queued for deletion when conversion fails.
                        Datasource.AddToDeleteList(tempRef)
                        MessageBox.Show("Cannot convert this file")
                        Return ""
                    End If
                    SaveJobSpecFile(localFileRef, 12)          'Save this back to the server as the latest job spec
                    Datasource.AddToDeleteList(localFileRef)   ' Ensures the file is deleted when we close
                    Datasource.AddToDeleteList(tempRef)        ' Ensures the file is deleted when we close
                    Return localFileRef
                Case Else
                    MessageBox.Show("File cannot be shown in this window")
                    Return ""
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return ""
    End Function
    '
    '   == Function, NEAR FINAL - 01/06/21
    '   Shows a new job specification in a window
    '
    Public Function NewJobSpec(fileName As String) As String

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Save the import file to the server and the database
            If Not FileServer.SaveToFileServer(fileName, SaveJobSpecFile(fileName, 8)) Then   '08 = A jobspec
                MessageBox.Show("Error transfering job spec to database")
                Return ""
            End If

            If fileName.ToLower.EndsWith(".rtf") Then       ' Was an rtf file download it and write it to disk
                'Now check the file is in the database as the most recent in type 12
                ' Save the import file to the server and the database
                If Not FileServer.SaveToFileServer(fileName, SaveJobSpecFile(fileName, 12)) Then   '12 = A current jobspec
                    MessageBox.Show("Error transfering job spec to database")
                    Return ""
                End If
                ' The caller's own RTF file is not added to the delete list, so it is never
                ' removed on close.
                localFileRef = fileName
                ' OK, leave the file as is and return the name to show that it has been converted
                Return fileName
            End If
            'Must have been one of the other file types
            ' Convert to RTF and add to the database as the new most current file
            Dim rtfFile As String = ConvertToRTF(fileName)
            If rtfFile Is Nothing Then
                MessageBox.Show("Cannot convert this file")
                Return ""
            End If
            ' The converted RTF becomes the current type-12 job spec, and its ref replaces the one
            ' from the type-8 save.
            Dim attId As String = SaveJobSpecFile(rtfFile, 12)
            If Not FileServer.SaveToFileServer(rtfFile, attId) Then
                MessageBox.Show("Error transfering job spec to database")
                Return ""
            End If
            ' The file gets deleted when we close - do not lock a file that may be needed by others.
            Datasource.AddToDeleteList(rtfFile)
            localFileRef = rtfFile

            Return rtfFile
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return ""

    End Function
    '
    '   == Function, NEAR FINAL - 02/06/21
    '   Converts a file to RTF format in temp folder
    '
    Private Function ConvertToRTF(input As String) As String
        '
        '   Obtained from website on creating software applications in .NET - 13/11/05
        '
        Dim srv As RichEditDocumentServer = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor
            srv = New RichEditDocumentServer()
            Dim format As DocumentFormat
            Select Case IO.Path.GetExtension(input).ToLower
                Case ".doc"
                    format = DocumentFormat.Doc
                Case ".txt"
                    format = DocumentFormat.PlainText
                Case ".docx"
                    format = DocumentFormat.OpenXml
                Case ".htm"
                    format = DocumentFormat.Html
                Case ".tmp"
                    format = DocumentFormat.Undefined
                Case ".rtf"
                    ' An RTF input is returned unchanged, so the caller gets back the same path it
                    ' passed in.
                    Return input
                Case Else
                    Return Nothing
            End Select
            ' The output keeps the input's base name in its own new folder under the temp folder, so
            ' "spec.docx" becomes "%TEMP%\<new folder>\spec.rtf".
            Dim outDir As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(outDir)
            Dim output As String = IO.Path.Combine(outDir, IO.Path.GetFileNameWithoutExtension(input) & ".rtf")
            srv.Document.LoadDocument(input, format)
            srv.Document.SaveDocument(output, DocumentFormat.Rtf)
            Return output
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        Finally
            ' Runs on every path, including the early returns, so the document server is always
            ' disposed.
            If srv IsNot Nothing Then
                srv.Dispose()
            End If
            Cursor.Current = Cursors.Default
        End Try
    End Function
    '
    '   == Sub, NEAR FINAL - 01/06/21
    '   Saves the job spec file in the database
    '
    Private Function SaveJobSpecFile(fileRef As String, jobSpecType As Integer) As String
        Try
            Dim row As DataRow = Nothing
            If jobSpecType = 12 Then
                ' Only one current job spec (type 12) is kept: the first existing type-12 row is
                ' reused and overwritten, while every other type always gets a new attachment row.
                Dim select12 = dsData.Tables("Attachments").Select("AttachmentType=12")
                If select12.Length > 0 Then
                    row = select12(0)
                Else
                    row = Datasource.GetNewAttachment
                End If
            Else
                row = Datasource.GetNewAttachment
            End If
            row.BeginEdit()
            row("AttachmentType") = jobSpecType ' jobSpec
            row("Type") = 1     'Applies to vacancy
            row("Id") = jobNo
            ' The server ref depends only on FolderName and the file's name, so FolderName and
            ' JobNumber must be set first. Folder "V123" with "C:\Temp\spec.docx" gives
            ' "Vacancies\JobSpecs\V123\spec.docx", and any file with the same name lands on the
            ' same ref.
            row("Ref") = "Vacancies\JobSpecs\" & folder & "\" & IO.Path.GetFileName(fileRef)
            row("Folder") = "Vacancies\JobSpecs\" & folder
            row("Filename") = IO.Path.GetFileName(fileRef)
            row("Text") = "JobSpec"
            row("DateAttached") = Date.Today
            row.EndEdit()
            ' Save this reference to our local reference
            serverFileRef = row("Ref").ToString
            Return serverFileRef
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' An empty string means the row was not written; callers pass it straight on as a server
        ' ref.
        Return ""
    End Function

End Class
