' A form that edits a vacancy's job specification in a rich text box and captures key skills from
' that text. The constructor takes the active document's business component and its dataset.
' OnOpenVacancy then supplies the job number. Load uses that number to find the first matching
' attachment, loads it as RTF or plain text, and records its path on a lazily created
' JSController. EndEdit writes the text back to that path in the same format, and only if it was
' changed. The skills button searches the text for every skill and alias in the selected sector
' and lists the hits in a tray docked beside the editor. CloseDown detaches the handlers attached
' in New and Load, then disposes the docking objects.
Imports System
Imports System.Drawing
Imports System.Threading
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports RSObjectModel.Application
Imports System.Data.SqlClient
Imports RRdata
Imports Crownwood.DotNetMagic.Docking
Public Class JobSpec

#Region "Declarations"
    ''' <summary>
    ''' Set by OnOpenVacancy; it must be set before Load, because CreateController and the
    ''' attachment filter read it.
    ''' </summary>
    Private sJobNumber As String
    Private sVacancyFileName As String
    Private drSelect() As DataRow
    Private drJobSpec As DataRow = Nothing
    Private bAlreadySetup As Boolean = False
    Private tempFilename As String
    Private Datasource As BusinessComponent, dsData As DataSet
    ''' <summary>
    ''' The editor becomes this manager's inner control in Load, so docked content such as the
    ''' skills tray sits around it.
    ''' </summary>
    Private WithEvents mgManager As New DockingManager(Me, CType(1, Crownwood.DotNetMagic.Common.VisualStyle))
    Private _internalImages As ImageList
    ''' <summary>
    ''' Start index for the next search, carried between recursive FindText calls and reset to 0
    ''' before each term.
    ''' </summary>
    Private LastOccurrence As Integer
    Private bFoundText As Boolean
    ''' <summary>
    ''' skillsCount counts terms (skill names or aliases) found at least once; currentSector "*"
    ''' stands for all sectors.
    ''' </summary>
    Private skillsCount As Integer = 0, currentSector As String = "*"
    Private SkillsTray As PreviewSkills
    ''' <summary>
    ''' skillHits adds up the whole-word matches of one skill and all its aliases.
    ''' </summary>
    Private skillHits As Integer, wc As WindowContent
    Private JobSpecControl As JSController = Nothing
    Private skills As Crownwood.DotNetMagic.Docking.Content
#End Region

#Region "New"
    Sub New()
        ' This call is used by the Windows Form Designer.
        InitializeComponent()
        ' Instantiate dataStore object
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet
        Datasource.RegisterForClose(Me)
        Datasource.EditStart(Me)
        RichTextBox1.AllowDrop = True
        RichTextBox1.ReadOnly = False

        ' Call business logic class to pass vacancy data
        AddHandler Datasource.OnOpenVacancy, AddressOf OnOpenVacancy
    End Sub

#End Region

#Region "Load"
    Private Sub JobSpec_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        RichTextBox1.CanPaste(DataFormats.GetFormat(DataFormats.Text))
        mgManager.InnerControl = RichTextBox1
        mgManager.AutoResize = False
        mgManager.AllowFloating = False
        Style(RSObjectModel.Application.UIStyle)
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        AddHandler Datasource.OnShowJobSpec, AddressOf OnShowJobSpec
        Try

            CreateController()
            ' Only the first matching attachment row is used.
            drSelect = dsData.Tables("Attachments").Select(String.Format("Type = 1 AND AttachmentType = 12 AND Id = '{0}'", sJobNumber))

            ' With no attachment or an empty Ref, ServerFile stays unset, so EndEdit will not
            ' save.
            If drSelect.Length = 0 Then Exit Sub

            If String.IsNullOrEmpty(drSelect(0)("Ref").ToString()) Then Exit Sub

            RichTextBox1.Text = "Retrieving Job Spec from database......."
            Cursor.Current = Cursors.WaitCursor

            ' The extension test ignores case and surrounding spaces, so "Spec.RTF " loads as RTF
            ' markup and "spec.txt" loads as plain text.
            If drSelect(0)("Ref").ToString().Trim().ToLower().EndsWith(".rtf") Then
                RichTextBox1.Rtf = DataFiles.GetFileAsString(drSelect(0)("Ref"))
            Else
                RichTextBox1.Text = DataFiles.GetFileAsString(drSelect(0)("Ref"))
            End If

            JobSpecControl.ServerFile = drSelect(0)("Ref").ToString()

            ' Cleared so that loading alone never counts as an edit for EndEdit.
            RichTextBox1.Modified = False
        Catch ex As Exception
            RichTextBox1.Clear()
            MessageBox.Show("Cannot show Job Spec " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Sub

    Private Sub CreateController()
        ' The controller is built once and reused; slashes in the job number become underscores in
        ' its folder name, so "AB/123" gives "AB_123".
        If JobSpecControl Is Nothing Then
            JobSpecControl = New JSController
            JobSpecControl.JobNumber = sJobNumber
            JobSpecControl.FolderName = sJobNumber.Replace("/", "_")
        End If
    End Sub
#End Region

#Region "UI styles"
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub
    ''' <summary>
    ''' The first check whose prefix matches sets the docking visual style; any other name leaves
    ''' the current style unchanged.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        ' Set docking style for editor
        If Style.StartsWith("O") Then
            mgManager.Style = CType(3, Crownwood.DotNetMagic.Common.VisualStyle)
            Exit Sub
        End If
        If Style.StartsWith("ID") Then
            mgManager.Style = CType(2, Crownwood.DotNetMagic.Common.VisualStyle)
            Exit Sub
        End If
        If Style.StartsWith("ID") Then
            mgManager.Style = CType(4, Crownwood.DotNetMagic.Common.VisualStyle)
            Exit Sub
        End If
        If Style.StartsWith("ID") Then
            mgManager.Style = CType(5, Crownwood.DotNetMagic.Common.VisualStyle)
        End If
    End Sub
#End Region

#Region "Open"
    ''' <summary>
    ''' Read-only users get a locked editor and a disabled toolbar; all other users keep the
    ''' editable state set in the constructor.
    ''' </summary>
    Public Sub OnOpenVacancy(ByVal id As String)
        sJobNumber = id
        If Datasource.IsReadOnlyUser(id) Then
            RichTextBox1.ReadOnly = True
            ToolStrip1.Enabled = False
        End If
    End Sub
#End Region

#Region "Capture skills"
    ' Added to consolidate skills search
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        RichTextBox1.Select()
        If RichTextBox1.TextLength = 0 Then Exit Sub
        Try
            skillsCount = 0
            If SkillsTray Is Nothing Then
                SkillsTray = New PreviewSkills(Datasource)
                ' Setup docking on side of application window.
                skills = mgManager.Contents.Add(SkillsTray, "Captured Key Skills", _internalImages, 0)
                skills.DisplaySize = New Size(200, 120)
                skills.HideButton = False
                skills.CloseButton = False
                wc = mgManager.AddContentWithState(skills, State.DockLeft)
            End If
            mgManager.Contents.Item("Captured Key Skills").BringToFront()
            SkillsTray.Clear()
            Cursor.Current = Cursors.WaitCursor
            RichTextBox1.Enabled = False

            Dim dvAliases As New DataView(RSObjectModel.Application.CustomTables.Tables.Item("SkillAliases"))

            ' Column 0 of each skill row is its id and column 1 its name. Aliases (column 2) are
            ' filtered by that id. skillHits is reset per skill but not per alias, so the tray
            ' gets the combined count. For example, "java" found twice and the alias "j2ee" found
            ' once gives skillHits 3 and adds 2 to skillsCount.
            For Each row As DataRowView In menuSource.Skills(0, currentSector)
                bFoundText = False
                LastOccurrence = 0
                skillHits = 0

                If FindText(row(1).trim()) Then skillsCount += 1
                dvAliases.RowFilter = String.Format("SkillId = '{0}'", row(0))

                If dvAliases.Count > 0 Then
                    For Each alias_row As DataRowView In dvAliases
                        bFoundText = False
                        LastOccurrence = 0
                        If FindText(alias_row(2).trim()) Then skillsCount += 1
                    Next
                End If

                ' Only skills with at least one hit reach the tray, with names trimmed and
                ' lower-cased.
                If skillHits > 0 Then SkillsTray.Add(row(1).ToString().Trim().ToLower(), row(0), skillHits)

            Next
            RichTextBox1.Enabled = True
            ShowStatus(Me, skillsCount.ToString() + " Key Skills captured")
        Catch ex As Exception
            MessageBox.Show("Error in skills capture " + ex.ToString())
        Finally
            RichTextBox1.Enabled = True
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Hands the tray's skills on with AddSkills, then tells the data source that skills changed.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If SkillsTray Is Nothing Then Exit Sub
        SkillsTray.AddSkills()
        Datasource.SkillsChanged()
    End Sub

    ''' <summary>
    ''' Searches recursively, one level per match: each hit bumps skillHits, sets bFoundText and
    ''' moves the start one past the match. Because Find selects each match, the next call's red
    ''' colouring lands on it. For example, in "go to go" a search for "go" hits at 0 and then at 6;
    ''' the start becomes 7, which reaches length minus one, so it stops with skillHits at 2. Any
    ''' exception counts as not found.
    ''' </summary>
    Private Function FindText(ByVal Text As String) As String
        Try
            RichTextBox1.SelectionColor = Color.Red
            If LastOccurrence >= RichTextBox1.Text.Length - 1 Then Return bFoundText
            LastOccurrence = RichTextBox1.Find(Text, LastOccurrence, RichTextBoxFinds.WholeWord)
            If LastOccurrence >= 0 Then
                skillHits += 1
                bFoundText = True
                LastOccurrence += 1
                FindText(Text) 'look for text again.
            End If
            Return bFoundText
        Catch ex As Exception
            Return False
        End Try

    End Function
#End Region

#Region "Sectors"
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' The "All S…" entry maps to the wildcard "*"; any other entry is used as the sector name
        ' itself.
        If ToolStripComboBox1.Text.StartsWith("All S") Then
            currentSector = "*"
        Else
            currentSector = ToolStripComboBox1.Text
        End If
    End Sub
#End Region

#Region "Finished"

    Public Sub EndEdit()
        ' save document to temp directory for editing
        Try
            Cursor.Current = Cursors.WaitCursor

            If JobSpecControl IsNot Nothing Then
                ' Saves only when a controller exists, the text was edited since the last load or
                ' paste, and a server file path is known.
                If RichTextBox1.Modified And Not String.IsNullOrEmpty(JobSpecControl.ServerFile) = True Then
                    ' Content is written back as RTF only when the stored file is an ".rtf" file,
                    ' matching how it was loaded.
                    If JobSpecControl.ServerFile.Trim().ToLower().EndsWith(".rtf") Then
                        DataFiles.SaveStringToFile(RichTextBox1.Rtf, JobSpecControl.ServerFile)
                    Else
                        DataFiles.SaveStringToFile(RichTextBox1.Text, JobSpecControl.ServerFile)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
            ' The Finally block still restores the cursor after this early exit.
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Must run before the form goes away, because it detaches the handlers attached in New and
    ''' Load. Datasource is then set to Nothing, so none of those handlers may fire afterwards.
    ''' </summary>
    Public Sub CloseDown()
        Try
            ' Do some tidying up

            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

            RemoveHandler Datasource.OnOpenVacancy, AddressOf OnOpenVacancy

            RemoveHandler Datasource.OnShowJobSpec, AddressOf OnShowJobSpec

            mgManager.Contents.Clear()

            ' The tray, its docking content and its window content exist only after the skills
            ' button has been used once.
            If Not SkillsTray Is Nothing Then
                skills = Nothing
                SkillsTray.Clear()
                SkillsTray.Dispose()
                SkillsTray = Nothing

                wc.Dispose()
                wc = Nothing
            End If
            mgManager.Dispose()
            mgManager = Nothing
            Datasource = Nothing
            JobSpecControl = Nothing

            Close()

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub
#End Region

#Region "Show"
    ''' <summary>
    ''' The file may appear late: existence is checked every 500 ms, and after 6 failed checks
    ''' (about 3 seconds) it gives up, leaving the editor empty.
    ''' </summary>
    Private Sub ShowFile(ByVal fileName As String)

        Try
            If String.IsNullOrEmpty(fileName) Then Exit Sub

            RichTextBox1.Clear()

            Dim i As Integer = 0
            While Not File.Exists(fileName)
                Thread.Sleep(500)
                i += 1
                If i = 6 Then
                    Exit Sub
                End If
            End While

            ' Always loaded as RTF, whatever the file's extension.
            RichTextBox1.LoadFile(fileName, RichTextBoxStreamType.RichText)
            RichTextBox1.Show()
            tempFilename = fileName
            ' A freshly shown spec is not saved by EndEdit unless the user edits it.
            RichTextBox1.Modified = False

            ' When this setting is on, the plain text is also copied into the vacancy row's
            ' JobSpec column.
            If CType(RSObjectModel.Application.Settings, Settings).IsPrilaVo Then
                Dim row As DataRow = Datasource.VacanciesTable.Rows.Find(sJobNumber)
                If row IsNot Nothing Then
                    row("JobSpec") = RichTextBox1.Text
                    row.EndEdit()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

    End Sub

    Private Sub OnShowJobSpec(ByVal attachmentId As String)
        CreateController()
        ' The controller turns the attachment id into a local file path; the file is loaded before
        ' the data source deletes its temporary files.
        ShowFile(JobSpecControl.OnShowJobSpec(attachmentId))
        Datasource.DeleteTempFiles()

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' If the dialog is cancelled, the name stays empty and nothing is loaded.
            Dim filename As String = String.Empty
            OpenFileDialog1.InitialDirectory = sMyDocs
            OpenFileDialog1.Filter = "doc files(*.doc;*.docx;*.rtf;*.txt)|*.doc;*.docx;*.rtf;*.txt"
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.Title = "Select a Job Spec file"
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                filename = OpenFileDialog1.FileName
            End If

            OpenFileDialog1.Dispose()

            If Not String.IsNullOrEmpty(filename) Then
                CreateController()
                ' The controller turns the chosen file into the path that ShowFile loads.
                ShowFile(JobSpecControl.NewJobSpec(filename))
                Datasource.DeleteTempFiles()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

#End Region

#Region "misc"
    ' Shortcut copying and pasting from Word
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Clipboard.SetDataObject(RichTextBox1.SelectedText)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click

        ' Pastes plain text only, dropping formatting, and marks the text as modified so EndEdit
        ' will save it.
        RichTextBox1.SelectedText = Clipboard.GetDataObject.GetData(DataFormats.Text, False)
        RichTextBox1.Modified = True
    End Sub
#End Region

End Class
