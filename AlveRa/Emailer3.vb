' Composes and sends bulk or individual emails: recipients are gathered into a grid and
' attachments into a list, and the whole job is handed to an embedded OutlookForm that does the
' editing and sending. Recipients come from manual entry, a named contact list queried by SQL, an
' Excel sheet, drag-drop or public callers, and each path goes through RecipObj.AddRecipient and
' then sets first and last names on the result. Attachments all go through AttachmentsObj, and
' each ListView item keeps its EmailAttachment in Tag so it can be deleted later. The same
' Recipients3 and EmailAttachments instances are passed into OutlookForm, so both forms work on
' one shared state. Load must run before body, template or send calls, because Load creates
' OutlookForm1 and points SenderObj at it.
Imports System.ComponentModel
Imports System.Runtime.Remoting.Messaging
Imports AutomationObjectModel
Imports DevExpress.Compression
Imports DevExpress.XtraRichEdit.Layout
Imports ExcelDataReader
Imports SendGrid
Imports SendGrid.Helpers.Mail
Imports System.IO
Imports System.Net.NetworkInformation

Public Class Emailer3
    ''' <summary>
    ''' Data object that both constructors hand to Recipients3 and that the document view passes on
    ''' to OutlookForm.
    ''' </summary>
    Dim Datasource As BusinessComponent  ''BusinessComponent
    ''' <summary>
    ''' Passed to OutlookForm1 when it is built, so the attachments added here are the ones it works
    ''' with; the ListView only mirrors this collection.
    ''' </summary>
    Dim AttachmentsObj As EmailAttachments = New EmailAttachments
    ''' <summary>
    ''' Created in each constructor and exposed through RecipObj. BindingSource1 is bound to its
    ''' RecipientsList, so grid row order equals list order, and the index-based lookups below rely
    ''' on that.
    ''' </summary>
    Dim RecipObj1 As Recipients3
    ''' <summary>
    ''' Created by ToolStripButton11_Click, which Load calls. It is null until then, so AddBody,
    ''' AddBodyFromFile and sending all need the form to have loaded.
    ''' </summary>
    Dim OutlookForm1 As OutlookForm
    ''' <summary>
    ''' When set, CloseQuery unhooks its ImageAdded handler and closes it, and the document view
    ''' removes it from the panel.
    ''' </summary>
    Dim HTMLContent1 As HTMLContent = Nothing
    ''' <summary>
    ''' Name of the template last picked from the Emails drop-down. The delete command uses it to
    ''' build the file path and to find the menu item by key.
    ''' </summary>
    Dim currentTemplate As String = ""
    ''' <summary>
    ''' Filled by GetExcelData2 and read straight afterwards by the Excel import, which disposes it
    ''' when done.
    ''' </summary>
    Dim dsInput As DataSet
    ''' <summary>
    ''' Subject used for logging, kept apart from the visible mail subject and passed into MailData
    ''' as LogSubject.
    ''' </summary>
    Dim logSubjectText As String
    ''' <summary>
    ''' Mirrors the two preview toolbar buttons. True means sending runs with preview, and it also
    ''' enables the confirmation for more than 10 recipients.
    ''' </summary>
    Dim preview As Boolean = True
    ''' <summary>
    ''' Declared without a type, so calls on it such as TemplateSelected, AddSalutation and
    ''' NewTemplate are resolved at run time against whichever content form is current.
    ''' </summary>
    Dim SenderObj
    ''' <summary>
    ''' Records which content form is showing; "doc" means OutlookForm1. After a send in "html"
    ''' view, the body is cleared.
    ''' </summary>
    Dim contentView As String = "doc"

    Public Sub New()
        InitializeComponent()

        ' Without a caller-supplied data object, the application's factory supplies the default
        ' one.
        Datasource = RSObjectModel.Application.Factory.GetDataObject
        RecipObj1 = New Recipients3(Datasource)
        ' Binding happens here, before Load, so the columns SetGrid configures by name have
        ' already been generated.
        BindingSource1.DataSource = RecipObj.RecipientsList

    End Sub

#Region "Properties"

    Public Sub New(bedo As BusinessComponent)
        InitializeComponent()
        ' Same as the parameterless constructor, but recipient lookups use the caller's data
        ' object.
        Datasource = bedo
        RecipObj1 = New Recipients3(Datasource)
        BindingSource1.DataSource = RecipObj.RecipientsList

    End Sub

    Public Property VacancyRef As String

    ''' <summary>
    ''' Set to True if Call Backs required. Needs VacancyRef set to ocrrect Ref for logging
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CreateCallBacks As Boolean
        Get
            ' The value lives in CheckBox1 rather than in a field, so what a caller sets and what
            ' the user ticks are the same thing; the send reads the checkbox directly.
            Return CheckBox1.Checked
        End Get
        Set(value As Boolean)
            CheckBox1.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by RadioButton3. The send reads that button to set MailData.BCC.
    ''' </summary>
    Public Property UseBCC As Boolean
        Get
            Return RadioButton3.Checked
        End Get
        Set(value As Boolean)
            RadioButton3.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by RadioButton1. The send reads it for IndividualEmails, and the salutation items
    ''' check it before inserting a name.
    ''' </summary>
    Public Property PerPerson As Boolean
        Get
            Return RadioButton1.Checked
        End Get
        Set(value As Boolean)

            RadioButton1.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Public access for recipient code
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RecipObj As Recipients3
        Get
            Return RecipObj1
        End Get

    End Property

    ''' <summary>
    ''' Backed by CheckBox2 and copied into MailData.IsGDPR at send time.
    ''' </summary>
    Public Property IsGDPR As Boolean
        Get
            Return CheckBox2.Checked
        End Get
        Set(value As Boolean)
            CheckBox2.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Indicates email is a GDPR Self Consent one - checks email template selected
    ''' </summary>
    ''' <value>Name of template ONLY if creating GDPR emails from something else</value>
    ''' <returns></returns>
    Property GDPRTemplateName As String

    ''' <summary>
    ''' Instruccts Outlook code to use shorlisting within GDPR mail merge
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CreateShortLists As Boolean

#End Region

    ''' <summary>
    ''' Sets up the grid, fills the template drop-down, switches to document view and applies the
    ''' saved preview setting, in that order.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        SetGrid()

        ' Each template name becomes a menu item whose Name is that template name, so
        ' ToolStripMenuItem4 can later remove it with RemoveByKey. A null list leaves the
        ' drop-down empty.
        Dim list As ArrayList = RRdata.DataFiles.GetTemplatesList("Emails")
        If list IsNot Nothing Then
            list.Sort()
            For Each item As String In list
                ToolStripDropDownButton2.DropDownItems.Add(item, Nothing, AddressOf TemplateSelected).Name = item

            Next
        End If

        ' Must run before anything uses SenderObj or OutlookForm1, because this is where both are
        ' created and assigned.
        ToolStripButton11_Click(Me, Nothing)      ''Set document mode


        ' Clicking the preview button first leaves preview True. The branch below then turns
        ' preview off through ToolStripButton7 when the saved EmailPreview setting is False, so
        ' the field and both buttons agree.
        ToolStripButton6.PerformClick()
        If DirectCast(RSObjectModel.Application.Settings, Settings).EmailPreview Then
            ToolStripButton6.Checked = True
            ToolStripButton7.Checked = False
        Else
            ToolStripButton7.PerformClick()
            ToolStripButton6.Checked = False
            ToolStripButton7.Checked = True
        End If
    End Sub


#Region "RECIPIENTS GRID CODE"

    ''' <summary>
    ''' Relies on AutoGenerateColumns having created one column per property of the bound recipient
    ''' type. Each name used here must exist, or the column indexer throws and Load fails.
    ''' </summary>
    Private Sub SetGrid()
        With DataGridView1
            .RowsDefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersVisible = True
            .ColumnHeadersVisible = True
            .AutoGenerateColumns = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = True
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            'Set Grid headers
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            .DataSource = BindingSource1

            ' Columns not named here keep their default visibility; ItemName and EmailAddr are the
            ' named visible ones, each given a width of 90.
            .Columns("ItemId").Visible = False
            .Columns("EmailSent").Visible = False
            .Columns("FirstName").Visible = False
            .Columns("LastName").Visible = False
            .Columns("ItemName").Width = 90
            .Columns("EmailAddr").Width = 90
            .Columns("Descriptor").Visible = False
            .Columns("TypeValue").Visible = False

            .Columns("IsJournaled").Visible = False

            .Columns("ItemId").Visible = False
            .Columns("ItemName").Visible = True
            .Columns("ItemType").Visible = False
            .Columns("EmailItem").Visible = False
            .Columns("LogEntry").Visible = False
            .Columns("CCItem").Visible = False
            .Columns("BCCItem").Visible = False
            .Columns("SentStatus").Visible = False
            .Columns("LastMailShot").Visible = False
            .Columns("Newsletter").Visible = False
            .Columns("JobTitle").Visible = False
            .Columns("Mobile").Visible = False
            .Columns("Postcode").Visible = False
            .Columns("Title").Visible = False
            .Columns("Descriptor").Visible = False
            .Columns("IsLogged").HeaderText = "Logged"

            .AllowDrop = True
            .RowTemplate = New DataGridViewNumberedRow  ' adds indexing rownumbers to grid
        End With



    End Sub

    ''' <summary>
    ''' Method to set subject
    ''' </summary>
    ''' <param name="text"></param>
    ''' <remarks></remarks>
    Public Sub MailSubject(text As String)
        TextBox1.Text = text
    End Sub

    ''' <summary>
    ''' Method to add text to logsubject
    ''' </summary>
    ''' <param name="text"></param>
    ''' <remarks></remarks>
    Public Sub AddSubjectItem(text As String)
        logSubjectText = text
    End Sub

    ''' <summary>
    ''' Method to set log subject
    ''' </summary>
    ''' <param name="Text"></param>
    ''' <remarks></remarks>
    Public Sub LogSubject(Text As String)
        logSubjectText = Text
    End Sub

    ''' <summary>
    ''' Method to add text to body
    ''' </summary>
    ''' <param name="text"></param>
    ''' <remarks></remarks>
    Public Sub AddBody(text As String)
        ' Forwards to OutlookForm1, which exists only after Load has run ToolStripButton11_Click.
        OutlookForm1.AddBody(text)
    End Sub

    ''' <summary>
    ''' Method to add text to body from file
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Public Sub AddBodyFromFile(fileName As String)
        ' Same precondition as AddBody: the form must have loaded.
        OutlookForm1.AddBodyFromFile(fileName)
    End Sub

    ''' <summary>
    ''' Logs recipient in RecipObj.RecipientsList(index).LogEntry to be logged later
    ''' </summary>
    ''' <param name="iD"></param>
    ''' <param name="tp"></param>
    ''' <remarks>rewritten via RecipObj, will not reqire logging later</remarks>
    Public Sub LogRecipient(Id As String, tp As String)
        ' Delegates to Recipients3.LogRecipient, which the candidate drag-drop also uses, naming
        ' the recipient it returns.
        RecipObj1.LogRecipient(Id, tp)
    End Sub

    ''' <summary>
    ''' Handler for every template menu item. It remembers the choice for deletion and asks the
    ''' current content form, through late binding, to load it; blank item text is ignored.
    ''' </summary>
    Private Sub TemplateSelected(sender As ToolStripItem, e As EventArgs)
        If Not String.IsNullOrWhiteSpace(sender.Text) Then
            currentTemplate = sender.Text
            SenderObj.TemplateSelected(currentTemplate)
        End If
    End Sub

    ''' <summary>
    ''' Validates the subject, packages the form's state into MailData and hands it to
    ''' OutlookForm1.Send, which does the actual sending.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        Dim mailerdata As MailData

        If String.IsNullOrEmpty(TextBox1.Text) Then
            MessageBox.Show("Please enter an email Subject.")
            Exit Sub

        End If

        ' SentCount starts at 0 and HTMLContent is empty. Both the recipient list and its owning
        ' Recipients3 are passed, together with the shared attachments object.
        mailerdata = New MailData() With {
            .Subject = TextBox1.Text,
            .LogSubject = logSubjectText,
            .SentCount = 0, ''  Number of emails sent so far.
            .Preview = preview,
            .RecipientsList = RecipObj.RecipientsList,
            .RecipientsObj = Me.RecipObj,
            .HTMLContent = "",
            .AttachmentsObj = Me.AttachmentsObj,
            .IndividualEmails = RadioButton1.Checked,  ''FALSE means bulk email (BCC/CC)
            .CreateCallBacks = CheckBox1.Checked,
            .IsGDPR = CheckBox2.Checked,
            .IsSpecEmail = CheckBox3.Checked
             }


        ' The three radio buttons map one-to-one onto CC, BCC and IndividualEmails.
        ' IndividualEmails, already set in the initialiser above, is set again here from the same
        ' button.
        If RadioButton2.Checked Then
            mailerdata.CC = True
        Else
            mailerdata.CC = False
        End If

        If RadioButton3.Checked Then
            mailerdata.BCC = True
        Else
            mailerdata.BCC = False
        End If

        If RadioButton1.Checked Then
            mailerdata.IndividualEmails = True
        Else
            mailerdata.IndividualEmails = False
        End If
        ' Counts only recipients whose Send flag is on. For example, 25 rows with 12 ticked gives
        ' 12, which exceeds 10, so with preview on the user is asked to confirm; answering No
        ' cancels the whole send.
        Dim recCount As Integer = CInt(RecipObj1.RecipientsList.LongCount(Function(y) y.Send))
        If recCount > 10 And preview Then
            If MessageBox.Show("You are sending " & recCount.ToString & " emails with Preview on - Continue?", "Preview Check", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If
        End If
        Try

            OutlookForm1.Send(mailerdata)
            ' The refresh repaints the status dots in RowPostPaint, so any EmailSent changes show
            ' up.
            DataGridView1.Refresh()

            If String.Equals(contentView, "html") Then OutlookForm1.ClearContent()  ''Clears body if HTML content emptied
        Catch ex As Exception
            ' Any exception from sending is shown in full rather than rethrown, so the form stays
            ' open with its recipients and attachments intact.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OnImageAdded()

    End Sub
    ''' <summary>
    ''' Turns preview on; the preview button is drawn red while active, and the two buttons are kept
    ''' as a checked pair.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        preview = True
        ToolStripButton6.ForeColor = Color.Red
        ToolStripButton6.Checked = True
        ToolStripButton7.Checked = False

    End Sub

    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click
        ' Turns preview off and restores the preview button's normal text colour.
        preview = False
        ToolStripButton6.ForeColor = SystemColors.ControlText
        ToolStripButton6.Checked = False
        ToolStripButton7.Checked = True
    End Sub

    ''' <summary>
    ''' In a narrow window these drop-downs sit in the toolbar's overflow, which Mono leaves open
    ''' when an item of theirs is clicked, so it is closed here.
    ''' </summary>
    Private Sub DropDownItemClicked(sender As System.Object, e As ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked, ToolStripDropDownButton2.DropDownItemClicked, ToolStripDropDownButton3.DropDownItemClicked, ToolStripDropDownButton4.DropDownItemClicked
        ToolStrip1.OverflowButton.HideDropDown()
    End Sub
    ''' <summary>
    ''' Shared by four salutation items; the clicked item's text is what gets inserted. Without
    ''' individual emails it shows a warning but still inserts the salutation.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click, ToolStripMenuItem7.Click, ToolStripMenuItem1.Click, ToolStripMenuItem8.Click
        If Not RadioButton1.Checked Then
            MessageBox.Show("Name substitution needs individual emails")
        End If
        SenderObj.AddSalutation(sender.text)

    End Sub


    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        ' NewTemplate on the current content form returns the saved name, or Nothing, in which
        ' case the menu is left alone. The new item gets the same Name key as the items built at
        ' Load.
        Dim tempName As String = SenderObj.NewTemplate
        If tempName Is Nothing Then Exit Sub

        ToolStripDropDownButton2.DropDownItems.Add(tempName, Nothing, AddressOf TemplateSelected).Name = tempName

    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        ' Managers only, and only after confirmation. If DeleteFile throws, RemoveByKey is never
        ' reached, so the menu item stays and the error is shown.
        If Not RSObjectModel.Application.Settings.IsManager Then Exit Sub
        If MessageBox.Show("Do you want to delete template: " & currentTemplate, "Delete Template", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        Try
            RSObjectModel.Application.DataService.DataFiles.DeleteFile("Templates\Emails\" & currentTemplate)
            ToolStripDropDownButton2.DropDownItems.RemoveByKey(currentTemplate)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        Dim firstname As String
        Dim lastname As String

        ' Adds a recipient typed by hand, with no contact Id. A blank name or address stops before
        ' anything is added.
        Dim RecipName As String = InputBox("Please enter the NAME of the email recipient", "Add Recipient")
        If String.IsNullOrEmpty(RecipName) Then Exit Sub

        Dim RecipMail As String = InputBox("Please enter the E-MAIL address for the recipient", "Add Recipient")
        If String.IsNullOrEmpty(RecipMail) Then Exit Sub

        ' The name is split on single spaces. "Jo Ann Smith" gives first name "Jo" and last name
        ' "Ann"; a single word leaves the last name empty.
        Dim ch() As String = RecipName.Split(" "c)

        firstname = (ch(0))
        lastname = ""
        If ch.Length > 1 Then
            lastname = (ch(1))
        End If

        ' AddRecipient returns Nothing when it refuses the entry, and then nothing else changes.
        ' The result is held as Object, so FirstName and LastName are set at run time.
        Dim reciprec As Object = RecipObj.AddRecipient("", RecipName, RecipMail)
        If reciprec Is Nothing Then Exit Sub
        reciprec.FirstName = firstname
        reciprec.LastName = lastname
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Imports each non-embargoed contact in a named list chosen through ListSelection.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ''Get recipients from Named List
        Dim sql As String = "SELECT Contacts.DisplayName, Contacts.FirstName, Contacts.LastName, Contacts.Email, Contacts.ContactId FROM Contacts INNER JOIN Collections ON Contacts.ContactId = Collections.ObjectId Where (Contacts.Embargoed is null or Contacts.Embargoed='false') AND Collections.ListId = '{0}'"
        Dim selector As ListSelection = Nothing
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            selector = New ListSelection(2)
            If selector.ShowDialog() = DialogResult.Cancel Then Exit Sub
            If String.IsNullOrEmpty(selector.SelectedListId) Then Exit Sub
            ' The list Id is inserted into the SQL text with its single quotes doubled, so it
            ' stays one literal.
            Dim recTable As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, selector.SelectedListId.Replace("'", "''")))
            selector.Dispose()
            If recTable.Rows.Count = 0 Then Exit Sub
            For Each rec As DataRow In recTable.Rows
                ''add contact
                Dim newRecip As Object = RecipObj.AddRecipient(rec("ContactId").ToString, rec("DisplayName").ToString, rec("Email").ToString)
                ' A refused contact is skipped; the rest of the list is still imported.
                If newRecip Is Nothing Then Continue For
                newRecip.FirstName = rec("FirstName").ToString
                newRecip.LastName = rec("LastName").ToString

            Next
            recTable.Dispose()
            DataGridView1.Refresh()
        Catch ex As Exception
            ' Any failure in the whole import, whether from the query, the dialog or the recipient
            ' code, shows this same fixed message.
            MessageBox.Show("You need RS version 5.19.245.17 or later to use Named Lists")
        Finally
            ' The cursor is restored and the dialog disposed whether the import finished, was
            ' cancelled or failed.
            Windows.Forms.Cursor.Current = Cursors.Default
            If selector IsNot Nothing Then selector.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Imports recipients from the first worksheet of an Excel file, taking columns by position: 0
    ''' is the name, 1 the email and 2 the Id.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem6.Click

        If OpenFileDialog1 Is Nothing Then
            OpenFileDialog1 = New OpenFileDialog
        End If

        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog1.Filter = "Excel Files|*.xls;*.xlsx"
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select an Excel Spreadsheet File"
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
            OpenFileDialog1.Dispose()
            Exit Sub
        End If

        ' A file that cannot be read makes GetExcelData2 return False, and the import ends without
        ' a message.
        If Not GetExcelData2(OpenFileDialog1.FileName) Then
            OpenFileDialog1.Dispose()
            Exit Sub
        End If

        OpenFileDialog1.Dispose()

        ' Only Tables(0) is read; GetExcelData2 has already used the sheet's first row as headers,
        ' so that row is not imported.
        For Each Line As DataRow In dsInput.Tables(0).Rows

            ' The recipient is added before its name is examined, so a row is kept even when the
            ' name split below is not used.
            Dim reciprec As Object = RecipObj.AddRecipient(Line(2).ToString, Line(0).ToString, Line(1).ToString)
            If reciprec Is Nothing Then Continue For
            Dim strarr() As String = Line(0).ToString.Split(" "c)
            ' "Ann Lee" gives first name "Ann" and last name "Lee". "Ann Marie Lee" splits into
            ' three parts, so Case Else skips the naming and that recipient keeps no first or last
            ' name.
            Select Case strarr.Length
                Case Is = 0
                    reciprec.FirstName = ""
                    reciprec.LastName = ""
                Case Is = 1
                    reciprec.FirstName = strarr(0)
                    reciprec.LastName = ""
                Case Is = 2
                    reciprec.FirstName = strarr(0)
                    reciprec.LastName = strarr(1)
                Case Else
                    Continue For  ''need to pick out individual parts for each line if more than 2 parts.

            End Select

        Next

        ' The data set is disposed after use; the next import fills it again.
        If dsInput IsNot Nothing Then dsInput.Dispose()

        DataGridView1.Refresh()

    End Sub

    ''' <summary>
    ''' Reads the whole workbook into dsInput and lets ExcelDataReader detect xls or xlsx. The first
    ''' row of each sheet becomes column headers, and cell values are not typed by column. Any
    ''' exception returns False and leaves dsInput as it was.
    ''' </summary>
    Private Function GetExcelData2(filename As String) As Boolean

        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The file is opened read-only, and both Using blocks release the reader and the file
            ' before the method returns.
            Using stream As Object = File.Open(filename, FileMode.Open, FileAccess.Read)
                ' Auto-detect format, supports:
                '  - Binary Excel files (2.0-2003 format; *.xls)
                '  - OpenXml Excel files (2007 format; *.xlsx)
                Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                    ' 2. Use the AsDataSet extension method
                    dsInput = reader.AsDataSet(New ExcelDataSetConfiguration() With {
                        .UseColumnDataType = False,
                        .ConfigureDataTable = Function(tablereader As IExcelDataReader) New ExcelDataTableConfiguration() With {
                            .UseHeaderRow = True
                        }
                    })
                End Using
            End Using

            Return True


        Catch ex As Exception
            Return False
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Function

    Private Sub LinkLabel4_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked

        ' The prompt is prefilled with the current log subject, and its result replaces
        ' logSubjectText.
        logSubjectText = InputBox("Please enter subject for logging if different from E-Mail subject", "Log Subject", logSubjectText)

    End Sub

    ''' <summary>
    ''' Inverts Send on every recipient, not only the selected ones, so ticked rows become unticked
    ''' and the reverse.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim item As Recipient
        For Each item In RecipObj.RecipientsList
            item.Send = Not item.Send
        Next
        DataGridView1.Refresh()
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Inverts Send for the selected rows only, using each grid row index as the list position.
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            Dim grecip As Recipient
            grecip = RecipObj.RecipientsList(item.Index)
            grecip.Send = Not grecip.Send
        Next
        DataGridView1.Refresh()

    End Sub

    ''' <summary>
    ''' Method to add to Recipients. BusObj mapping must have been completed for this to be possible
    ''' =RecipientsList.AddNew in Standard RS
    ''' </summary>
    ''' <param name="Id"></param>
    ''' <param name="descriptor"></param>
    ''' <param name="name"></param>
    ''' <param name="email"></param>
    ''' <returns>RecipObj.RecipientsList.AddNew i.e. a new Recipient record</returns>
    ''' <remarks>if BusObj.FindByPK is False. then can only be used if Descriptor is known or as a Client type</remarks>
    Public Function Recipient(Id As String, descriptor As Integer, name As String, email As String) As Recipient
        ' The Recipient overloads pass straight through to Recipients3.AddRecipient.
        Return RecipObj.AddRecipient(Id, descriptor, name, email)
    End Function

    ''' <summary>
    ''' Finds Id if in BusObj and adds to Recipients - use if BusObj.FindById is True
    ''' </summary>
    ''' <param name="Id"></param>
    ''' <returns>just BusObj.RecipientsList.AddNew i.e. a new Recipient record</returns>
    ''' <remarks></remarks>
    Public Function Recipient(Id As String) As Recipient
        Return RecipObj.AddRecipient(Id)
    End Function

    ''' <summary>
    ''' Finds Id and adds email address if Email address is correct. Will set Send to True.
    ''' Type of entity is deduced from entity Id
    ''' </summary>
    ''' <param name="Id"></param>
    ''' <param name="email"></param>
    ''' <returns> BusObj.RecipientsList(i).EmailAddr if Email added. Null otherwise</returns>
    ''' <remarks></remarks>
    Public Function Recipient(Id As String, email As String) As Recipient
        ' Adds the entity found from its Id, then overwrites its address with the given one and
        ' marks it for sending. It returns Nothing when AddRecipient does.
        Dim rep As Recipient = RecipObj.AddRecipient(Id)
        If rep Is Nothing Then Return Nothing
        rep.EmailAddr = email
        rep.Send = True
        Return rep
    End Function

    ''' <summary>
    ''' Paints a 10×10 dot 20 pixels in from the row's left edge and 4 down, green when EmailSent is
    ''' true and red otherwise. The item is read through BindingSource1 by row index and is
    ''' late-bound.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Try
            Dim brush As SolidBrush
            If BindingSource1(e.RowIndex).EmailSent Then
                brush = New SolidBrush(Color.LawnGreen)
            Else
                brush = New SolidBrush(Color.Red)
            End If

            ' A brush is made for each painted row and disposed straight after drawing.
            e.Graphics.FillEllipse(brush, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
            brush.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow

        ' The grid's own delete is cancelled and replaced by RemoveRecipients, so the Delete key
        ' removes every selected row after a confirmation, working on the list rather than on the
        ' grid.
        e.Cancel = True
        RemoveRecipients()

    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        RemoveRecipients()
    End Sub

    ''' <summary>
    ''' Recipients are gathered from the selected row indexes first and removed afterwards, because
    ''' removing inside the first loop would shift the positions of later rows. Binding is suspended
    ''' while the list changes and resumed before the refresh.
    ''' </summary>
    Private Sub RemoveRecipients()
        If MessageBox.Show("Are you sure you want to remove the selected recipients?", "Remove Recipients", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub

        BindingSource1.SuspendBinding()
        Dim selectedRecips As New List(Of Recipient)
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            selectedRecips.Add(RecipObj.RecipientsList(row.Index))
        Next
        For Each recip As Recipient In selectedRecips
            RecipObj.RecipientsList.Remove(recip)
        Next
        BindingSource1.ResumeBinding()
        DataGridView1.Refresh()

    End Sub

    ''' <summary>
    ''' Method to add recipient to Recipients list. Use this if a Data Object has been set to add Recipients
    ''' </summary>
    ''' <param name="contactId"></param>
    ''' <param name="displayName"></param>
    ''' <param name="firstName"></param>
    ''' <param name="lastName"></param>
    ''' <param name="email"></param>
    ''' <remarks></remarks>
    Public Sub AddRecipient(contactId As String, displayName As String, firstName As String, lastName As String, email As String)
        ' Follows the same add-then-name pattern as the other entry paths, and does nothing if the
        ' recipient is refused.
        Dim newRecip As Object = RecipObj.AddRecipient(contactId, displayName, email)
        If newRecip Is Nothing Then Exit Sub
        newRecip.FirstName = firstName
        newRecip.LastName = lastName
    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        ' Accepts any drop; DragDrop checks the content.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' A drop carries comma-separated text. Type "0" is a contact whose Id is in the second field,
    ''' and it is looked up to fill the name, email and Descriptor; other types are ignored.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        Dim selData As DataObject = e.Data
        Dim sql As String = "Select DisplayName, FirstName, LastName, Email, Descriptor from Contacts where ContactId='{0}'"

        Try
            If selData.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                Dim Data() As String = selData.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                Select Case Data(0)
                    Case Is = "0"
                        Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        Dim dr As DataRow
                        ' Single quotes in the Id are doubled before it is formatted into the SQL.
                        Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, Data(1).Replace("'", "''")))
                        ' If the Id matches no contact, nothing is added.
                        If dt.Rows.Count = 0 Then Exit Sub  ''no details

                        dr = dt.Rows(0)

                        Dim reciprec As Recipient = RecipObj.AddRecipient(Data(1), dr("DisplayName").ToString, dr("Email").ToString)
                        If reciprec Is Nothing Then Exit Sub

                        reciprec.FirstName = dr("FirstName").ToString
                        reciprec.LastName = dr("LastName").ToString
                        reciprec.Descriptor = dr("Descriptor")
                        reciprec.ContactId = Data(1)
                        DataGridView1.Refresh()

                End Select

            End If
        Catch ex As Exception
            MessageBox.Show("Error in adding contact " & ex.ToString)
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try


    End Sub

#End Region

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        ' Opens the first selected recipient's record. Rows with no ItemId are ignored, and the
        ' Descriptor change below stays on the recipient.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim recipIdx As Integer = DataGridView1.SelectedRows(0).Index
        Dim selRecip As Recipient = RecipObj.RecipientsList(recipIdx)
        If String.IsNullOrEmpty(selRecip.ItemId) Then Exit Sub
        If selRecip.Descriptor = 0 Then selRecip.Descriptor = 2 ''convert to contact view if client

        RSObjectModel.Application.Factory.ShowContact(selRecip.ItemId, selRecip.ItemName, selRecip.Descriptor)

    End Sub
#Region "ATTACHMENTS HANDLING"

    ''' <summary>
    ''' Adds a file from the local machine, shown with image 1 for PDFs and 0 otherwise. The item's
    ''' Tag holds the attachment, so Button3 can delete it.
    ''' </summary>
    Public Sub AddLocalAttachment(filename As String)
        ''adds a local file as an attachment for use with standard RS functions
        Dim attachment As EmailAttachment
        Try
            attachment = AttachmentsObj.AddLocalAttachment(filename)
            Dim newitem As ListViewItem = Nothing
            If IO.Path.GetExtension(filename).ToLower = ".pdf" Then
                newitem = New ListViewItem(System.IO.Path.GetFileName(filename), 1)
            Else
                newitem = New ListViewItem(System.IO.Path.GetFileName(filename), 0)
            End If
            newitem.Tag = attachment
            ListView1.Items.Add(newitem)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Called from other parts of RS outside Emails. Requires full file Name (ENTIRE PATH)
    ''' </summary>
    ''' <param name="filename">full file name</param>
    ''' <param name="Id"></param>
    ''' <param name="jevent"></param>
    ''' <param name="vacancyId"></param>
    ''' <remarks></remarks>
    Public Sub AddAttachment(filename As String, Id As String, jevent As Integer, vacancyId As String)
        ' AddAttachment returns Nothing when the file cannot be used; the user is then told and
        ' nothing is listed.
        Dim attachment As EmailAttachment = AttachmentsObj.AddAttachment(filename)
        If attachment Is Nothing Then
            MessageBox.Show("Attached file is corrupted or not available - please check the file")
            Exit Sub
        End If
        ' The candidate Id, journal event and vacancy are stored on the attachment only when
        ' AttachmentsObj does not already report that Id as present.
        If Not String.IsNullOrEmpty(Id) Then   ''Id not always a Candidate Id e.g. selected from other parts of RS
            If Not AttachmentsObj.IsContactIdPresent(Id) Then
                attachment.CandidateId = Id
                attachment.JournalEvent = jevent   ''so very little selections use this. Code changes for this will be needed if others wish to use outside Candidates
                attachment.VacancyId = vacancyId
            End If
        End If
        Dim newitem As ListViewItem
        ' Paths containing \JobSpec get image 2 and skip the PDF test. The extension test
        ' elsewhere is case-insensitive through ToLower.
        If filename.Contains("\JobSpec") Then
            newitem = New ListViewItem(IO.Path.GetFileName(attachment.Filename), 2)  ''adds CV icon
            newitem.Tag = attachment
            ListView1.Items.Add(newitem)
            Exit Sub
        End If
        If IO.Path.GetExtension(filename).ToLower = ".pdf" Then
            newitem = New ListViewItem(IO.Path.GetFileName(attachment.Filename), 1)  ''adds PDF icon
        Else
            newitem = New ListViewItem(IO.Path.GetFileName(attachment.Filename), 0)  ''adds file icon
        End If
        newitem.Tag = attachment
        ListView1.Items.Add(newitem)


    End Sub

    Private Sub ListView1_DragEnter(sender As Object, e As DragEventArgs) Handles ListView1.DragEnter
        ' Accepts any drop; DragDrop decides what to add.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' A drop carries comma-separated text. The first field's type chooses how the attachment is
    ''' added, its JournalEvent and its image; for file types the second field is the path and the
    ''' fourth the displayed name. Types not listed are ignored.
    ''' </summary>
    Private Sub ListView1_DragDrop(sender As Object, e As DragEventArgs) Handles ListView1.DragDrop
        Dim newItem As System.Windows.Forms.ListViewItem = Nothing
        Dim selData As DataObject = e.Data

        Dim attachment0 As EmailAttachment

        Try
            If selData.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                Dim Data() As String = selData.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                Select Case Data(0)
                    Case Is = "0" ''candidate drop
                        Dim contactId As String = Data(1)
                        ' For a candidate drop the fourth field must be 2; otherwise nothing
                        ' happens.
                        If CInt(Data(3)) <> 2 Then Exit Sub
                        Dim sql As String = "Select * From Attachments Where (AttachmentType=21 OR AttachmentType=40) AND Id='{0}'"

                        Dim dtatt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, contactId.Replace("'", "''")))  ''picks out only public CVs (attachmenttype 21= CV, 40=covering letter
                        If dtatt.Rows.Count = 0 Then
                            RSObjectModel.Application.ShowStatus(Me, "There are no public CVs for this candidate")
                            Exit Sub
                        Else
                            RSObjectModel.Application.ShowStatus(Me, "Ready")
                        End If
                        ' The dropped candidate is logged as a recipient and given the dropped
                        ' display name from the third field.
                        RecipObj.LogRecipient(Data(1), "Candidate").ItemName = Data(2)
                        ContextMenuStrip1.Items.Clear()
                        Dim cnt As Integer = 0
                        For Each row As DataRow In dtatt.Rows
                            ContextMenuStrip1.Items.Add(row("Filename").ToString, My.Resources.cv30_transp, AddressOf SelectAttachment)
                            ' Each menu item's Tag packs the candidate Id, the attachment Ref and
                            ' journal event 9 as comma-separated text. SelectAttachment splits it
                            ' back on commas, so none of the three may contain a comma.
                            ContextMenuStrip1.Items(cnt).Tag = Data(1) & "," & row("Ref").ToString & ",9"
                            cnt += 1
                        Next
                        ' With one CV it is chosen at once; with several, the user picks from the
                        ' menu shown near the list's top-left corner.
                        If ContextMenuStrip1.Items.Count = 1 Then
                            ContextMenuStrip1.Items(0).PerformClick()
                        Else
                            ContextMenuStrip1.Show(ListView1, New Point(10, 10))
                        End If
                    Case Is = "2", "14", "19"  ''files or folders
                        Windows.Forms.Cursor.Current = Cursors.WaitCursor

                        ' Dragged files get JournalEvent 9, and image 1 for PDFs or 0 otherwise.
                        attachment0 = AttachmentsObj.AddAttachment(Data(1))  ''this is the full filename or folder name (each file dragged from Explorer)
                        attachment0.JournalEvent = 9
                        If IO.Path.GetExtension(Data(1)).ToLower = ".pdf" Then
                            newItem = New ListViewItem(Data(3), 1)
                        Else
                            newItem = New ListViewItem(Data(3), 0)
                        End If
                        newItem.Tag = attachment0
                        ListView1.Items.Add(newItem)
                    Case Is = "3", "8", "16", "18", "22"
                        Windows.Forms.Cursor.Current = Cursors.WaitCursor

                        ' These types get JournalEvent -1 and the plain file image whatever their
                        ' extension.
                        attachment0 = AttachmentsObj.AddAttachment(Data(1))
                        attachment0.JournalEvent = -1
                        newItem = New ListViewItem(Data(3), 0)
                        newItem.Tag = attachment0
                        ListView1.Items.Add(newItem)
                    Case Is = "20" ''PDF file
                        ' Type 20 uses AddLocalAttachment, whereas the other file types use
                        ' AddAttachment; it is shown with image 4.
                        attachment0 = AttachmentsObj.AddLocalAttachment(Data(1))
                        attachment0.JournalEvent = -1
                        newItem = New ListViewItem(Data(3), 4)
                        newItem.Tag = attachment0
                        ListView1.Items.Add(newItem)
                    Case Is = "23" ''Members CV drag
                        Windows.Forms.Cursor.Current = Cursors.WaitCursor

                        attachment0 = AttachmentsObj.AddAttachment(Data(1))
                        attachment0.JournalEvent = -1
                        newItem = New ListViewItem(Data(3), 4)
                        newItem.Tag = attachment0
                        ListView1.Items.Add(newItem)


                End Select

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Handles a CV chosen from the context menu. It unpacks the Tag built in ListView1_DragDrop,
    ''' adds the attachment by its Ref and links it to the candidate with the packed journal event,
    ''' which is 9.
    ''' </summary>
    Private Sub SelectAttachment(sender As Object, e As EventArgs)
        Dim data As String = sender.tag.ToString
        Dim parts As String() = data.Split(","c)  ''candidateId, filename, attachmentType
        Dim attachment As EmailAttachment = AttachmentsObj.AddAttachment(parts(1))
        If attachment Is Nothing Then
            MessageBox.Show("Attachment file not found or corrupted")
            Exit Sub
        End If
        attachment.CandidateId = parts(0)
        attachment.JournalEvent = CInt(parts(2))
        Dim newitem As ListViewItem = Nothing
        ' PDFs get image 1 and other files image 6; the menu item's text becomes the list label.
        If IO.Path.GetExtension(parts(1)).ToLower = ".pdf" Then
            newitem = New ListViewItem(DirectCast(sender, ToolStripMenuItem).Text, 1)
        Else
            newitem = New ListViewItem(DirectCast(sender, ToolStripMenuItem).Text, 6)
        End If

        newitem.Tag = attachment
        ListView1.Items.Add(newitem)
        For Each item As ToolStripMenuItem In ContextMenuStrip1.Items
            RemoveHandler ContextMenuStrip1.Click, AddressOf SelectAttachment
        Next
    End Sub

    ''' <summary>
    ''' Picks a file starting in Documents. Filter index 2 makes "All files" the default, and the
    ''' file is added as a local attachment, with image 1 for PDFs and 6 otherwise.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ''Add attachment
        Try

            If OpenFileDialog1 Is Nothing Then
                OpenFileDialog1 = New OpenFileDialog
            End If

            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            OpenFileDialog1.Filter = "doc files (*.doc)|*.doc|All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.Title = "Select Attachment"

            ' Any dialog result other than OK leaves the list unchanged.
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
            Else
                Dim attachment As EmailAttachment = AttachmentsObj.AddLocalAttachment(OpenFileDialog1.FileName)
                Dim Newitem As ListViewItem
                If IO.Path.GetExtension(OpenFileDialog1.FileName).ToLower = ".pdf" Then
                    Newitem = New ListViewItem(System.IO.Path.GetFileName(OpenFileDialog1.FileName), 1)
                Else
                    Newitem = New ListViewItem(System.IO.Path.GetFileName(OpenFileDialog1.FileName), 6)
                End If
                Newitem.Tag = attachment
                ListView1.Items.Add(Newitem)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' The dialog is disposed after each use, whether or not a file was added.
            OpenFileDialog1.Dispose()
        End Try
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        '' Delete attachment
        Dim attachment As EmailAttachment
        ' Deletes only the first selected attachment: its Tag supplies the EmailAttachment for
        ' AttachmentsObj.DeleteFile, and then the list item is removed.
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim newitem As ListViewItem = ListView1.SelectedItems(0)
        attachment = newitem.Tag
        AttachmentsObj.DeleteFile(attachment)
        ListView1.SelectedItems(0).Remove()

    End Sub

#End Region

#Region "Closedown code"
    ''' <summary>
    ''' Closes down whichever embedded forms exist and returns True whatever they do.
    ''' </summary>
    Public Function CloseQuery() As Boolean

        ''close down outlookform which clears attachments when closed
        If OutlookForm1 IsNot Nothing Then
            OutlookForm1.CloseDown()
        End If
        ''close down HTML form
        If HTMLContent1 IsNot Nothing Then
            RemoveHandler HTMLContent1.ImageAdded, AddressOf OnImageAdded
            HTMLContent1.CloseDown()
        End If

        Return True  '' NOT CURRENTLY USED
    End Function

#End Region

    ''' <summary>
    ''' Switches to document view. It removes any HTML content control, then shows OutlookForm1 in
    ''' the left panel, creating it on first use with the shared data, recipient and attachment
    ''' objects.
    ''' </summary>
    Private Sub ToolStripButton11_Click(sender As Object, e As EventArgs) Handles ToolStripButton11.Click
        Try
            contentView = "doc"
            ' The preview button's checked state is synced with the preview field.
            ToolStripButton6.Checked = preview
            ToolStripButton5.Enabled = True
            If HTMLContent1 IsNot Nothing Then
                If SplitContainer1.Panel1.Controls.Contains(HTMLContent1) Then
                    SplitContainer1.Panel1.Controls.Remove(HTMLContent1)
                End If
            End If
            ' If the form is already embedded, it is only brought forward, so it is never added to
            ' the panel twice.
            If SplitContainer1.Panel1.Controls.Contains(OutlookForm1) Then
                OutlookForm1.BringToFront()
                SenderObj = OutlookForm1
                Exit Sub
            End If
            If OutlookForm1 Is Nothing Then
                OutlookForm1 = New OutlookForm(Datasource, RecipObj1, AttachmentsObj)

            End If
            With OutlookForm1
                ' A Form must have TopLevel False before another control can hold it; docking then
                ' fills the panel.
                .TopLevel = False
                .Location = New Point(0, 0)
                .Dock = DockStyle.Fill
                .FormBorderStyle = FormBorderStyle.None
                .Visible = True
                .Show()

            End With

            SplitContainer1.Panel1.Controls.Add(OutlookForm1)
            ' From here on, template, salutation and new-template calls go to the Outlook form.
            SenderObj = OutlookForm1


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub ToolStripButton12_Click(sender As Object, e As EventArgs) Handles ToolStripButton12.Click

    End Sub


End Class
