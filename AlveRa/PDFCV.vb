' Shows a contact's PDF CV, lets the user add a CV from disk or by drag-and-drop, and searches the
' loaded PDF for skill keywords. The constructor binds to the active document's BusinessComponent
' and subscribes to OnOpenContact. OpenContact stores contactId, which CreateSummaryFile and
' MakeAttachment later write into new rows, so a contact must be opened before any CV is added.
' Adding a CV uploads it to the file server, records attachment rows and a journal entry, and
' loads the PDF into PdfViewer1. Skill hits go to an embedded PreviewSkills panel, and CloseDown
' unhooks the event and releases the controls.
Imports System.IO
Imports System.Data
Imports DevExpress.XtraRichEdit
Imports DevExpress.Pdf
Public Class PDFCV
    Private SkillsTray As PreviewSkills
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private contactId As String
    ''' <summary>
    ''' Set on Load to the current two-digit month followed by the four-digit year; it names the
    ''' monthly subfolder under CVDatabase and CVSummaries.
    ''' </summary>
    Dim monthFolder As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The data object of the active document must be a BusinessComponent, or the CType cast
        ' throws here.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet
        ' Add any initialization after the InitializeComponent() call.
        Datasource.RegisterForClose(Me)
        AddHandler Datasource.OnOpenContact, AddressOf OpenContact
    End Sub

    Private Sub PDFCV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PdfViewer1.AllowDrop = True
        monthFolder = DateTime.Today.ToString("MMyyyy")
        SkillsTray = New PreviewSkills(Datasource)
        ' TopLevel must be False before a Form can be added to another control's Controls
        ' collection as a child panel.
        With SkillsTray
            .TopLevel = False
            .Dock = DockStyle.Fill
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None

            .Show()
        End With
        SplitContainer1.Panel1.Controls.Add(SkillsTray)

    End Sub
    ''' <summary>
    ''' Looks up the contact's type-63 (summary) attachments and loads the first non-deleted one
    ''' whose Ref can be copied to a temp file. Return leaves at that first match, and Finally still
    ''' restores the cursor. If nothing loads, the viewer keeps whatever it showed before.
    ''' </summary>
    Sub OpenContact(ByVal Id As String)
        contactId = Id
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim att As DataRow()
            att = dsData.Tables("Attachments").Select(String.Format("Id = '{0}' AND AttachmentType = 63", Id))
            ' Length is converted to Boolean, so any non-zero row count counts as True.
            If att.Length Then
                Dim r As DataRow
                For Each r In att
                    If Not r.RowState = DataRowState.Deleted Then
                        Dim tf As String = FileServer.ToTempFile(r("Ref").ToString)
                        If tf IsNot Nothing Then
                            PdfViewer1.LoadDocument(tf)
                            Return
                        End If
                    End If
                Next
            End If


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Records the file as a summary attachment, then views a copy under a random temp name so the
    ''' original is not held open. The copy is queued on the Datasource delete list. Returns True
    ''' whenever no exception is thrown.
    ''' </summary>
    Public Function AddPDFToTab(localFile As String, serverFile As String) As Boolean
        CreateSummaryFile(Path.GetFileName(localFile), localFile)


        Dim newPath = Path.GetTempPath + Path.GetRandomFileName + ".pdf"
        File.Copy(localFile, newPath)
        Datasource.AddToDeleteList(newPath)
        PdfViewer1.LoadDocument(newPath)
        Return True

    End Function
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        OpenFileDialog1.InitialDirectory = sMyDocs
        OpenFileDialog1.Filter = "pdf files (*.pdf)|*.pdf"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select a PDF CV File"
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Server path is CVDatabase, then the month folder, then the picked file's name, for
            ' example CVDatabase\<monthFolder>\cv.pdf.
            Dim localName As String = "CVDatabase\" & monthFolder & "\" & Path.GetFileName(OpenFileDialog1.FileName)
            Cursor.Current = Cursors.WaitCursor
            If Not FileServer.SaveToFileServer(OpenFileDialog1.FileName, localName) Then
                MessageBox.Show("Error transfering CV to database")
            Else
                ' On a successful upload the original is kept as a type-19 attachment, and
                ' CreateSummaryFile also stores a per-contact type-63 summary copy.
                MakeAttachment(19, localName)
                CreateSummaryFile(Path.GetFileName(OpenFileDialog1.FileName), OpenFileDialog1.FileName)
                PdfViewer1.LoadDocument(OpenFileDialog1.FileName)
            End If

        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs a case-insensitive, whole-word search of the loaded PDF for every skill row whose
    ''' SkillType is 0. A skill with one or more word hits goes to the tray with its lowercased
    ''' name, column 0 of the row, and the hit count.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        SkillsTray.Clear()
        Try
            Dim sr As DataRow
            Dim hits As Integer
            Dim cnt As Integer = 0
            Dim s As PdfTextSearchParameters = New PdfTextSearchParameters()
            s.CaseSensitive = False
            s.WholeWords = True
            Cursor.Current = Cursors.WaitCursor
            For Each sr In dtSkills.Rows

                If CInt(sr("SkillType")) = 0 Then
                    hits = 0
                    Dim sResult As PdfTextSearchResults = PdfViewer1.FindText(sr("Skill").ToString.Trim, s)
                    If Not sResult Is Nothing Then
                        If Not sResult.Words Is Nothing Then


                            If sResult.Words.Count > 0 Then
                                cnt += 1
                            End If
                            hits = sResult.Words.Count
                            If hits > 0 Then
                                SkillsTray.Add(sr("Skill").ToString.Trim.ToLower, sr(0).ToString.Trim, hits)
                            End If
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Any dragged data is accepted here; the format and type checks happen in DragDrop.
    ''' </summary>
    Private Sub PDFViewer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PdfViewer1.DragEnter

        ' Set Drop effect
        e.Effect = DragDropEffects.All

    End Sub

    ''' <summary>
    ''' Expects comma-separated data of the form "type,ref". Only the types 2, 19, 40 and 14 are
    ''' accepted. For example, "19,X\cv.PDF" gives type "19" and the ref "x\cv.pdf", which passes
    ''' the .pdf check.
    ''' </summary>
    Private Sub PDFViewer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PdfViewer1.DragDrop
        Dim obj As DataObject = e.Data


        Try
            If (obj.GetDataPresent(DataFormats.CommaSeparatedValue, False)) Then
                Dim parts As String() = obj.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                Dim fname = parts(1).ToLower

                Select Case parts(0)
                    Case "2", "19", "40", "14"
                        If Not String.Equals(Path.GetExtension(fname).ToLower, ".pdf") Then
                            MessageBox.Show("Not a PDF file!")
                            Exit Sub
                        Else
                            Dim tfile As String = FileServer.ToTempFile(fname)
                            If tfile Is Nothing Then
                                MessageBox.Show("Not found")
                                Return

                            Else
                                ' A new type-19 row pointing at the same ref is made for the
                                ' current contact. The summary is then built from the temp copy,
                                ' which is queued for deletion after loading.
                                MakeAttachment(19, fname)
                                CreateSummaryFile(Path.GetFileNameWithoutExtension(fname), tfile)
                                PdfViewer1.LoadDocument(tfile)
                                Datasource.AddToDeleteList(tfile)
                            End If
                        End If


                    Case Else
                        MessageBox.Show("Not a PDF file!")
                        Exit Sub
                End Select
            End If


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If SkillsTray IsNot Nothing Then
            SkillsTray.AddSkills()
            ' Tells the data source that the contact's skills changed after the tray's skills are
            ' stored.
            Datasource.SkillsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Uploads tempFile as the contact's summary, stamps DateCVAdded on the contact row, adds a
    ''' type-63 attachment and a CVAppended journal entry, then deletes the contact's older type-63
    ''' rows. contactId must already be set.
    ''' </summary>
    Private Sub CreateSummaryFile(filename As String, tempFile As String)
        Dim cvFile As String

        ' The name is made from contactId with '-' and '.' turned into '_', for example "ab-12.3"
        ' gives CVSummaries\<monthFolder>\ab_12_3.pdf.
        Dim cid As String = contactId.Replace("-", "_")

        If cid.IndexOf(".") > 0 Then
            cid = cid.Replace(".", "_")
        End If
        cvFile = "CVSummaries\" & monthFolder & "\" & cid & ".pdf"

        Try
            Cursor.Current = Cursors.WaitCursor

            If Not FileServer.SaveToFileServer(tempFile, cvFile) Then
                MessageBox.Show("Error transfering CV summary to database")
                ' On upload failure nothing is changed in the tables.
                Exit Sub
            End If
            Dim sr As DataTable = Datasource.ContactsTable
            Dim cRow As DataRow = Nothing

            If sr.Columns.Contains("DateCVadded") Then
                ' Rows.Find looks up by the table's primary key; if no row matches, the date is
                ' not set and the journal entry gets no Name.
                cRow = sr.Rows.Find(contactId)
                If cRow IsNot Nothing Then
                    cRow.Item("DateCVAdded") = DateTime.Now
                    cRow.EndEdit()
                    Datasource.CVAdded()
                End If
            End If


            ' The returned value is column 0 of the new row, used below to keep that row while
            ' older summaries are deleted.
            Dim ref As String = MakeAttachment(63, cvFile)
            Dim j As DataRow
            j = DiaryData.AddJournalEntry(JournalTypes.CVAppended, JournalEntity.Contact)
            j.Item("Text") = filename
            j.Item("EntityId") = contactId

            If cRow IsNot Nothing Then
                j.Item("Name") = cRow.Item("DisplayName").ToString
            End If
            j.EndEdit()
            If Not String.IsNullOrEmpty(ref) Then
                Dim arow As DataRow()
                ' Only the new summary row is kept. Every other type-63 row of this contact is
                ' marked deleted. If MakeAttachment returned Nothing, the old rows stay.
                arow = Datasource.AttachmentsTable.Select(String.Format("Id = '{0}' AND AttachmentType = 63", contactId))
                Dim a As DataRow
                For Each a In arow
                    If Not String.Equals(a(0).ToString, ref) Then

                        a.Delete()
                    End If

                Next

            End If


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Fills a row from GetNewAttachment with the current contactId, the given type and ref, the
    ''' file name part of the ref and today's date. Returns the row's column 0 as a string. Any
    ''' exception is swallowed and Nothing is returned.
    ''' </summary>
    Public Function MakeAttachment(attachType As Integer, FileRef As String) As String
        Try
            Dim att As DataRow = Datasource.GetNewAttachment
            att.BeginEdit()
            att.Item("Id") = contactId
            att.Item("Type") = 0
            att.Item("AttachmentType") = attachType
            att.Item("Ref") = FileRef
            att.Item("Folder") = ""
            att.Item("Filename") = Path.GetFileName(FileRef)
            att.Item("Text") = ""
            att.Item("DateAttached") = DateTime.Today
            att.EndEdit()
            Return att(0).ToString
        Catch

        End Try
        Return Nothing
    End Function
    Public Sub CloseDown()
        ' Unhooks OpenContact so the data source stops calling into this form. After this the
        ' fields are Nothing, so no other member should run.
        RemoveHandler Datasource.OnOpenContact, AddressOf OpenContact
        PdfViewer1.Dispose()
        PdfViewer1 = Nothing
        Datasource = Nothing
        dsData = Nothing
        SkillsTray = Nothing
        ToolStrip1.Dispose()
        Me.Close()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Marks current cv file attachment as ready to delete
        Dim attA As DataRow() = Datasource.AttachmentsTable.Select(String.Format("Id = '{0}' AND AttachmentType = 63", contactId))
        ' Deletes every type-63 row of the contact, not just the one on screen, then clears the
        ' viewer.
        For Each attRow As DataRow In attA
            attRow.Delete()

        Next
        PdfViewer1.CloseDocument()
    End Sub

   
End Class
