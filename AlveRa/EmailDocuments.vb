' Builds an Outlook mail item whose body comes from a Word template and whose attachments come
' from the file server. SendGDPRReq inserts the template into the inspector's Word editor, points
' the placeholder accept and decline hyperlinks at per-contact URLs and replaces merge fields with
' values from StringItems. Each attachment helper copies a file-server document to a temporary
' file, adds it to the mail item and deletes the copy straight away; sources are the AttachedFiles
' list, Attachments rows for ContactId filtered by AttachmentTypes, and a settings-named template
' when AddTimesheet is set. SetAccount chooses the sending account matching the user's email.
' objItem must hold a mail item before any of these run.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Word = Microsoft.Office.Interop.Word
Public Class EmailDocuments

    Private stringItems1 As Dictionary(Of String, String)
    Private recipients1 As Dictionary(Of String, String)
    Private fileName1 As String
    Private imageFileName1 As String
    Private subject1 As String
    Private logSubject1 As String
    Private contactId1 As String
    Private attachmentTypes1 As List(Of Integer)
    Private addTimesheet1 As Boolean
    Private attachedFiles1 As List(Of String)

    ''' <summary>
    ''' WithEvents lets this class handle the mail item's events; every method here dereferences it.
    ''' </summary>
    Dim WithEvents objItem As Outlook.MailItem
    Private objOutlook As Outlook.Application
    Private inspector As Outlook.Inspector
    Private wordDoc As Word.Document

    Private emailId As String
    Private inspectorActivated As Boolean
    Public Event EmailSent(sent As Boolean)
    Public Property Subject As String
        Get
            Return subject1
        End Get
        Set(value As String)
            subject1 = value
        End Set
    End Property
    Public Property LogSubject As String
        Get
            Return logSubject1
        End Get
        Set(value As String)
            logSubject1 = value
        End Set
    End Property
    Public Property ContactName As String

    Public Property SiteCode As String

    Public Property CompanyName As String

    Public Property AcceptUrl As String

    Public Property DeclineUrl As String

    Public Property Domain As String

    Public Property AttachedFile As String

    ''' <summary>
    ''' Returns the underlying list, which AddAttachedFiles reads as file-server references.
    ''' </summary>
    Public ReadOnly Property AttachedFiles As List(Of String)
        Get
            Return attachedFiles1
        End Get
    End Property

    Public Property ContactId As String
        Get
            Return contactId1
        End Get
        Set(value As String)
            contactId1 = value
        End Set
    End Property

    Public ReadOnly Property AttachmentTypes As List(Of Integer)
        Get
            Return attachmentTypes1
        End Get
    End Property
    Public Property AddTimesheet As Boolean
        Get
            Return addTimesheet1
        End Get
        Set(value As Boolean)
            addTimesheet1 = value
        End Set
    End Property
    Public Property StringItems As Dictionary(Of String, String)
        Get
            Return stringItems1
        End Get
        Set(value As Dictionary(Of String, String))
            stringItems1 = value
        End Set
    End Property
    Public ReadOnly Property Recipients As Dictionary(Of String, String)
        Get
            Return recipients1
        End Get
    End Property

    Public Property FileName As String
        Get
            Return fileName1
        End Get
        Set(value As String)
            fileName1 = value
        End Set
    End Property

    Public Property ImageFileName As String
        Get
            Return imageFileName1
        End Get
        Set(value As String)
            imageFileName1 = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the plain-text Body of the mail item, not its HTML.
    ''' </summary>
    Public ReadOnly Property EmailBody As String
        Get
            Return objItem.Body.ToString
        End Get
    End Property

    Public Sub AddAttachmentType(tp As Integer)
        attachmentTypes1.Add(tp)
    End Sub

    ''' <summary>
    ''' Order matters: the template is inserted at the Word selection first, then its links and
    ''' fields are rewritten, and the body is switched to HTML last.
    ''' </summary>
    Private Sub SendGDPRReq(email As String)

        Dim tempFileName As String = RSObjectModel.Application.FileServer.ToTempFile(FileName)
        objItem.Recipients.Add(email)
        objItem.Subject = Subject
        inspector = objItem.GetInspector
        wordDoc = inspector.WordEditor
        wordDoc.Activate()
        Dim oRange As Word.Range
        oRange = wordDoc.Application.Selection.Range
        oRange.InsertFile(tempFileName, , , , False)
        ' The temporary template copy is no longer needed once its content is in the document.
        IO.File.Delete(tempFileName)
        ' Nothing and empty both fall back to the default domain.
        If String.IsNullOrEmpty(Domain) Then
            Domain = "https://www.consent-portal.example"
        End If
        ' Slashes in the id are replaced, and the company and contact names are URL-encoded.
        ' For example, AcceptUrl "accept", SiteCode "S1", ContactId "A/12" and company
        ' "Acme Ltd" give {Domain}/accept.html?site=S1&id=AQ12&company=Acme%20Ltd&contact={ContactName}.
        Dim acceptLink As String = String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}", Me.AcceptUrl, SiteCode, ContactId.Replace("/", "Q"), Uri.EscapeDataString(Me.CompanyName), Uri.EscapeDataString(If(Me.ContactName, "")), Domain)
        Dim declineLink As String = String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}", Me.DeclineUrl, SiteCode, ContactId.Replace("/", "Q"), Uri.EscapeDataString(Me.CompanyName), Uri.EscapeDataString(If(Me.ContactName, "")), Domain)

        ' Linked images are checked by 1-based index with a case-insensitive address match; shapes
        ' without a hyperlink are skipped.
        For t As Integer = 1 To wordDoc.InlineShapes.Count
            If wordDoc.InlineShapes(t).Hyperlink Is Nothing Then Continue For
            If LCase(wordDoc.InlineShapes(t).Hyperlink.Address) = "https://www.accept-marker.example/" Then
                wordDoc.InlineShapes(t).Hyperlink.Address = acceptLink
            ElseIf LCase(wordDoc.InlineShapes(t).Hyperlink.Address) = "https://www.decline-marker.example/" Then
                wordDoc.InlineShapes(t).Hyperlink.Address = declineLink
            End If
        Next

        ' Text hyperlinks are matched case-sensitively, unlike the linked images above.
        For Each link As Word.Hyperlink In wordDoc.Hyperlinks
            If String.Equals(link.Address, "https://www.accept-marker.example/") Then
                link.Address = acceptLink
            ElseIf String.Equals(link.Address, "https://www.decline-marker.example/") Then
                link.Address = declineLink
            End If
        Next

        Dim val1 As String
        Dim sel As Word.Selection
        val1 = ""
        If wordDoc.Fields.Count > 0 Then
            ' Fields are copied into a list first because typing over a selected field changes the
            ' document's field collection during the loop.
            For Each fld As Word.Field In wordDoc.Fields.Cast(Of Word.Field).ToList()
                fld.Select()
                sel = wordDoc.Application.Selection
                If Not String.IsNullOrEmpty(sel.Text) Then
                    If sel.Type = Word.WdSelectionType.wdSelectionNormal Then
                        If sel.Text.Length >= 3 Then
                            ' The lookup key drops the first and last characters, e.g. a field
                            ' showing «Name» gives the key Name; fields shorter than three
                            ' characters are skipped.
                            val1 = sel.Text.Substring(1, sel.Text.Length - 2)
                            If StringItems.ContainsKey(val1) Then
                                If Not String.IsNullOrEmpty(StringItems.Item(val1)) Then
                                    ' Keys missing from StringItems leave the field as it is,
                                    ' while an empty value is replaced by a single space.
                                    sel.TypeText(StringItems.Item(val1))
                                Else
                                    sel.TypeText(" ")
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If
        objItem.BodyFormat = Outlook.OlBodyFormat.olFormatHTML

    End Sub

    ''' <summary>
    ''' The caller's file is deleted from disk after being attached; a path that does not exist is
    ''' ignored.
    ''' </summary>
    Public Sub AttachLocalFile(fileref As String)

        If IO.File.Exists(fileref) Then
            objItem.Attachments.Add(fileref)
            IO.File.Delete(fileref)
        End If
    End Sub

    ''' <summary>
    ''' References with no temporary copy are skipped; one failure stops the remaining files and is
    ''' shown in a message box, and the Finally block always restores the cursor.
    ''' </summary>
    Private Sub AddAttachedFiles()

        If attachedFiles1.Count = 0 Then Return
        Try
            Cursor.Current = Cursors.WaitCursor
            For Each file In attachedFiles1
                Dim tempFile = RRdata.FileServer.ToTempFile(file)
                If Not tempFile Is Nothing Then
                    objItem.Attachments.Add(tempFile)
                    IO.File.Delete(tempFile)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub AddAttachments()

        Dim tempTable As DataTable
        ' ContactId and contactId1 are the same field, so this returns when the id is empty or
        ' AttachmentTypes is empty, and continues only with both present.
        If String.IsNullOrEmpty(ContactId) OrElse Not (Not String.IsNullOrEmpty(contactId1) And AttachmentTypes.Count > 0) Then
            Return
        End If

        ' Single quotes are doubled for the SQL literal, e.g. O'Neil becomes O''Neil.
        tempTable = RRdata.DataServer.SQLQuery(String.Format("Select AttachmentType, Ref From Attachments Where Id='{0}'", ContactId.Replace("'", "''")))
        If tempTable.Rows.Count = 0 Then Return

        For Each row As DataRow In tempTable.Rows
            ' Only rows whose AttachmentType is in the requested list are attached.
            If attachmentTypes1.Contains(CInt(row("AttachmentType"))) Then
                Dim tempFile = RRdata.FileServer.ToTempFile(row("Ref").ToString)
                If Not tempFile Is Nothing Then
                    objItem.Attachments.Add(tempFile)
                    IO.File.Delete(tempFile)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds one file-server document to the mail item; a reference with no temporary copy is
    ''' ignored.
    ''' </summary>
    Public Sub AddAttachment(fileRef As String)
        Dim tempFile = RRdata.FileServer.ToTempFile(fileRef)
        If Not tempFile Is Nothing Then
            objItem.Attachments.Add(tempFile)
            IO.File.Delete(tempFile)
        End If
    End Sub

    Private Sub AddOtherFiles()

        ' The timesheet template is attached only when AddTimesheet is set.
        If Not AddTimesheet Then Return


        Dim fileName As String
        Dim view1 As New DataView(RRData.dtSettings)
        ' Each settings row with Id 162 and a non-empty StrValue1 names a file under
        ' Templates\Documents\ that gets attached.
        view1.RowFilter = "Id=162"
        If view1.Count = 0 Then
            view1.Dispose()
            Return
        End If
        For Each vw As DataRowView In view1
            If Not String.IsNullOrEmpty(vw("StrValue1").ToString) Then
                fileName = RRdata.FileServer.ToTempFile("Templates\Documents\" & vw("StrValue1").ToString)
                If Not fileName Is Nothing Then
                    objItem.Attachments.Add(fileName)
                    IO.File.Delete(fileName)
                End If
            End If
        Next
        view1.Dispose()
    End Sub

    ''' <summary>
    ''' Compares the lowercased user email with each account's lowercased DisplayName; the first
    ''' match becomes SendUsingAccount, and with no match the default account stays.
    ''' </summary>
    Private Sub SetAccount()

        Dim accountAddress As String

        accountAddress = CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("Email").ToString.ToLower
        If Not String.IsNullOrEmpty(accountAddress) Then
            Try
                Dim outhObj = objItem.Session
                Dim accounts As Object = outhObj.Accounts
                For Each account In accounts
                    If String.Equals(accountAddress, account.DisplayName.ToString.ToLower) Then
                        objItem.SendUsingAccount = account
                        If Runtime.InteropServices.Marshal.IsComObject(account) Then Runtime.InteropServices.Marshal.ReleaseComObject(account)
                        Exit For
                    End If
                Next
                ' The session and accounts COM references are released once the search ends;
                ' errors are shown in a message box.
                If Runtime.InteropServices.Marshal.IsComObject(outhObj) Then Runtime.InteropServices.Marshal.ReleaseComObject(outhObj)
                If Runtime.InteropServices.Marshal.IsComObject(accounts) Then Runtime.InteropServices.Marshal.ReleaseComObject(accounts)
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        End If
    End Sub

End Class
