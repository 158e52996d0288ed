' Shows and edits one contact's compliance checklist on a form tab. On load it queries the
' contact's Compliance record and imports it into the shared data set, or adds a blank row keyed
' on the contact. It then binds 25 check boxes and a notes box to that row. A photo is shown from
' the first matching attachment. Two buttons copy a private or a public Word template to a temp
' file and pass it to CreateSummary. Button3 emails the recorded Word file only when the public
' one was chosen last and a path has been recorded.
Imports RSDatasave2
Imports DevExpress.RichEdit.Export
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Public Class ComplianceTab

    ''' <summary>
    ''' Business component of the active document; it supplies the data set, the active contact and
    ''' the temp-file delete list, and CloseDown sets it to Nothing.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Set True only by Button4 and reset by Button2; Button3 refuses to email while it is False.
    ''' </summary>
    Private fileIsPublic As Boolean = False
    ''' <summary>
    ''' Path of the Word file to attach when emailing; Button3 refuses while it is empty.
    ''' </summary>
    Private currentWordFile As String = ""
    Private winword As Microsoft.Office.Interop.Word.Application
    ''' <summary>
    ''' {0} takes the active contact with single quotes doubled, so a value O'Neil becomes 'O''Neil'
    ''' inside the literal.
    ''' </summary>
    Private sqlCommand As String = "Select * From Compliance where ContactId = '{0}'"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        ' Taken once at construction; the load handler, the photo lookup and the certificate
        ' lookups all read tables from this same instance.
        dsData = Datasource.GetDataSet()
        Datasource.RegisterForClose(Me)
    End Sub

    Private Sub ComplianceTab_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Without a Compliance table nothing below can bind, so three buttons are disabled and
            ' loading stops before the photo is loaded.
            If dsData.Tables.Contains("Compliance") = False Then
                MessageBox.Show("Your database does not support the Compliance function")
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Exit Sub
            End If

            ' Non-admin users get all five group boxes disabled, so their child controls cannot be
            ' changed.
            If Not RSObjectModel.Application.Settings.IsDBAdmin Then
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                GroupBox3.Enabled = False
                GroupBox4.Enabled = False
                GroupBox5.Enabled = False
            End If

            BindingSource1.DataSource = dsData
            BindingSource1.DataMember = "Compliance"
            Datasource.EditStart(Me)
            Cursor.Current = Cursors.WaitCursor
            ' The active contact is formatted to text and its quotes are escaped before being
            ' placed in the query.
            Dim result As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlCommand, String.Format("{0}", Datasource.ActiveContact).Replace("'", "''")))
            ' Only the first matching row is used, and ImportRow copies its values and row state
            ' into the local table. With no match a new row is added whose column 0 holds the
            ' contact, so the first column must be the contact key.
            If result.Rows.Count > 0 Then
                dsData.Tables("Compliance").ImportRow(result.Rows(0))
            Else
                Dim newRow As DataRow = dsData.Tables("Compliance").NewRow
                newRow(0) = Datasource.ActiveContact
                newRow.EndEdit()
                dsData.Tables("Compliance").Rows.Add(newRow)
            End If
            result.Dispose()

            ' Runs after the row exists so the binding source has a current record to show.
            Bindings()

            InsertPhoto()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' In Finally so the wait cursor also clears after an error.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Commits pending binding edits before dropping references, then frees the photo image and the
    ''' picture box before closing the form.
    ''' </summary>
    Public Sub CloseDown()
        BindingSource1.EndEdit()
        Datasource = Nothing
        If winword IsNot Nothing Then
            winword = Nothing
        End If

        If PictureBox1.Image IsNot Nothing Then
            PictureBox1.Image.Dispose()
        End If

        PictureBox1.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Binds each check box to a column of the current Compliance row. Every check binding gets
    ''' CBFormat, so a null column shows as unchecked.
    ''' </summary>
    Private Sub Bindings()
        Dim b1 As New Binding("Checked", BindingSource1, "ReceivedPhotos")
        AddHandler b1.Format, AddressOf CBFormat
        CheckBox1.DataBindings.Add(b1)
        Dim b2 As New Binding("Checked", BindingSource1, "ReceivedPassport")
        AddHandler b2.Format, AddressOf CBFormat
        CheckBox2.DataBindings.Add(b2)
        Dim c1 As New Binding("Checked", BindingSource1, "ReceivedIDProof2")
        AddHandler c1.Format, AddressOf CBFormat
        CheckBox3.DataBindings.Add(c1)
        Dim c2 As New Binding("Checked", BindingSource1, "ReceivedNameChangeProof")
        AddHandler c2.Format, AddressOf CBFormat
        CheckBox4.DataBindings.Add(c2)
        Dim c3 As New Binding("Checked", BindingSource1, "ReceivedAddressProof1")
        AddHandler c3.Format, AddressOf CBFormat
        CheckBox5.DataBindings.Add(c3)
        Dim c4 As New Binding("Checked", BindingSource1, "ReceivedAddressProof2")
        AddHandler c4.Format, AddressOf CBFormat
        CheckBox6.DataBindings.Add(c4)
        Dim c5 As New Binding("Checked", BindingSource1, "ReceivedBankDetails")
        AddHandler c5.Format, AddressOf CBFormat
        CheckBox7.DataBindings.Add(c5)
        Dim c6 As New Binding("Checked", BindingSource1, "HasMedicalIssues")
        AddHandler c6.Format, AddressOf CBFormat
        CheckBox8.DataBindings.Add(c6)
        Dim d1 As New Binding("Checked", BindingSource1, "CRBCompleted")
        AddHandler d1.Format, AddressOf CBFormat
        CheckBox9.DataBindings.Add(d1)
        Dim d2 As New Binding("Checked", BindingSource1, "L99Issued")
        AddHandler d2.Format, AddressOf CBFormat
        CheckBox10.DataBindings.Add(d2)
        Dim d3 As New Binding("Checked", BindingSource1, "ReceivedRef1")
        AddHandler d3.Format, AddressOf CBFormat
        CheckBox11.DataBindings.Add(d3)
        Dim d4 As New Binding("Checked", BindingSource1, "Ref1Verified")
        AddHandler d4.Format, AddressOf CBFormat
        CheckBox12.DataBindings.Add(d4)

        Dim gtc1 As New Binding("Checked", BindingSource1, "GTCAppliedFor")
        AddHandler gtc1.Format, AddressOf CBFormat
        CheckBox21.DataBindings.Add(gtc1)
        Dim gtc As New Binding("Checked", BindingSource1, "HasGTCRegistration")
        AddHandler gtc.Format, AddressOf CBFormat
        CheckBox24.DataBindings.Add(gtc)
        Dim gtc2 As New Binding("Checked", BindingSource1, "ReceivedRef2")
        AddHandler gtc2.Format, AddressOf CBFormat
        CheckBox22.DataBindings.Add(gtc2)
        Dim gtc3 As New Binding("Checked", BindingSource1, "Ref2Verified")
        AddHandler gtc3.Format, AddressOf CBFormat
        CheckBox23.DataBindings.Add(gtc3)
        Dim e1 As New Binding("Checked", BindingSource1, "ReceivedCV")
        AddHandler e1.Format, AddressOf CBFormat
        CheckBox13.DataBindings.Add(e1)
        Dim e2 As New Binding("Checked", BindingSource1, "VerifiedQualifications")
        AddHandler e2.Format, AddressOf CBFormat
        CheckBox14.DataBindings.Add(e2)
        Dim e3 As New Binding("Checked", BindingSource1, "PermissionToDisclose")
        AddHandler e3.Format, AddressOf CBFormat
        CheckBox15.DataBindings.Add(e3)
        Dim e4 As New Binding("Checked", BindingSource1, "RegPackCompleted")
        AddHandler e4.Format, AddressOf CBFormat
        CheckBox16.DataBindings.Add(e4)
        Dim e5 As New Binding("Checked", BindingSource1, "TermsAgreed")
        AddHandler e5.Format, AddressOf CBFormat
        CheckBox17.DataBindings.Add(e5)
        Dim f1 As New Binding("Checked", BindingSource1, "HasVisa")
        AddHandler f1.Format, AddressOf CBFormat
        CheckBox18.DataBindings.Add(f1)
        Dim f2 As New Binding("Checked", BindingSource1, "ForeignPoliceChecked")
        AddHandler f2.Format, AddressOf CBFormat
        CheckBox19.DataBindings.Add(f2)
        Dim f3 As New Binding("Checked", BindingSource1, "HasUKNaricLetter")
        AddHandler f3.Format, AddressOf CBFormat
        CheckBox20.DataBindings.Add(f3)
        Dim f4 As New Binding("Checked", BindingSource1, "IsForeigner")
        AddHandler f4.Format, AddressOf CBFormat
        CheckBox25.DataBindings.Add(f4)

        ' Notes uses a plain binding with no null handling.
        TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Notes"))
    End Sub

    ''' <summary>
    ''' Only replaces a null or missing value with False; a stored True or False passes through
    ''' unchanged.
    ''' </summary>
    Private Sub CBFormat(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If e.Value Is DBNull.Value Or e.Value Is Nothing Then
            e.Value = False
        End If
    End Sub

    ''' <summary>
    ''' Lets callers commit pending edits from the bound controls into the data row.
    ''' </summary>
    Public Sub EndEdit()
        BindingSource1.EndEdit()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Both checks must pass: the public summary must have been chosen last and a Word file
        ' path recorded.
        If fileIsPublic = False Then
            MessageBox.Show("Please create a summary for EMailing")
            Exit Sub
        End If

        If String.IsNullOrEmpty(currentWordFile) Then
            MessageBox.Show("Please click the 'Create Summary for EMail' button to create an EMail attachment")
            Exit Sub
        End If

        ' Opens the emailer form with the same business component and attaches the recorded file.
        Dim emailer As Emailer2 = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource), Emailer2)
        emailer.AddLocalAttachment(currentWordFile)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        InsertPhoto()
    End Sub

    ''' <summary>
    ''' Copies the Ref of the first Attachments row with AttachmentType 45 to a temp file, queues
    ''' that file for deletion, then loads it by path. With no match the image is cleared. If the
    ''' copy returns Nothing, the previous image stays.
    ''' </summary>
    Private Sub InsertPhoto()
        Dim rows() As DataRow = dsData.Tables("Attachments").Select("AttachmentType = 45")
        If rows.Length > 0 Then
            Dim file = RRdata.FileServer.ToTempFile(rows(0)("Ref").ToString)
            If file IsNot Nothing Then
                Datasource.AddToDeleteList(file)
                PictureBox1.ImageLocation = file
            End If
        Else
            PictureBox1.Image = Nothing
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        fileIsPublic = False
        ' fileIsPublic is cleared first, so even a missing template blocks emailing. A Nothing
        ' result stops before any summary is made.
        Dim file As String = RRdata.FileServer.ToTempFile("Templates\Letters\Compliance_Summary_Private.docx")
        If file Is Nothing Then
            MessageBox.Show("Word template file not found")
            Exit Sub
        End If
        Datasource.AddToDeleteList(file)
        CreateSummary(file)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Same flow as Button2 but with the public template; this is the only place the email flag
        ' becomes True.
        fileIsPublic = True
        Dim file As String = RRdata.FileServer.ToTempFile("Templates\Letters\Compliance_Summary_Public.docx")
        If file Is Nothing Then
            MessageBox.Show("Word template file not found")
            Exit Sub
        End If
        Datasource.AddToDeleteList(file)
        CreateSummary(file)
    End Sub

    ''' <summary>
    ''' Two-step lookup: find the CRB entry in the Certificates custom table, then the contact's
    ''' Certifications row whose CertificateId equals that entry's first column. Date.MinValue means
    ''' no entry, no row, or no issue date.
    ''' </summary>
    Private Function GetCRBIssueDate() As DateTime
        Dim result As DataRow() = RSObjectModel.Application.CustomTables.Tables("Certificates").Select("Certificate = 'CRB'")
        If result.Length = 0 Then
            Return Date.MinValue
        End If

        ' Only the first match of each lookup is used.
        Dim rows As DataRow() = dsData.Tables("Certifications").Select(String.Format("CertificateId = '{0}'", result(0)(0)))
        If rows.Length = 0 Then
            Return Date.MinValue
        End If

        If rows(0).IsNull("IssueDate") Then
            Return Date.MinValue
        Else
            Return CDate(rows(0)("IssueDate"))
        End If
    End Function

    ''' <summary>
    ''' Same lookup as GetCRBIssueDate but returns the IssuerReference text. Nothing means no CRB
    ''' entry or no certification row, while a null reference gives an empty string.
    ''' </summary>
    Private Function GetCRBNumber() As String
        Dim result As DataRow() = RSObjectModel.Application.CustomTables.Tables("Certificates").Select("Certificate = 'CRB'")
        If result.Length = 0 Then
            Return Nothing
        End If

        Dim rows As DataRow() = dsData.Tables("Certifications").Select(String.Format("CertificateId = '{0}'", result(0)(0)))
        If rows.Length = 0 Then
            Return Nothing
        End If

        Return rows(0)("IssuerReference").ToString
    End Function

    ''' <summary>
    ''' Same two-step pattern for the L99 certificate, returning Date.MinValue when any step finds
    ''' nothing.
    ''' </summary>
    Private Function L99IssueDate() As DateTime
        Dim result As DataRow() = RSObjectModel.Application.CustomTables.Tables("Certificates").Select("Certificate = 'L99'")
        If result.Length = 0 Then
            Return Date.MinValue
        End If

        Dim rows As DataRow() = dsData.Tables("Certifications").Select(String.Format("CertificateId = '{0}'", result(0)(0)))
        If rows.Length = 0 Then
            Return Date.MinValue
        End If

        If rows(0).IsNull("IssueDate") Then
            Return Date.MinValue
        Else
            Return CDate(rows(0)("IssueDate"))
        End If
    End Function

    ''' <summary>
    ''' GTC counterpart of GetCRBNumber, with the same Nothing and empty-string results.
    ''' </summary>
    Private Function GTCNumber() As String
        Dim result As DataRow() = RSObjectModel.Application.CustomTables.Tables("Certificates").Select("Certificate = 'GTC'")
        If result.Length = 0 Then
            Return Nothing
        End If

        Dim rows As DataRow() = dsData.Tables("Certifications").Select(String.Format("CertificateId = '{0}'", result(0)(0)))
        If rows.Length = 0 Then
            Return Nothing
        End If

        Return rows(0)("IssuerReference").ToString
    End Function

    ''' <summary>
    ''' Shared handler for both radio buttons: RadioButton1 shows the photo at actual size, and
    ''' RadioButton3 scales it to fit while keeping proportions. The event from the button being
    ''' unchecked changes nothing.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton3.CheckedChanged
        If RadioButton1.Checked Then
            PictureBox1.SizeMode = PictureBoxSizeMode.Normal
        End If
        If RadioButton3.Checked Then
            PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        End If
    End Sub
End Class
