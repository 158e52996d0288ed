' Lists Word letter templates from a data service and mail-merges the chosen one for a single
' contact. The constructor takes the contact id and the active document's data object, and it
' picks the background brush. Load fills the template list and the dataset. A double-click or
' Button1 copies the template to a temp file and opens it in a new visible Word instance. The same
' handler then replaces each merge field with contact, candidate, bank or company data, optionally
' logs the letter, and closes the form, leaving Word open for the user.
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Public Class Mailer
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Template names returned for "Letters"; Nothing here means the data service base path could
    ''' not be used.
    ''' </summary>
    Dim alTemplateList As ArrayList
    Dim DataSource As BusinessComponent
    Dim dsData As DataSet

    Dim sContactId As String
    Dim sTemplateFile As String

    ''' <summary>
    ''' Set only by Style, so it stays Nothing when UIStyle is empty and OnPaintBackground then uses
    ''' the default painting.
    ''' </summary>
    Dim fillBrush As System.Drawing.Drawing2D.LinearGradientBrush

    Public Sub New(ByVal Id As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so that Me.ClientRectangle already has the designer size
        ' the gradient is built on.
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If

        'Add any initialization after the InitializeComponent() call
        sContactId = Id
        ' The data object is captured once at construction; its dataset is read later, in Load.
        DataSource = RSObjectModel.Application.ActiveDocument.DataObject
    End Sub

    Private Sub Mailer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            alTemplateList = RRdata.DataFiles.GetTemplatesList("Letters")
            ' Closing here returns before dsData is loaded, so the list stays empty.
            If (alTemplateList Is Nothing) Then 'Then there is some problem with data service base path
                MessageBox.Show("Data Service not available")
                Me.Close()
                Exit Sub
            End If

            dsData = DataSource.GetDataSet

            TextBox1.Text = sContactId

            ' Only entries ending in "doc", in any case, are offered; "Offer.DOC" is listed, but
            ' "Offer.docx" and "Notes.txt" are not.
            For Each TemplateFile As String In alTemplateList
                If (TemplateFile.ToLower.EndsWith("doc")) Then
                    ListBox1.Items.Add(TemplateFile)
                End If
            Next

        Catch ex As Exception
            ' Any failure while loading shows the message and closes the form.
            MessageBox.Show(ex.Message)
            Close()
        End Try

    End Sub

    Private Sub Style(ByVal Style As String)
        ' The test is case-sensitive: a style beginning with "O" gets a light blue gradient, and
        ' anything else gets a grey control-colour gradient.
        If Style.StartsWith("O") Then
            fillBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                    Color.FromArgb(184, 205, 245), _
                    SystemColors.ControlLightLight, Drawing.Drawing2D.LinearGradientMode.Vertical)
        Else
            fillBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                    SystemColors.Control, SystemColors.ControlLight, Drawing.Drawing2D.LinearGradientMode.Vertical)
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Try
            Dim ObjectToReplace As String
            Dim iSelectedIndex As Integer = ListBox1.SelectedIndex
            ' SelectedIndex is -1 with no selection, so Button1 pressed without a choice does
            ' nothing.
            If (iSelectedIndex < 0) Then Exit Sub

            sTemplateFile = ListBox1.Items(iSelectedIndex)

            ' Only sTemplateFile, used later in the log text, gets ".doc"; the fetch below still
            ' uses the list entry unchanged.
            If (Path.GetExtension(sTemplateFile) = "") Then
                sTemplateFile &= ".doc"
            End If
            Dim TempFilePath As String = RRdata.FileServer.ToTempFile("Templates\Letters\" + ListBox1.Items(iSelectedIndex))
            ' A failed copy stops here, before Word is started.
            If TempFilePath Is Nothing Then Exit Sub

            DataSource.AddToDeleteList(TempFilePath)

            '  Open Word
            Dim Wd As Word.Application
            Dim Dd As Word.Document

            ' Late-bound CreateObject starts a separate Word instance each time a letter is made.
            Wd = CreateObject("Word.Application")
            Dim objDocs As Documents = Wd.Documents

            Try
                Dd = objDocs.Open(TempFilePath)
                Dd.Select()
            Catch
                ' If the template cannot be opened, this hidden instance is quit so it does not
                ' linger, and the error goes on to the outer handlers.
                CType(Wd, Word._Application).Quit()
                Throw
            End Try
            Wd.Visible = True

            Dim row As DataRow
            ' Tries the cached contacts table by primary key first, then asks the data object to
            ' look the contact up.
            row = DataSource.ContactsTable.Rows.Find(sContactId)
            If (row Is Nothing) Then
                row = DataSource.FindContact(sContactId)
            End If

            Dim BankDetailRow As DataRow = Nothing 'Bank Data for contacts and companies
            Dim CompanyDetailRow As DataRow = Nothing 'Company Data
            Dim CompanyAccountsRow As DataRow = Nothing 'Company Accounts contact
            Dim ContactAccountsRow As DataRow = Nothing 'Candidate data

            ' The second column decides the record kind. For any value other than 1 or 2, all four
            ' related rows stay Nothing, so their fields are deleted.
            Select Case row(1)
                Case 1 'contact
                    ' Follows a chain from contact to company to the company's accounts contact.
                    ' An empty id or a missing row at any step leaves the later rows Nothing.
                    Dim CompanyId As String = row("CompanyId").ToString
                    If (CompanyId <> "") Then
                        CompanyDetailRow = DataSource.FindCompany(CompanyId)
                        If (Not CompanyDetailRow Is Nothing) Then
                            Dim AccountsId As String = CompanyDetailRow("AccountsId").ToString
                            If (AccountsId <> "") Then
                                CompanyAccountsRow = DataSource.FindContact(AccountsId)
                            End If
                        End If
                    End If

                Case 2 'candidate
                    ' The Candidates row is keyed by the same id, while BankDetails is keyed by
                    ' the value in the contact row's first column.
                    ContactAccountsRow = dsData.Tables("Candidates").Rows.Find(sContactId)
                    BankDetailRow = dsData.Tables("BankDetails").Rows.Find(row(0))

            End Select

            ' With no fields, the handler returns leaving Word open, the form open and nothing
            ' logged.
            If (Dd.Fields.Count = 0) Then Exit Sub

            ' The fields are listed first, since typing over a field removes it from Dd.Fields.
            For Each oField As Field In Dd.Fields.Cast(Of Field).ToList()

                ' Each field is selected so its result text can be read through Wd.Selection. Any
                ' selection other than a normal one, such as an insertion point, is skipped.
                oField.Select()
                Dim Selection As Selection = Wd.Selection
                If (Selection.Type = WdSelectionType.wdSelectionNormal) Then

                    ' The chevrons are stripped, so "«Title»" (7 characters) gives Substring(1, 5)
                    ' = "Title". Text under 3 characters gives "", which matches no case, and that
                    ' field is left as it is.
                    If (Selection.Text.Length < 3) Then
                        ObjectToReplace = ""
                    Else
                        ObjectToReplace = Selection.Text.Substring(1, Selection.Text.Length - 2)  ' strip off (« and ») chevrons
                    End If

                    Select Case ObjectToReplace
                        Case "FirstName", _
                        "LastName", _
                        "Address1", _
                        "Address2", _
                        "Address3", _
                        "Postcode", _
                        "Title", _
                        "Location", _
                        "Company", _
                        "Email", _
                        "DirectTel", _
                        "WorkTel", _
                        "MobileTel", _
                        "Fax", _
                        "Email2", _
                        "JobTitle", _
                        "CandidateRef"
                            ' When the value is blank, Delete removes the field and TypeBackspace
                            ' also removes the character before it, such as a separating space.
                            If (row(ObjectToReplace).ToString <> "") Then
                                Selection.TypeText(row(ObjectToReplace).ToString)
                            Else
                                Selection.Delete()
                                Selection.TypeBackspace()
                            End If

                        Case "NINumber", "CSCSNo", "PayRollNo", "Nationality" 'Candidates
                            If ContactAccountsRow IsNot Nothing AndAlso ContactAccountsRow(ObjectToReplace).ToString <> "" Then
                                Selection.TypeText(ContactAccountsRow(ObjectToReplace).ToString)
                            Else
                                Selection.Delete()
                                Selection.TypeBackspace()
                            End If

                        ' Dates are typed as "dd MMM yyyy" in the current culture, so 5 March 1990
                        ' becomes "05 Mar 1990".
                        Case "StartDate", "DoB"
                            If ContactAccountsRow IsNot Nothing AndAlso Not ContactAccountsRow.IsNull(ObjectToReplace) Then
                                Selection.TypeText(CDate(ContactAccountsRow(ObjectToReplace)).ToString("dd MMM yyyy"))
                            Else
                                Selection.Delete()
                                Selection.TypeBackspace()
                            End If

                        Case "City"
                            If (row("City").ToString <> "") Then
                                Selection.TypeText(row("City").ToString)
                            Else
                                Selection.Delete()
                                Selection.TypeBackspace()
                            End If

                        ' Date, Ref and Consultant are never blank-deleted. Ref is whatever
                        ' TextBox1 holds, which starts as the contact id but may have been edited.
                        Case "Date"
                            Selection.TypeText(Date.Today.ToString("dd MMM yyyy"))

                        Case "Ref"
                            Selection.TypeText(TextBox1.Text)

                        Case "Consultant"
                            Selection.TypeText(RRdata.sLogInName)

                        Case "BankName", _
                            "SortCode", _
                            "AccountName", _
                            "AccountNo", _
                            "RollNo", _
                            "CISNo", _
                            "BankAddr1", _
                            "BankAddr2", _
                            "BankAddr3", _
                            "BankPostCode"

                            ' Bank fields are filled only for candidates, because BankDetailRow is
                            ' set only in case 2.
                            If (BankDetailRow Is Nothing = False) Then
                                If (BankDetailRow(ObjectToReplace).ToString <> "") Then
                                    Selection.TypeText(BankDetailRow(ObjectToReplace).ToString)
                                Else
                                    Selection.Delete()
                                    Selection.TypeBackspace()
                                End If
                            Else
                                Selection.Delete()
                                Selection.TypeBackspace()
                            End If

                        ' These three values come from the company row itself; AccountsContact is
                        ' read as a column of that row.
                        Case "VATNo", "CompanyRegNo", "AccountsContact" 'Company Details
                            If (Not CompanyDetailRow Is Nothing) Then
                                If (CompanyDetailRow(ObjectToReplace).ToString <> "") Then
                                    Selection.TypeText(CompanyDetailRow(ObjectToReplace).ToString)
                                Else
                                    Selection.Delete()
                                    Selection.TypeBackspace()
                                End If
                            Else
                                Selection.Delete()
                                Selection.TypeBackspace()
                            End If


                        ' The accounts telephone is the WorkTel of the company's accounts contact,
                        ' found through the company's AccountsId.
                        Case "AccountsTel"
                            If (Not CompanyAccountsRow Is Nothing) Then
                                If (CompanyAccountsRow("WorkTel").ToString <> "") Then
                                    Selection.TypeText(CompanyAccountsRow("WorkTel").ToString)
                                Else
                                    Selection.Delete()
                                    Selection.TypeBackspace()
                                End If
                            Else
                                Selection.Delete()
                                Selection.TypeBackspace()
                            End If

                    End Select
                End If

            Next

            ' The log entry is written only after every field has been processed, and it carries
            ' the template name with ".doc" appended where needed.
            If CheckBox1.Checked Then
                DataSource.CreateLog(0, sContactId, sTemplateFile & " Letter sent", " ", 10, Date.Now, "")
            End If
            Me.Close()

        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Reuses the double-click handler, which ignores its sender and event arguments.
        ListBox1_DoubleClick(Me, Nothing)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancelling drops the data object reference and closes without starting Word.
        DataSource = Nothing
        Me.Close()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        Dim graph As Graphics = pevent.Graphics
        ' Errors while painting, including a Nothing brush, fall back to the default background
        ' painting.
        Try
            ' The gradient was fixed to the client rectangle when Style ran, so a larger client
            ' area shows the gradient repeated by the brush's default tiling.
            graph.FillRectangle(fillBrush, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height)
        Catch
            MyBase.OnPaintBackground(pevent)
        End Try
    End Sub
End Class
