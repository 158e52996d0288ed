' Shows a CV in a rich-text panel and creates a new candidate record from it. Events raised by the
' SearchControl drive the class. OnShowFile copies the file to a temp location through
' DisplayFile, and ShowFile converts anything that is not RTF into an RTF file using the
' DevExpress document server. The text is then loaded into RichTextBox1 and each search term is
' coloured red. NewCandidate opens a candidate form and waits for the documents collection to
' report the new item; DocumentAdded then saves an RTF summary and attaches both the CV and the
' summary to the new contact. The fields tempFile and selectedCVFilename carry state from display
' to candidate creation, so a CV must be shown before NewCandidate proceeds.
Option Strict Off

Public Class ShowCVPanel

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Source of the file events, the search terms, the tab switching and the temp-file delete
    ''' list; it is taken from the active document in the constructor.
    ''' </summary>
    Dim CVSControl As SearchControl


    Dim WinWord As Microsoft.Office.Interop.Word.Application
    Dim doc As Microsoft.Office.Interop.Word.Document
    ''' <summary>
    ''' Temp copy of the most recently displayed file; DocumentAdded later reads it again to build
    ''' the summary.
    ''' </summary>
    Dim tempFile As String
    ''' <summary>
    ''' Start position for the next RichTextBox.Find call; it is reset to 0 after each search term.
    ''' </summary>
    Dim LastOccurrence As Integer
    ''' <summary>
    ''' Original (non-temp) name of the file currently shown; NewCandidate compares it with
    ''' SelectedFile, and a failed display clears it.
    ''' </summary>
    Dim selectedCVFilename As String
    Dim bedo As BusinessComponent
    Dim currentId As String
    Dim inspector As Contact2
    Dim currentFileName As String
    Dim summaryFile As String = Nothing
    ''' <summary>
    ''' Month folder name in the form two-digit month followed by four-digit year, computed once per
    ''' panel and used in the CandidatesCVs and CVSummaries paths.
    ''' </summary>
    Dim monthFolder As String
    Dim rtfFile As String
    Dim savedFile As String
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.

        InitializeComponent()
        ' add any initialization after the InitializeComponent() call
        With System.Threading.Thread.CurrentThread
            Dim ci As System.Globalization.CultureInfo = .CurrentCulture
            ' Formats the date under en-US so the year and month come from the Gregorian calendar
            ' whatever the user's culture is; Finally restores the original culture even if
            ' formatting throws.
            Try
                .CurrentCulture = New System.Globalization.CultureInfo("en-US")
                monthFolder = Date.Today.ToString("MMyyyy")
            Catch e As Exception
            Finally
                .CurrentCulture = ci
            End Try
        End With
        ' All three handlers are bound to the same SearchControl that ShowInBrowser subscribes to,
        ' so both panels receive each event and filter by extension.
        CVSControl = RSObjectModel.Application.ActiveDocument.DataObject
        AddHandler CVSControl.OnShowFile, AddressOf OnShowFile
        AddHandler CVSControl.OnNewCandidate, AddressOf NewCandidate
        AddHandler CVSControl.OnFileSelected, AddressOf FileSelected
    End Sub
    Private Sub OnShowFile(ByVal filename As String)
        Try
            ' Re-selecting the file already shown brings the Docs tab forward, but the file is
            ' still reloaded below.
            If selectedCVFilename = filename Then
                CVSControl.ShowTab("Docs")
            End If
            Dim ext As String = System.IO.Path.GetExtension(filename)
            ' The extension test is case-sensitive here, so ".RTF" matches none of these branches;
            ' .doc, .docx and .txt are shown in this panel only when browser display is off.
            If ext = ".rtf" OrElse ext = ".tmp" Then
                selectedCVFilename = filename
                DisplayFile(filename)
            ElseIf ext = ".doc" OrElse ext = ".docx" OrElse ext = ".txt" Then
                If CVSControl.ShowInBrowser = False Then
                    selectedCVFilename = filename
                    DisplayFile(filename)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub DisplayFile(ByVal filename As String)
        Try
            ' A Nothing result means no temp copy could be made, and the panel keeps its previous
            ' content.
            tempFile = RRdata.FileServer.ToTempFile(filename)
            If tempFile Is Nothing Then
                Exit Sub
            End If
            ' Registers the temp copy so the SearchControl deletes it later.
            CVSControl.AddToDeleteList(tempFile)
            ShowFile(tempFile)
        Catch ex As Exception
            tempFile = Nothing
            selectedCVFilename = Nothing
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub ShowFile(ByVal filename As String)
        Try
            ' Unlike OnShowFile, this test is lowercased; every listed type except .rtf goes
            ' through conversion to a temp RTF file.
            Dim ext As String = System.IO.Path.GetExtension(filename).ToLower
            If ext = ".rtf" Then
                RichTextBox1.LoadFile(filename)
            ElseIf ext = ".doc" Or ext = ".txt" Or ext = ".htm" Or ext = ".tmp" Or ext = ".docx" Then
                savedFile = ConvertToRTF(filename)
                If savedFile Is Nothing Then
                    Exit Sub
                End If
                Try
                    Dim intTries As Integer = 0
                    Cursor.Current = Cursors.WaitCursor
                    ' Waits for the converted file to appear, polling every 500 ms; after six
                    ' failed checks (about 3 seconds) it gives up without loading anything, and
                    ' Finally still restores the cursor.
                    While System.IO.File.Exists(savedFile) = False
                        System.Threading.Thread.Sleep(500)
                        intTries += 1
                        If intTries = 6 Then
                            Exit Sub
                        End If
                    End While
                    RichTextBox1.LoadFile(savedFile)
                Catch ex As Exception
                Finally
                    Cursor.Current = Cursors.Default
                End Try
            End If

            Dim itm As String
            ' Highlights every whole-word match of each search term, restarting from position 0
            ' for each term.
            For Each itm In CVSControl.SearchItems
                FindText(itm)
                LastOccurrence = 0
            Next
            ' Collapses the selection left by the last Find and scrolls back to the top before
            ' showing the Docs tab.
            RichTextBox1.Select(0, 0)
            RichTextBox1.ScrollToCaret()
            CVSControl.ShowTab("Docs")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub FindText(ByVal Text As String)
        ' Colours the current selection red and then finds the next match. Because of that order,
        ' each match found is coloured on the following call, and the last match is coloured on
        ' the call whose Find returns -1. Example: with matches at 10 and 40, the calls are Find
        ' from 0 (finds 10), Find from 11 (colours 10, finds 40), then Find from 41 (colours 40,
        ' returns -1 and stops).
        RichTextBox1.SelectionColor = System.Drawing.Color.Red
        LastOccurrence = RichTextBox1.Find(Text, LastOccurrence, RichTextBoxFinds.WholeWord)
        If LastOccurrence >= 0 Then
            LastOccurrence += 1
            FindText(Text)
        End If
    End Sub
    Private Function ConvertToRTF(ByVal filename As String) As String
        Try
            ' The output path is the system temp folder plus the source base name with ".rtf", for
            ' example "cv1.docx" becomes "<temp>\cv1.rtf"; it is registered for deletion before
            ' conversion is attempted.
            Dim savedName As String = System.IO.Path.GetTempPath & System.IO.Path.GetFileNameWithoutExtension(filename) & ".rtf"
            CVSControl.AddToDeleteList(savedName)
            ' Calls the two-argument overload, which does the conversion itself; on failure this
            ' overload returns Nothing so callers can stop.
            Dim k As Boolean = ConvertToRTF(filename, savedName)
            If k = False Then
                MessageBox.Show("Cannot show this CV")
                Return Nothing
            End If
            Return savedName
        Catch ex As Exception
            MessageBox.Show("Problem with " & filename & " - Press OK to continue then try again")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Brings the Docs tab forward without reloading when the selection returns to the file already
    ''' shown.
    ''' </summary>
    Private Sub FileSelected(ByVal filename As String) ' 160903 If switched between browser tab and CV tab shows again in CV tab
        If selectedCVFilename = filename Then
            CVSControl.ShowTab("Docs")
        End If
    End Sub
    ''' <summary>
    ''' Loads the input with a format chosen from its extension and saves it as RTF. It returns
    ''' False for unlisted extensions or on any load or save exception; the document server is
    ''' disposed and the cursor reset in every case.
    ''' </summary>
    Private Function ConvertToRTF(ByVal input As String, ByVal output As String) As Boolean
        Dim rsd As DevExpress.XtraRichEdit.RichEditDocumentServer = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor
            rsd = New DevExpress.XtraRichEdit.RichEditDocumentServer
            Dim inputFormat As DevExpress.XtraRichEdit.DocumentFormat

            Dim ext As String = System.IO.Path.GetExtension(input).ToLower
            Select Case ext.ToLower
                Case ".doc"
                    inputFormat = DevExpress.XtraRichEdit.DocumentFormat.Doc
                Case ".txt"
                    inputFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
                Case ".docx"
                    inputFormat = DevExpress.XtraRichEdit.DocumentFormat.OpenXml
                Case ".htm"
                    inputFormat = DevExpress.XtraRichEdit.DocumentFormat.Html
                Case ".tmp"
                    ' A .tmp file has no known format, so Undefined is passed to LoadDocument.
                    inputFormat = DevExpress.XtraRichEdit.DocumentFormat.Undefined
                Case Else
                    Return False
            End Select

            rsd.Document.LoadDocument(input, inputFormat)
            rsd.Document.SaveDocument(output, DevExpress.XtraRichEdit.DocumentFormat.Rtf)
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.ToString)
            Return False
        Finally
            If rsd Is Nothing = False Then rsd.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    Private Sub NewCandidate()
        Try
            ' When UseCVDatabase is off, the listed CVs are treated as existing candidates and no
            ' record is created.
            If CVSControl.UseCVDatabase = False Then
                MessageBox.Show("These CVs are already Candidates in the Recruit Studio database")
                Exit Sub
            End If
            Dim ext As String = System.IO.Path.GetExtension(CVSControl.SelectedFile)
            If ext = ".doc" Or ext = ".docx" Or ext = ".txt" Or ext = ".rtf" Or ext = ".htm" Or ext = ".tmp" Then
                currentFileName = CVSControl.SelectedFile
            Else
                Exit Sub
            End If
            ' Requires the selected file to be the one currently shown, because DocumentAdded
            ' builds the summary from tempFile.
            If selectedCVFilename <> CVSControl.SelectedFile Then
                MessageBox.Show("Show CV in panel before creating a Candidate record")
                Exit Sub
            End If
            ' Removing before adding keeps exactly one subscription, however many times a
            ' candidate is started.
            RemoveHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
            AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
            RRdata.DisplayForms.ShowForm(GetType(Contact2), "New Candidate", "", RRModule.Candidates)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the new candidate document is added. It takes the business component, active
    ''' contact and Contact2 inspector from that document, then fills the inspector's CV summary and
    ''' records the attachments.
    ''' </summary>
    Private Sub DocumentAdded(ByVal collection As RSObjectModel.CollectionBase, ByVal e As RSObjectModel.ItemEventArgs)
        Try
            ' Unsubscribes at once so only the first document added after NewCandidate is handled.
            RemoveHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
            summaryFile = Nothing
            bedo = CType(CType(e.Item, RSObjectModel.Document).DataObject, BusinessComponent)
            currentId = bedo.ActiveContact
            inspector = CType(CType(e.Item, RSObjectModel.Document).Inspector, Contact2)
            ' Uses the temp copy's extension: RTF is summarised directly, other text formats are
            ' first converted to a temp RTF, and anything else gets an explanatory message instead
            ' of a summary.
            Dim ext As String = System.IO.Path.GetExtension(tempFile).ToLower
            If ext = ".rtf" Then
                rtfFile = tempFile
                summaryFile = SaveCVSummary(tempFile)
            ElseIf ext = ".doc" Or ext = ".docx" Or ext = ".txt" Or ext = ".htm" Then
                rtfFile = ConvertToRTF(tempFile)
                If rtfFile Is Nothing = False Then
                    summaryFile = SaveCVSummary(rtfFile)
                End If
            Else
                inspector.CVSummary.RichTextBox1.Text = "The CV file cannot be shown in this panel. Go to Attachments tab, right click CV and 'Show in Browser'"
            End If
            ' SaveCVSummary returns "" on failure and summaryFile stays Nothing when conversion
            ' fails, so either case skips loading.
            If String.IsNullOrEmpty(summaryFile) = False Then
                inspector.CVSummary.RichTextBox1.LoadFile(rtfFile)
            End If
            ' The summary box is read-only exactly when the AllowEditCV setting is False.
            inspector.CVSummary.RichTextBox1.ReadOnly = CType(RSObjectModel.Application.Settings, Settings).AllowEditCV = False
            ' When CVsToAssignedFolder is set, the original CV is moved into CandidatesCVs under
            ' the month folder and attached by its new path; otherwise it is attached where it is.
            ' Either way it uses attachment type 2.
            If RSObjectModel.Application.Settings.CVsToAssignedFolder Then
                RRdata.DataFiles.MoveFile(currentFileName, "CandidatesCVs\" & monthFolder & "\" & System.IO.Path.GetFileName(currentFileName))
                MakeAttachment(2, "CandidatesCVs\" & monthFolder & "\" & System.IO.Path.GetFileName(currentFileName))
            Else
                MakeAttachment(2, currentFileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Function SaveCVSummary(ByVal filename As String) As String
        Try
            ' Builds a file-name-friendly id, for example "12-34.5" becomes "12_34_5", giving
            ' "CVSummaries\<monthFolder>\12_34_5.rtf".
            Dim newid As String = currentId.Replace("-", "_")
            If newid.IndexOf(".") > 0 Then
                newid = newid.Replace(".", "_")
            End If
            Dim savedName As String = "CVSummaries\" & monthFolder & "\" & newid & ".rtf"
            ' Loads the RTF into this panel's box only to read its Rtf text, so the panel now
            ' shows the summary source.
            RichTextBox1.LoadFile(filename)
            RRdata.DataFiles.SaveStringToFile(RichTextBox1.Rtf, savedName)
            inspector.CVSummary.SummaryFile = savedName
            ' The summary is recorded as attachment type 4, separate from the CV itself.
            MakeAttachment(4, savedName)
            Return savedName
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Fills a new attachment row from the business component with the current contact id and the
    ''' file reference, and stores only the bare file name in Filename. Any exception is silently
    ''' ignored.
    ''' </summary>
    Private Sub MakeAttachment(ByVal type As Integer, ByVal filename As String)
        Try
            Dim attach As DataRow = bedo.GetNewAttachment
            attach.BeginEdit()
            attach.Item("Id") = currentId
            attach.Item("Type") = 0
            attach.Item("AttachmentType") = type
            attach.Item("Ref") = filename
            attach.Item("Folder") = ""
            attach.Item("Filename") = System.IO.Path.GetFileName(filename)
            attach.Item("Text") = ""
            attach.EndEdit()
        Catch ex As Exception
        End Try
    End Sub
End Class
