' Shows one contact record in a window hosted by the wider RSObjectModel application. The
' constructor registers the form with the application factory, takes the active document's data
' object and wraps it in a DataModel. On load, the form fetches the contact by id and adapts the
' menu and header to the contact's Descriptor. It then embeds the personal panel and shows the log
' and notes pair. Each accordion click first has Model load the data it needs, then reuses or
' creates a child form in one split panel, found by its control Name, and brings it to the front.
' Three exit paths release the data object: CloseQuery saves first, while type change and delete
' also tell the application to remove the item.
Imports DevExpress.XtraBars.Navigation

Public Class Form1
    ''' <summary>
    ''' Held as Object, so every member call on it is resolved at run time, and a missing member
    ''' only fails when that line runs.
    ''' </summary>
    Private Datasource As Object
    Private dsData As DataSet
    Private Model As DataModel
    Private Contact As Object
    ''' <summary>
    ''' The child-form fields are only written when a new form is created; later clicks find the
    ''' existing form by control Name in the panels, not through these fields.
    ''' </summary>
    Private LogForm As Object = Nothing
    Private NotesForm As Object = Nothing
    Private Skills As Object = Nothing
    Private CVSummary As Object = Nothing
    Private GDPRForm As Object = Nothing
    Private Profiles As Object = Nothing
    Private InterviewsForm As Object = Nothing
    Private LongListForm As Object = Nothing
    Private PDFCVForm As Object = Nothing
    Private C2AttachmentForm As Object = Nothing
    ''' <summary>
    ''' The id passed to the constructor, used to fetch the contact and handed to every child form.
    ''' </summary>
    Private contactId As String
    Sub New(Id As String)
        InitializeComponent()
        ' The form registers itself with the factory before reading the data object, and DataModel
        ' is built on the same Datasource, so both share one dataset.
        RSObjectModel.Application.Factory.Contact2020Form = Me
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataset
        Datasource.NewItem = False
        contactId = Id
        Model = New DataModel(Datasource)
    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AccordionControl1.Appearance.AccordionControl.BackColor = System.Drawing.Color.FromArgb(0, 55, 98)
        AccordionControl1.OptionsMinimizing.State = AccordionControlState.Normal
        Try
            '---Get the data---
            Contact = Model.GetContactData(contactId)
            ' When no contact matches the id, loading stops before ActiveContact is set and no
            ' panels are embedded.
            If Contact Is Nothing Then
                '---message no contact found---
                MessageBox.Show("Contact not found")
                Exit Sub
            End If
            Datasource.ActiveContact = contactId
            ' Descriptor 1 hides four menu elements; the Select below labels 0, 1 and 2 and leaves
            ' the label unchanged for any other value.
            If CInt(Contact.Descriptor) = 1 Then
                'no longlisted details and cvs for client
                AccordionControlElement7.Visible = False
                AccordionControlElement6.Visible = False
                AccordionControlElement11.Visible = False
                AccordionControlElement4.Visible = False
            End If
            SetPersonalPanel(RSObjectModel.Application.Factory.Contact3PersonalPanel(Contact, Datasource))
            Select Case Contact.Descriptor
                Case 0
                    LabelControl1.Text = "Applicant"
                    LabelControl1.ImageOptions.Image = My.Resources.contact_32x32
                Case 1
                    LabelControl1.Text = "Client"
                    LabelControl1.ImageOptions.Image = My.Resources.client30_transp
                Case 2
                    LabelControl1.Text = "Candidate"
                    LabelControl1.ImageOptions.Image = My.Resources.candidate30_transp
            End Select
            ' Gives the top panel three quarters of the height; the Double result is converted to
            ' Integer, so a height of 402 gives 301.5, which rounds to 302.
            SplitContainerControl1.SplitterPosition = SplitContainerControl1.Height * 3 / 4
            '---Load initial panel---
            AccordionControlElement2_Click(Me, Nothing)
            AccordionControl1.Select()
            Model.GetAttachments()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Turns a form into a child control: TopLevel must be False before Windows Forms accepts it in
    ''' a Controls collection, and docking fills SidePanel3.
    ''' </summary>
    Public Sub SetPersonalPanel(form)
        With form
            .TopLevel = False
            .Location = New System.Drawing.Point(0, 0)
            .Dock = DockStyle.Fill
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Show()
        End With
        SidePanel3.Controls.Add(form)
    End Sub
    Private Sub SetPanel(pn As Integer, form As Object, header As String)

        With form
            .TopLevel = False
            .Location = New System.Drawing.Point(0, 0)
            .Dock = DockStyle.Fill
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Show()
        End With
        ' pn 0 targets the upper panel and 1 the lower; any other value shows the form without
        ' adding it to either panel.
        Select Case pn
            Case 0
                SplitContainerControl1.Panel1.Controls.Add(form)
            Case 1
                SplitContainerControl1.Panel2.Controls.Add(form)
        End Select
    End Sub
    ''' <summary>
    ''' Compares names exactly and case-sensitively, and brings the first match to the front.
    ''' </summary>
    Private Function LookForForm(cont As DevExpress.XtraEditors.SidePanel, formName As String) As Boolean

        For Each contl As Control In cont.Controls

            If String.Equals(contl.Name, formName) Then
                contl.BringToFront()
                Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' Returns the zero-based position of the first child whose Name matches exactly, or -1.
    ''' Callers look the index up again after adding a form, because BringToFront reorders the
    ''' collection and a stored index would go stale.
    ''' </summary>
    Private Function FindFormIndex(cont As Object, formName As String) As Integer
        Dim i As Integer = 0
        For Each contl As Control In cont.Controls
            If String.Equals(contl.Name, formName) Then
                Return i
            End If
            i = i + 1
        Next
        Return -1
    End Function
    Private Sub AccordionControlElement1_Click(sender As Object, e As EventArgs) Handles AccordionControlElement1.Click

    End Sub
    Private Sub AccordionControlElement2_Click(sender As Object, e As EventArgs) Handles AccordionControlElement2.Click
        Model.GetLogData()
        Try
            ' Create-if-absent relies on the factory's form carrying the Name "LogPanel"; under
            ' any other Name, each click would create and add another form.
            If FindFormIndex(SplitContainerControl1.Panel1, "LogPanel") = -1 Then
                LogForm = RSObjectModel.Application.Factory.GetLogPanel(0)
                LogForm.OnContact(contactId)
                SetPanel(0, LogForm, "Logs")
            End If
            Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel1, "LogPanel")
            If i >= 0 Then
                SplitContainerControl1.Panel1.Controls(i).BringToFront()
            End If
            If FindFormIndex(SplitContainerControl1.Panel2, "ContactNotes") = -1 Then
                NotesForm = RSObjectModel.Application.Factory.GetContactNotes("Contacts")
                NotesForm.OpenContact(contactId)
                SetPanel(1, NotesForm, "Notes")
            End If
            i = FindFormIndex(SplitContainerControl1.Panel2, "ContactNotes")
            If i >= 0 Then
                SplitContainerControl1.Panel2.Controls(i).BringToFront()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub AccordionControlElement4_Click(sender As Object, e As EventArgs) Handles AccordionControlElement4.Click
        Try
            Model.GetAttachments()
            ' Descriptor 0 and above shows Skills here, while the PDF-CV handler uses > 0. For an
            ' applicant (0), this element shows Skills and the PDF-CV element shows Attachments.
            If CInt(Contact.Descriptor) >= 0 Then
                ShowSkills()
            Else
                ShowAttachments()
            End If
            If FindFormIndex(SplitContainerControl1.Panel1, "C2Summary") = -1 Then
                CVSummary = RSObjectModel.Application.Factory.GetCVSummary(contactId)
                CVSummary.OpenContact(contactId)
                SetPanel(0, CVSummary, "CV")
            End If
            Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel1, "C2Summary")
            If i >= 0 Then
                SplitContainerControl1.Panel1.Controls(i).BringToFront()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Skill data is reloaded on every call, even when the Skills form already exists and is only
    ''' brought forward.
    ''' </summary>
    Private Sub ShowSkills()
        Model.GetSkillInstances()
        If FindFormIndex(SplitContainerControl1.Panel2, "Skills") = -1 Then
            Skills = RSObjectModel.Application.Factory.GetSkills()
            Skills.OnOpenObject(contactId)
            SetPanel(1, Skills, "Skills")
        End If
        Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel2, "Skills")
        If i >= 0 Then
            SplitContainerControl1.Panel2.Controls(i).BringToFront()
        End If

    End Sub
    Private Sub AccordionControlElement5_Click(sender As Object, e As EventArgs) Handles AccordionControlElement5.Click
        Model.GetInterviews()
        If FindFormIndex(SplitContainerControl1.Panel1, "InterviewsTab") = -1 Then
            InterviewsForm = RSObjectModel.Application.Factory.GetInterviews()
            SetPanel(0, InterviewsForm, "Interviews")
        End If
        Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel1, "InterviewsTab")
        If i >= 0 Then
            SplitContainerControl1.Panel1.Controls(i).BringToFront()
        End If
    End Sub

    Private Sub AccordionControlElement6_Click(sender As Object, e As EventArgs) Handles AccordionControlElement6.Click
        If FindFormIndex(SplitContainerControl1.Panel1, "ProfilesTab") = -1 Then
            Profiles = RSObjectModel.Application.Factory.GetProfiles()
            SetPanel(0, Profiles, "Compliance")
        End If
        Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel1, "ProfilesTab")
        If i >= 0 Then
            SplitContainerControl1.Panel1.Controls(i).BringToFront()
        End If
    End Sub

    Private Sub AccordionControlElement7_Click(sender As Object, e As EventArgs) Handles AccordionControlElement7.Click
        If FindFormIndex(SplitContainerControl1.Panel1, "CandidateVacancies") = -1 Then
            LongListForm = RSObjectModel.Application.Factory.GetLongListForm()
            LongListForm.OnOpenContact(contactId)
            SetPanel(0, LongListForm, "LongList")
        End If
        Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel1, "CandidateVacancies")
        If i >= 0 Then
            SplitContainerControl1.Panel1.Controls(i).BringToFront()
        End If
    End Sub

    Private Sub AccordionControlElement8_Click(sender As Object, e As EventArgs) Handles AccordionControlElement8.Click
        If FindFormIndex(SplitContainerControl1.Panel1, "GDPRTab") = -1 Then
            GDPRForm = RSObjectModel.Application.Factory.GetGDPRform()
            GDPRForm.OnOpenContact(contactId)
            SetPanel(0, GDPRForm, "GDPR")
        End If
        Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel1, "GDPRTab")
        If i >= 0 Then
            SplitContainerControl1.Panel1.Controls(i).BringToFront()
        End If
    End Sub
    Private Sub AccordionControlElement3_Click(sender As Object, e As EventArgs) Handles AccordionControlElement3.Click
        Dim form As Object
        ' A fresh dialog is built for each click and disposed once ShowDialog returns, so nothing
        ' is kept between clicks.
        form = RSObjectModel.Application.Factory.GetContactMore(contactId)
        form.ShowDialog()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Edits are ended before saving so pending cell edits are included; cleanup then runs before
    ''' CloseDown. If any step throws, the exception reaches the caller and CloseDown is skipped;
    ''' otherwise the result is True.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Datasource.EndEdits()
        Datasource.SaveChanges()
        Datasource.DeleteTempFiles()
        Datasource.CloseObjects()
        CloseDown()
        Return True
    End Function
    ''' <summary>
    ''' ActiveObject is cleared before Datasource is disposed. Afterwards both Datasource and dsData
    ''' are Nothing, so no handler may use them once this has run.
    ''' </summary>
    Private Sub CloseDown()
        dsData.Dispose()
        dsData = Nothing
        Datasource.ActiveObject = Nothing
        Datasource.Dispose()
        Datasource = Nothing
        Me.Close()

    End Sub

    Private Sub AccordionControlElement11_Click(sender As Object, e As EventArgs) Handles AccordionControlElement11.Click
        Model.GetAttachments()
        If CInt(Contact.Descriptor) > 0 Then
            ShowSkills()
        Else
            ShowAttachments()
        End If
        If FindFormIndex(SplitContainerControl1.Panel1, "PDFCV") = -1 Then
            PDFCVForm = RSObjectModel.Application.Factory.GetPDFCVForm()
            PDFCVForm.OpenContact(contactId)
            SetPanel(0, PDFCVForm, "PDF-CV")
        End If
        Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel1, "PDFCV")
        If i >= 0 Then
            SplitContainerControl1.Panel1.Controls(i).BringToFront()
        End If
    End Sub

    Private Sub AccordionControlElement12_Click(sender As Object, e As EventArgs) Handles AccordionControlElement12.Click
        ShowAttachments()
    End Sub
    Private Sub ShowAttachments()
        Model.GetAttachments()
        If FindFormIndex(SplitContainerControl1.Panel2, "C3Attachment") = -1 Then
            C2AttachmentForm = RSObjectModel.Application.Factory.GetAttachments(Datasource)
            C2AttachmentForm.OnOpenContact(contactId)
            SetPanel(1, C2AttachmentForm, "Attachments")
        End If
        Dim i As Integer = FindFormIndex(SplitContainerControl1.Panel2, "C3Attachment")
        If i >= 0 Then
            SplitContainerControl1.Panel2.Controls(i).BringToFront()
        End If
    End Sub

    Private Sub AccordionControlElement13_Click(sender As Object, e As EventArgs) Handles AccordionControlElement13.Click
        ' The type changes only when it differs from the current one. For a Client (1), choosing
        ' Candidate calls ChangeType(2, "Candidate") and closes the tab.
        If CInt(Contact.Descriptor) <> 2 Then
            Model.ChangeType(2, "Candidate")
            CloseTab()
        End If
    End Sub

    Private Sub AccordionControlElement14_Click(sender As Object, e As EventArgs) Handles AccordionControlElement14.Click
        If CInt(Contact.Descriptor) <> 1 Then
            Model.ChangeType(1, "Client")
            CloseTab()
        End If
    End Sub
    Private Sub CloseTab()
        ' The item args are built from Contact before Datasource is released, since the
        ' application is told to remove the item only after Close.
        Dim Itm As New RSObjectModel.RSItemArgs(Contact.DisplayName.ToString, "Contact", Contact.ContactId.ToString, Contact.Descriptor)
        ' Unlike CloseDown, this path neither saves nor disposes dsData.
        Datasource.ActiveObject = Nothing
        Datasource.Dispose()
        Datasource = Nothing
        Me.Close()

        RSObjectModel.Application.Delete(Me, Itm)
        MyBase.Dispose()

    End Sub

    Private Sub AccordionControlElement10_Click(sender As Object, e As EventArgs) Handles AccordionControlElement10.Click
        If Not CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("AllowDelete") Then
            '---message restricted---
            MessageBox.Show("You do not have permission to delete this item")
            Exit Sub
        End If
        ' Button2 makes No the default, so pressing Enter does not delete. Choosing No falls
        ' through and does nothing.
        Dim result As Integer = MessageBox.Show("Are you sure you want to delete this applicant ?", "Delete Applicant", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If result = vbNo Then
        ElseIf result = vbYes Then
            ' The journal entry and the log are written first, while the contact and Datasource
            ' are still available.
            Datasource.InsertJournalEntry(17, Contact.ContactId.ToString, Contact.DisplayName.ToString, Contact.Company.ToString)
            Datasource.CreateLog(0, Contact.contactid, "Deleted", "", 1, DateTime.Now, "")
            'Move to Deleted folder
            RSObjectModel.Application.DataService.DataFiles.SaveDataSet("Deleted\" + Contact.DisplayName.ToString.Replace("\", "").Replace("/", "") + ".xml", dsData)
            ' Captured before DeleteContact runs, so the args still carry the contact's name, id
            ' and descriptor.
            Dim Itm As New RSObjectModel.RSItemArgs(Contact.DisplayName.ToString, "Contact", Contact.ContactId.ToString, Contact.Descriptor)
            Datasource.DeleteContact(Contact.ContactId.ToString)
            dsData.Dispose()
            dsData = Nothing
            Datasource.ActiveObject = Nothing
            Datasource.Dispose()
            Datasource = Nothing
            Me.Close()

            RSObjectModel.Application.Delete(Me, Itm)
            MyBase.Dispose()
        End If
    End Sub

    Private Sub AccordionControlElement15_Click(sender As Object, e As EventArgs) Handles AccordionControlElement15.Click
        Try
            ' The wait cursor is reset in Finally, so a failed save still restores the default
            ' cursor after the error is shown.
            Cursor.Current = Cursors.WaitCursor
            Datasource.Save()
            MessageBox.Show("Contact record saved")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
