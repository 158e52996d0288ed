''' <summary>
''' Edits a job's web notes as four pages: About, Responsibilities, Requirements and Additional.
''' Each page is stored as a text file under Vacancies\WebNotes\&lt;job&gt;\ and shown one at a time
''' in a single rich text box. Loading shows the About page, first moving a legacy
''' WebNotes\&lt;job&gt;.txt file into the job's own folder if one exists. Each toolbar button saves
''' the open page through SaveCurrentPage, then checks its own button, sets currentPage and loads
''' its file. SaveCurrentPage names its file from currentPage, so currentPage must always match the
''' page whose text is in the box.
''' </summary>
Public Class WebNotes
    Private jobNumber As String
    ''' <summary>
    ''' Data object of the active document; the form registers itself with it on construction and
    ''' drops the reference in CloseDown.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private aboutFile As String
    Private responsibilitiesFile As String
    Private requirementsFile As String
    Private additionalFile As String
    ''' <summary>
    ''' Starts as About to match the page WebNotes_Load shows. It is also the file name stem in
    ''' SaveCurrentPage, so Requirements maps to Vacancies\WebNotes\&lt;job&gt;\Requirements.txt.
    ''' </summary>
    Private currentPage As String = "About"

    Sub New(ByVal jobId As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        jobNumber = jobId
        ' The form registers itself with the active document's data object both for editing and
        ' for close.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Datasource.EditStart(Me)
        Datasource.RegisterForClose(Me)
    End Sub

    Private Sub WebNotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor.Current = Cursors.WaitCursor
            'historically the file was jobnumber.txt directly in a folder named WebNotes
            'now there are multiple files per job, so each job has its own folder
            'existing files are migrated, so we cater for both possibilities
            aboutFile = "Vacancies\WebNotes\" & jobNumber & ".txt"
            ' A file at WebNotes\<job>.txt means this job's notes have not been moved yet. Its
            ' contents are read before the move so the box can still be filled from them.
            If RSObjectModel.Application.DataService.DataFiles.FileExists(aboutFile) Then
                Dim aboutFileContents As String = RRdata.DataFiles.GetFileAsString(aboutFile)
                'move the old file to the new location
                RRdata.DataFiles.MoveFile(aboutFile, "Vacancies\WebNotes\" & jobNumber & "\About.txt")
                RichTextBox1.Text = aboutFileContents
            Else
                aboutFile = "Vacancies\WebNotes\" & jobNumber & "\about.txt"
                If RRdata.DataFiles.FileExists(aboutFile) Then
                    RichTextBox1.Text = RRdata.DataFiles.GetFileAsString(aboutFile)
                End If
            End If
            ' Marks the loaded text as unchanged, so a page switch without edits writes nothing.
            RichTextBox1.Modified = False
            ToolStripButton1.Checked = True

        Catch ex As Exception
            ' Any load error is shown as the full exception text, and the form stays open with
            ' whatever text was loaded.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Public Function GetText() As String
        Return RichTextBox1.Text
    End Function
    ''' <summary>
    ''' Disposes the text box and closes the form without saving; EndEdit is the call that writes
    ''' the open page.
    ''' </summary>
    Public Sub CloseDown()
        RichTextBox1.Dispose()
        Datasource = Nothing
        Me.Close()
    End Sub

    Public Sub EndEdit()
        SaveCurrentPage()
    End Sub

    ''' <summary>
    ''' Marking the emptied box as modified forces SaveCurrentPage to run, and because the text is
    ''' empty it deletes the page's file.
    ''' </summary>
    Private Sub ClearAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearAllToolStripMenuItem.Click
        RichTextBox1.Clear()
        RichTextBox1.Modified = True
        SaveCurrentPage()
        RichTextBox1.Modified = False
    End Sub

    ''' <summary>
    ''' Reformats the whole box, not just the pasted part, to one size 9 regular black font,
    ''' dropping the pasted formatting. Only Text is saved, so the formatting affects display only.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        RichTextBox1.Paste()
        RichTextBox1.Modified = True
        RichTextBox1.SelectAll()
        RichTextBox1.SelectionFont = New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        RichTextBox1.SelectionColor = Color.Black
        RichTextBox1.DeselectAll()
    End Sub

    ''' <summary>
    ''' All four page handlers follow the same pattern. Nothing happens when that page is already
    ''' open, and the open page is saved before currentPage changes, since the save names its file
    ''' from currentPage.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        If Not String.Equals(currentPage, "About") Then
            SaveCurrentPage()
            If RichTextBox1.Modified Then Return
            ClearChecks()
            ToolStripButton1.Checked = True
            currentPage = "About"
            aboutFile = "Vacancies\WebNotes\" & jobNumber & "\about.txt"

            ' Clearing first means a page with no file shows an empty box rather than the previous
            ' page's text.
            RichTextBox1.Clear()
            If RRdata.DataFiles.FileExists(aboutFile) Then
                RichTextBox1.Text = RRdata.DataFiles.GetFileAsString(aboutFile)
            End If
            RichTextBox1.Modified = False
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If Not String.Equals(currentPage, "Responsibilities") Then
            SaveCurrentPage()
            If RichTextBox1.Modified Then Return
            ClearChecks()
            ToolStripButton2.Checked = True
            currentPage = "Responsibilities"
            responsibilitiesFile = "Vacancies\WebNotes\" & jobNumber & "\Responsibilities.txt"

            RichTextBox1.Clear()
            If RRdata.DataFiles.FileExists(responsibilitiesFile) Then
                RichTextBox1.Text = RRdata.DataFiles.GetFileAsString(responsibilitiesFile)
            End If
            RichTextBox1.Modified = False
        End If
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        If Not String.Equals(currentPage, "Requirements") Then
            SaveCurrentPage()
            If RichTextBox1.Modified Then Return
            ClearChecks()
            ToolStripButton3.Checked = True
            currentPage = "Requirements"
            requirementsFile = "Vacancies\WebNotes\" & jobNumber & "\Requirements.txt"

            RichTextBox1.Clear()
            If RRdata.DataFiles.FileExists(requirementsFile) Then
                RichTextBox1.Text = RRdata.DataFiles.GetFileAsString(requirementsFile)
            End If
            RichTextBox1.Modified = False
        End If
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        If Not String.Equals(currentPage, "Additional") Then
            SaveCurrentPage()
            If RichTextBox1.Modified Then Return
            currentPage = "Additional"
            ClearChecks()
            ToolStripButton4.Checked = True
            additionalFile = "Vacancies\WebNotes\" & jobNumber & "\Additional.txt"

            RichTextBox1.Clear()
            If RRdata.DataFiles.FileExists(additionalFile) Then
                RichTextBox1.Text = RRdata.DataFiles.GetFileAsString(additionalFile)
            End If
            RichTextBox1.Modified = False
        End If
    End Sub
    ''' <summary>
    ''' Unchecks all four buttons so only the button the caller checks next shows as the open page.
    ''' </summary>
    Private Sub ClearChecks()
        ToolStripButton1.Checked = False
        ToolStripButton2.Checked = False
        ToolStripButton3.Checked = False
        ToolStripButton4.Checked = False
    End Sub
    Private Sub SaveCurrentPage()
        ' Errors are shown and leave the text marked as modified, so a page switch does not go
        ' ahead after a failed save. Empty text deletes the page file rather than saving an empty one.
        If Not RichTextBox1.Modified Then Return

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Counts characters via LINQ, so only an empty box deletes the file; text made only of
            ' spaces is still saved.
            If RichTextBox1.Text.Count = 0 Then
                RSObjectModel.Application.DataService.DataFiles.DeleteFile("Vacancies\WebNotes\" & jobNumber & "\" & currentPage & ".txt")
                RichTextBox1.Modified = False
            Else
                ' For example, job 123 with the Responsibilities page open saves to
                ' Vacancies\WebNotes\123\Responsibilities.txt.
                RSObjectModel.Application.DataService.DataFiles.SaveStringToFile(RichTextBox1.Text, "Vacancies\WebNotes\" & jobNumber & "\" & currentPage & ".txt")
                RichTextBox1.Modified = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
End Class
