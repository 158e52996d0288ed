' Shows and edits the notes of one contact, company or vacancy at a time in a rich text box, with
' the kind fixed by the type string given to the constructor. ConstructorSetup hooks that kind's
' open events to OpenContact, OpenCompany or OpenVacancy. Each of these saves the previous record
' through EndEdit before loading the next, so dr, keyId and hasChanges always describe the record
' shown. Loading tries the Notes table through GetNotes when enabled, and otherwise reads the
' record's field, which holds either plain text or the marker "blob" that points to an RTF file
' under CustomData. EndEdit saves through SaveToNotes on express databases and otherwise through
' SaveToFile, which falls back to SaveLocal. CloseDown must run to detach the data source's
' handlers and close the form.
Imports System.IO
Public Class ContactNotes

    ''' <summary>
    ''' Row of the record whose notes are in the box. It is Nothing before any open, after an empty
    ''' Id or when Find misses, and EndEdit does nothing then.
    ''' </summary>
    Private dr As DataRow
    ''' <summary>
    ''' "Contacts", "Companies" or "Vacancies". It picks the events hooked, the CustomData subfolder
    ''' and the journal entry's Type.
    ''' </summary>
    Private formType As String
    Private dvNotes As DataView
    ''' <summary>
    ''' Id of the record shown. It builds the notes file name and the Notes table key. It is set by
    ''' the second constructor and by each open, only after the previous record has been saved.
    ''' </summary>
    Private keyId As String = String.Empty
    ''' <summary>
    ''' Column of the record row that holds either the plain text of the notes or the marker "blob".
    ''' </summary>
    Private textField As String
    ''' <summary>
    ''' Last Id passed to an open method. A repeated call with the same Id returns at once, so a
    ''' second click does not reload the box and drop unsaved text.
    ''' </summary>
    Private activeEntityId As String = String.Empty
    Private readOnlyFlag As Boolean = False
    ''' <summary>
    ''' True when the Notes table has a row for this record, either found by GetNotes or inserted by
    ''' SaveToNotes. It chooses Update over Insert.
    ''' </summary>
    Private hasNotesRecord As Boolean = False
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Gates EndEdit and SaveToNotes. Edits, drops, pastes and stamps set it, while loads and saves
    ''' clear it.
    ''' </summary>
    Private hasChanges As Boolean = False
    ''' <summary>
    ''' Decided once in ConstructorSetup and not rechecked while the form is open.
    ''' </summary>
    Private useNotesTable As Boolean = False

    ''' <summary>
    ''' With no Id the box stays disabled until the data source raises an open event.
    ''' </summary>
    Public Sub New(ByVal Type As String)
        InitializeComponent()
        ConstructorSetup(Type)
        keyId = String.Empty
    End Sub
    ''' <summary>
    ''' The Id is opened from the Shown handler, once the box and its handlers are ready.
    ''' </summary>
    Public Sub New(ByVal Type As String, ByVal Id As String)
        InitializeComponent()
        ConstructorSetup(Type)
        keyId = Id
    End Sub

    ''' <summary>
    ''' The getter returns RTF, unlike ReturnNotes. The setter marks a change, so the next EndEdit
    ''' saves the value even before the TextChanged handler is attached.
    ''' </summary>
    Public Property SetNotes() As String
        Get
            Return RichTextBox1.Rtf
        End Get
        Set(value As String)
            RichTextBox1.Rtf = value
            hasChanges = True
        End Set
    End Property

    Private Sub ConstructorSetup(ByVal type As String)
        ' The box's font is set, and its window made, before any notes are loaded: the font set
        ' later (on Load, once the tab is first shown) would clear the notes' bold and sizes, and
        ' so does Mono's box when its window is made after the notes are in it.
        RichTextBox1.Font = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Dim boxWindow As IntPtr = RichTextBox1.Handle
        formType = type
        ' The form works on the active document's data source and registers itself with it for
        ' editing and for closing.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
        Datasource.EditStart(Me)

        Datasource.RegisterForClose(Me)

        ' Only Contacts also follows contact clicks and clear requests. An unknown type hooks no
        ' open event and leaves textField Nothing.
        Select Case type
            Case "Contacts"
                AddHandler Datasource.OnOpenContact, AddressOf OpenContact
                AddHandler Datasource.OnContactClicked, AddressOf OpenContact
                AddHandler Datasource.OnClearContact, AddressOf ClearContact
                textField = "Comments"
            Case "Companies"
                AddHandler Datasource.OnOpenCompany, AddressOf OpenCompany
                textField = "Description"
            Case "Vacancies"
                AddHandler Datasource.OnOpenVacancy, AddressOf OpenVacancy
                textField = "VacancyDetails"
        End Select

        ' The Notes table is used only when some settings row has Id 271.
        If RRdata.dtSettings.Select().Where(Function(p) p("Id") = 271).Count > 0 Then
            useNotesTable = True
        Else
            useNotesTable = False
        End If

        activeEntityId = String.Empty
        ' Every open call enables the form, including one with an empty Id.
        Me.Enabled = False

        AddHandler Datasource.OnReadOnly, AddressOf OnReadOnly

    End Sub

    ''' <summary>
    ''' Attached only in Shown. Loading text into the box also raises TextChanged, which is why each
    ''' open method clears hasChanges at its end.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs)
        hasChanges = True
    End Sub

    Private Sub ContactNotes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RichTextBox1.EnableAutoDragDrop = True
        RichTextBox1.AllowDrop = True
        AddHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
        ' activeEntityId is still empty here, so the open method does not take its early return.
        If Not String.IsNullOrEmpty(keyId) Then
            Select Case formType
                Case "Contacts"
                    OpenContact(keyId)
                Case "Companies"
                    OpenCompany(keyId)
                Case "Vacancies"
                    OpenVacancy(keyId)
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Public so owners can open a contact directly as well as through the data source's events.
    ''' </summary>
    Public Sub OpenContact(ByVal Id As String)

        Try
            If String.Equals(activeEntityId, Id) Then
                Return
            End If

            activeEntityId = Id
            RichTextBox1.BackColor = SystemColors.Window

            ' This must run before keyId and dr change, because EndEdit saves the text in the box
            ' under the old record's key.
            If dr IsNot Nothing Then
                EndEdit()
            End If

            ' An empty Id clears the box and enables it, and leaves no record for the cleared or
            ' typed text to be saved into.
            If Id = "" Then
                dr = Nothing
                RichTextBox1.Clear()
                Me.Enabled = True
                Return
            Else
                Me.Enabled = True
            End If
            keyId = Id
            ' Find looks up the primary key. On a miss the method returns with dr Nothing, so
            ' nothing is saved until another record opens.
            dr = Datasource.ContactsTable.Rows.Find(Id)
            If dr Is Nothing Then
                Exit Sub
            End If

            ' For a new item the box is filled from a template instead of from saved notes.
            If Datasource.NewItem Then
                TextFromFile()
            ElseIf Not GetNotes() Then
                ' The marker test ignores case and surrounding spaces, so " Blob " also selects
                ' the file.
                Select Case dr("Comments").ToString.ToLower.Trim
                    Case "blob"
                        ' Slashes in the Id become dashes, matching SaveToFile. For example, Id
                        ' "A/7" reads CustomData\Contacts\A-7.txt.
                        RichTextBox1.Rtf = RRdata.DataFiles.GetFileAsString("CustomData\Contacts\" & Id.Replace("/", "-") & ".txt")
                        dr.EndEdit()
                    Case Else
                        If Not String.IsNullOrEmpty(dr("Comments").ToString) Then
                            ' Field text is loaded as plain Text, so it has formatting only after
                            ' a save has written RTF to the file or the Notes table.
                            RichTextBox1.Text = dr("Comments").ToString
                            dr.EndEdit()
                        Else
                            RichTextBox1.Clear()
                        End If
                End Select
            End If

            ' Clears the flag that TextChanged set during loading, so simply opening a record does
            ' not trigger a save.
            hasChanges = False

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Works like OpenContact but has no template step for new items, and it reads the column held
    ''' in textField.
    ''' </summary>
    Private Sub OpenCompany(ByVal Id As String)
        Try
            If String.Equals(activeEntityId, Id) Then
                Return
            End If

            activeEntityId = Id
            RichTextBox1.BackColor = SystemColors.Window

            If dr IsNot Nothing Then
                EndEdit()
            End If

            If Id = "" Then
                dr = Nothing
                RichTextBox1.Clear()
                Me.Enabled = True
                Return
            Else
                Me.Enabled = True
            End If
            keyId = Id
            dr = Datasource.CompaniesTable.Rows.Find(Id)
            If dr Is Nothing Then
                Exit Sub
            End If

            If Not GetNotes() Then
                Select Case dr(textField).ToString.ToLower.Trim
                    Case "blob"
                        RichTextBox1.Rtf = RRdata.DataFiles.GetFileAsString("CustomData\Companies\" & Id.Replace("/", "-") & ".txt")
                        dr.EndEdit()
                    Case Else
                        If Not String.IsNullOrEmpty(dr(textField).ToString) Then
                            RichTextBox1.Text = dr(textField).ToString
                            dr.EndEdit()
                        Else
                            RichTextBox1.Clear()
                        End If
                End Select
            End If

            hasChanges = False

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Works like OpenCompany, but the file comes from the "Vacans" subfolder that SaveToFile also
    ''' uses for vacancies.
    ''' </summary>
    Public Sub OpenVacancy(ByVal Id As String)
        Try

            If String.Equals(activeEntityId, Id) Then
                Return
            End If
            activeEntityId = Id
            RichTextBox1.BackColor = SystemColors.Window

            If dr IsNot Nothing Then
                EndEdit()
            End If

            If Id = "" Then
                dr = Nothing
                RichTextBox1.Clear()
                Me.Enabled = True
                Return
            Else
                Me.Enabled = True
            End If

            keyId = Id
            hasChanges = False
            dr = Datasource.VacanciesTable.Rows.Find(Id)
            If dr Is Nothing Then
                Exit Sub
            End If

            If Not GetNotes() Then
                Select Case dr(textField).ToString.ToLower.Trim
                    Case "blob"
                        RichTextBox1.Rtf = RRdata.DataFiles.GetFileAsString("CustomData\Vacans\" & Id.Replace("/", "-") & ".txt")
                        dr.EndEdit()
                    Case Else
                        If Not String.IsNullOrEmpty(dr(textField).ToString) Then
                            RichTextBox1.Text = dr(textField).ToString
                            dr.EndEdit()
                        Else
                            RichTextBox1.Clear()
                        End If
                End Select
            End If

            hasChanges = False

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub TextFromFile()
        Try

            ' Templates are settings rows with Id 79 whose IntValue1 equals the record's second
            ' column as an integer.
            Dim selected() As DataRow = RRdata.dtSettings.Select(String.Format("Id = 79 AND IntValue1 = {0}", CInt(dr(1))))
            Dim filedr As DataRow = Nothing
            Dim templateFileName As String
            Select Case selected.Length
                Case 0
                    Exit Sub
                Case 1
                    filedr = selected(0)
                ' With several matches, the first row not owned by "Admin" wins. If all rows are
                ' Admin's, First throws and the Catch shows the error.
                Case Is > 1
                    filedr = selected.First(Function(p) p("Username") <> "Admin")
            End Select

            Cursor.Current = Cursors.WaitCursor

            templateFileName = "Templates\Documents\" & filedr("StrValue2").ToString
            If RRdata.DataFiles.FileExists(templateFileName) Then
                ' The template is loaded as plain text and counted as a change, so it is saved
                ' like typed notes.
                RichTextBox1.Text = RRdata.DataFiles.GetFileAsString(templateFileName)
                hasChanges = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    Private Sub OnStatusChanged(ByVal status As String)
    End Sub

    ''' <summary>
    ''' Returns plain text without the formatting that SetNotes exposes as RTF.
    ''' </summary>
    Public Function ReturnNotes() As String
        Return RichTextBox1.Text
    End Function

    ''' <summary>
    ''' One-way: nothing in this class clears ReadOnly again.
    ''' </summary>
    Public Sub OnReadOnly()
        RichTextBox1.ReadOnly = True
        readOnlyFlag = True
    End Sub

    Public Sub AddText(ByVal text As String)
        Try
            ' The whole content is replaced. Text that is not valid RTF makes the box throw, which
            ' the Catch reports.
            RichTextBox1.Rtf = text
            hasChanges = True

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Marking a change means the next EndEdit writes the empty notes over the saved ones.
    ''' </summary>
    Private Sub ClearContact()
        RichTextBox1.Clear()
        hasChanges = True
    End Sub

    Public Function HasText() As Boolean
        If RichTextBox1.TextLength = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function GetNotes() As Boolean
        Dim dt As DataTable = Nothing
        Dim sqlQuery As String
        Try
            ' Cleared first, so the text this method loads never counts as an edit.
            hasChanges = False
            If useNotesTable = False Then
                Return False
            End If

            Cursor.Current = Cursors.WaitCursor
            ' Notes rows are keyed by the record Id with an "X" prefix, so keyId "123" looks up
            ' NotesId "X123". Quotes are doubled for the SQL literal.
            Dim notesId = "X" & keyId
            sqlQuery = String.Format("Select Text From Notes Where NotesId='{0}'", notesId.Replace("'", "''"))

            dt = RRdata.DataServer.SQLQuery(sqlQuery)
            ' With no row the box is emptied and False is returned, so the open method goes on to
            ' the record's field.
            If dt.Rows.Count = 0 Then
                hasNotesRecord = False
                RichTextBox1.Clear()
            Else
                hasNotesRecord = True
                RichTextBox1.Rtf = dt.Rows(0).Item(0).ToString
            End If
            Return hasNotesRecord

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            If dt IsNot Nothing Then dt.Dispose()
        End Try
        ' Reached only after an exception, which sends the caller to the field fallback.
        Return False
    End Function


    ''' <summary>
    ''' Nothing here saves, so EndEdit must run first to keep unsaved text. Handlers for all three
    ''' kinds are removed whichever were added, because removing a handler that was never attached
    ''' has no effect.
    ''' </summary>
    Public Sub CloseDown()

        If dvNotes IsNot Nothing Then
            dvNotes.Dispose()
        End If

        RemoveHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
        RemoveHandler RichTextBox1.DragEnter, AddressOf RichTextBox1_DragEnter
        RemoveHandler RichTextBox1.DragDrop, AddressOf RichTextBox1_DragDrop

        RemoveHandler Datasource.OnOpenContact, AddressOf OpenContact
        RemoveHandler Datasource.OnContactClicked, AddressOf OpenContact
        RemoveHandler Datasource.OnClearContact, AddressOf ClearContact
        RemoveHandler Datasource.OnOpenCompany, AddressOf OpenCompany
        RemoveHandler Datasource.OnOpenVacancy, AddressOf OpenVacancy
        RemoveHandler Datasource.OnReadOnly, AddressOf OnReadOnly
        ' Detaching the data source's events also ends its references to this form.
        RemoveHandler Datasource.OnStatusChanged, AddressOf OnStatusChanged

        RemoveHandler CopyToolStripMenuItem.Click, AddressOf CopyToolStripMenuItem_Click
        RemoveHandler PasteToolStripMenuItem.Click, AddressOf PasteToolStripMenuItem_Click
        RemoveHandler DateStampToClipboardToolStripMenuItem.Click, AddressOf DateStampToClipboardToolStripMenuItem_Click

        RichTextBox1.Dispose()
        Datasource = Nothing
        Me.Close()
    End Sub

    Private Sub RichTextBox1_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragOver
        ' DragOver and DragEnter both allow Copy, otherwise the box would refuse the drop.
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub RichTextBox1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub RichTextBox1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragDrop

        Dim o As DataObject
        Dim incl() As String
        Dim fileType As String
        Dim fileName As String
        Dim filelocalName As String
        Dim reader As StreamReader

        Try
            ' Only comma-separated data of the form "code,name" is handled. For example,
            ' "23,Notes.TXT" gives type "23" and name "notes.txt". A value with no comma throws at
            ' incl(1), which the Catch shows.
            o = CType(e.Data, DataObject)

            If o.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                incl = o.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                fileName = incl(1).ToLower
                fileType = incl(0)

                Select Case fileType

                    Case "23"
                        ' Only code "23" with a .txt name is read. Other codes and extensions
                        ' leave without marking a change.
                        If ".txt" <> Path.GetExtension(fileName).ToLower Then
                            Exit Sub
                        End If
                        ' The file is copied to a local temp file, appended as plain text at the
                        ' end of the notes, and the temp copy is then deleted.
                        filelocalName = RRdata.FileServer.ToTempFile(fileName)
                        If filelocalName Is Nothing Then Exit Sub
                        reader = New StreamReader(filelocalName)
                        RichTextBox1.AppendText(reader.ReadToEnd)
                        reader.Close()
                        reader.Dispose()
                        File.Delete(filelocalName)

                    Case Else
                        Exit Sub
                End Select
            End If

            ' Drops without comma-separated data skip the Select and still reach this line.
            hasChanges = True
            RichTextBox1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' This does nothing unless the text changed and a record is open. Lastupdate is stamped
    ''' before either save path runs.
    ''' </summary>
    Public Sub EndEdit()
        If hasChanges = False Or dr Is Nothing Then Exit Sub
        ' Gives the form focus before the row is stamped and saved.
        MyBase.Select()
        dr("Lastupdate") = DateTime.Now

        ' Express databases keep notes in the record field and the Notes table, while other
        ' databases keep them in a CustomData file with "blob" in the field.
        If RSObjectModel.Application.Settings.IsExpressDatabase Then
            SaveToNotes()
        Else
            SaveToFile(True)
        End If
        hasChanges = False
    End Sub

    ''' <summary>
    ''' EndEdit always passes True here, so the field is switched to the marker after every
    ''' successful file write.
    ''' </summary>
    Sub SaveToFile(ByVal setToBlob As Boolean)

        Dim subFolder = formType

        ' Vacancies are stored in the "Vacans" folder, the same path OpenVacancy reads from.
        If String.Equals(subFolder, "Vacancies") Then
            subFolder = "Vacans"
        End If

        Cursor.Current = Cursors.WaitCursor
        Try
            ' When the write reports failure, a local copy is made and the field is left
            ' unchanged, so the record keeps pointing at its previous notes.
            If RRdata.DataFiles.SaveStringToFile(RichTextBox1.Rtf, "CustomData\" & subFolder & "\" & keyId.Replace("/", "-") & ".txt") = False Then
                SaveLocal()
                Exit Sub
            End If

            ' Because we have written all the data to a notes file we need to write 'blob' (an indicator that the data is stored on the file System)
            If setToBlob Then
                Select Case formType
                    Case "Contacts"
                        dr("Comments") = "blob"
                    Case "Companies"
                        dr("Description") = "blob"
                    Case "Vacancies"
                        dr("VacancyDetails") = "blob"
                End Select
                dr.EndEdit()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub SaveLocal()
        Dim saveFolder As String
        ' The fallback copy goes to a subfolder of the user's Documents folder, which is created
        ' on first use. A later failure for the same Id overwrites the earlier copy.
        saveFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Drameno\"
        If Not Directory.Exists(saveFolder) Then
            Directory.CreateDirectory(saveFolder)
        End If
        File.WriteAllText(saveFolder & keyId.Replace("/", "-") & ".txt", RichTextBox1.Rtf)
        MessageBox.Show("Saving the Notes failed so they have been saved to your PC in " & _
                        "Documents\Drameno\" & keyId & ".txt")
    End Sub

    Public Sub SaveToNotes()

        Dim notesId = "X" & keyId
        Dim updateString As String
        Dim rtf As String

        ' Repeated here because the method is public and can be called without EndEdit.
        If hasChanges = False Then Exit Sub

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The plain text is always copied into the field. Without the Notes table it is the
            ' only stored form, and the formatting is lost.
            dr(textField) = RichTextBox1.Text
            dr.EndEdit()

            ' Register the 'Edit Notes' activity if required
            If RRdata.dtSettings.Select().Where(Function(p) p("Id") = 258).Count > 0 Then
                Dim journalrec = Datasource.AddJournalEntry(58, keyId, "", "")
                journalrec("Type") = formType
                journalrec.endedit()
            End If

            If useNotesTable = False Then
                Return
            End If

            rtf = RichTextBox1.Rtf.Replace("'", "''")
            ' Update or insert is chosen from whether the last GetNotes found this record's row or
            ' an earlier save here inserted it.
            If hasNotesRecord Then
                updateString = String.Format("Update Notes Set Text='{0}' Where NotesId='{1}'", rtf, notesId.Replace("'", "''"))
            Else
                updateString = String.Format("Insert Into Notes (NotesId, ContactId, Text) Values ('{0}','{1}', '{2}')", notesId.Replace("'", "''"), keyId.Replace("'", "''"), rtf)
            End If
            ' A successful insert sets the flag, so later saves of the same record update the row
            ' instead of inserting another.
            If RRdata.DataSave.SQLNonQuery(updateString) Then hasNotesRecord = True

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub DateStampToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DateStampToClipboardToolStripMenuItem.Click
        ' The stamp goes at the very start of the notes and replaces whatever the clipboard held.
        RichTextBox1.Select(0, 0)
        Clipboard.SetDataObject(Date.Today.ToString("dd MMM yyyy") & " " & DateTime.Now.ToShortTimeString & " " & RRdata.sShortUser & ":" & Environment.NewLine & Environment.NewLine & Environment.NewLine)
        RichTextBox1.Paste()
        ' After the paste, the caret sits just past the stamp and its three blank lines, and it is
        ' returned there at the end.
        Dim savestart = RichTextBox1.SelectionStart
        ' Resets the first 24 characters. An 11-character date, a space, a 5-character time and a
        ' space make 18, which leaves 6 characters for the start of the user name and the colon.
        RichTextBox1.Select(0, 24)
        RichTextBox1.SelectionFont = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        RichTextBox1.DeselectAll()
        RichTextBox1.SelectionColor = SystemColors.ControlText
        hasChanges = True

        RichTextBox1.SelectionStart = savestart

    End Sub

    Private Sub InsertDateTimeStampAtCursorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertDateTimeStampAtCursorToolStripMenuItem.Click
        Try
            Dim insertText As String
            ' The stamp is pasted at the caret, so its position is found again by searching for
            ' it.
            insertText = Date.Today.ToString("dd MMM yyyy") & " " & DateTime.Now.ToShortTimeString & " " & RRdata.sShortUser & ":" & Environment.NewLine & Environment.NewLine
            Clipboard.SetDataObject(insertText)
            RichTextBox1.Paste()

            Dim savestart = RichTextBox1.SelectionStart
            RichTextBox1.SelectionStart = 1

            ' The first 18 characters hold the date, time and the spaces between them. Find
            ' searches from the start of the text, so it returns the first place that prefix
            ' appears.
            Dim NewStart = FindText(insertText.Substring(0, 18))
            If NewStart = -1 Then
                Exit Sub
            End If

            RichTextBox1.Select(NewStart, 24)
            RichTextBox1.SelectionFont = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            RichTextBox1.DeselectAll()
            RichTextBox1.SelectionColor = SystemColors.ControlText
            hasChanges = True

            ' The newline is added at the end of the whole text, not after the stamp.
            RichTextBox1.AppendText(Environment.NewLine)
            RichTextBox1.SelectionStart = savestart

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the start index of the first match, or -1 when there is no match or the search
    ''' throws.
    ''' </summary>
    Private Function FindText(ByVal Text As String) As Integer
        Try
            Dim findReturn As Object
            findReturn = RichTextBox1.Find(Text)
            If findReturn >= 0 Then
                Return CInt(findReturn)
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        RichTextBox1.Paste()
        hasChanges = True
        ' The whole text, not just the pasted part, is reset to regular 9-point Segoe UI and the
        ' default color, which removes existing bold and sizes.
        RichTextBox1.SelectAll()
        RichTextBox1.SelectionFont = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        RichTextBox1.SelectionColor = SystemColors.ControlText
        RichTextBox1.DeselectAll()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        RichTextBox1.Copy()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Turns the notes-in-tab display on for this session. An administrator also deletes every
        ' settings row with Id 90, which changes it for all users.
        RSObjectModel.Application.Settings.ShowNotesInTab = True
        If RSObjectModel.Application.Settings.IsAdministrator = True Then
            Dim SQLstring As String = "Delete From Settings Where Id = 90"
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(SQLstring)
            MessageBox.Show("Change will take effect when a candidate tab is opened")
        Else
            MessageBox.Show("Change for this session will take effect when a candidate tab is opened")
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' The opposite of the item above. An administrator stores a settings row with Id 90 under
        ' "Admin", keyed by a fresh string key.
        RSObjectModel.Application.Settings.ShowNotesInTab = False
        If RSObjectModel.Application.Settings.IsAdministrator = True Then
            Dim SQLstring As String = "Insert Into Settings (SettingsId, Id, Username, StrValue1) Values ('{0}',90,'Admin','Notes in Full Tab')"
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(SQLstring, RSObjectModel.Application.Factory.GetStringKey))
            MessageBox.Show("Change will take effect when a candidate tab is opened")
        Else
            MessageBox.Show("Change for this session will take effect when a candidate tab is opened")
        End If
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        ' EndEdit does nothing when nothing changed, yet the status still reports a save.
        EndEdit()
        RSObjectModel.Application.ShowStatus(Me, "Notes saved")
    End Sub

    Private Sub ChangeFontSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeFontSizeToolStripMenuItem.Click
        Dim fontType As Single

        If Not Single.TryParse(InputBox("Enter font size in the range 8 to 14"), fontType) Then
            Exit Sub
        End If
        ' Values from 7 to 14 are accepted, including fractions such as 7.5, while 15 or text that
        ' is not a number is ignored.
        If fontType < 7 Or fontType > 14 Then
            Exit Sub
        End If
        ' Setting the box's font resets the notes' own formatting and does not mark a change.
        RichTextBox1.Font = New Font("Segoe UI", fontType, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
