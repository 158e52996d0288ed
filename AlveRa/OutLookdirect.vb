' Prepares one Outlook mail item: callers set the string properties, register addresses with
' AddRecipient, then fill the body either from a Word file (GDPRContent) or from HTML (GDPRHTML,
' SetBody) before showing it (ShowEmail) or sending it (SendEmail). GDPRContent puts per-contact
' accept, decline and unsubscribe links in place of fixed placeholder hyperlinks and fills
' bracketed Word fields from StringItems. CreateLog writes Journal and LogItems rows for each
' recipient whose Sent flag is set, then raises EmailSent. DirectRecipient carries one address and
' that flag. SaveLogs does all its work in its constructor: it copies newly added log rows from
' the active document's dataset into a fresh sub-dataset and saves them.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Text
Imports System.Reflection
Imports System.Runtime.InteropServices
Public Class OutlookDirect
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private tables As ArrayList
    ''' <summary>
    ''' The mail item that every body, subject, recipient, send and log method works on; it must be
    ''' set before any of them is called, because each dereferences it directly.
    ''' </summary>
    Private WithEvents objItem As Outlook.MailItem
    Private emailAddr, emailId As String
    Private version As String

    Dim isGDPR As Boolean
    ''' <summary>
    ''' Stays Nothing until AddRecipient first accepts an address; IncludeRecipients and CreateLog
    ''' both read it.
    ''' </summary>
    Private Recipients As List(Of DirectRecipient)

    Private logDataEntries As ArrayList
    Private objOutlook As Outlook.Application
    Private inspector As Outlook.Inspector
    Private wordDoc As Document
    ''' <summary>
    ''' Raised only by CreateLog, once its single save has finished, with ContactId and True.
    ''' </summary>
    Public Event EmailSent(sender As OutlookDirect, Id As String, sent As Boolean)

    ''' <summary>
    ''' Keys are field texts with their first and last characters removed, so a field whose text is
    ''' "&lt;Name&gt;" is looked up as "Name".
    ''' </summary>
    Dim _StringItems As Dictionary(Of String, String)
    Dim _Subject As String
    Dim _ContactName As String

    Dim _SiteCode As String
    Dim _CompanyName As String
    Dim _AcceptUrl As String
    Dim _DeclineUrl As String
    Dim _UnsubscribeUrl As String
    Dim _Domain As String
    Dim _ContactId As String
    Dim _ContentFile As String
    Dim _Content As String
    Dim _RecipientName As String

    ''' <summary>
    ''' Each call adds the whole Recipients list to the item again and then opens it for the user
    ''' instead of sending it; any error goes to a message box.
    ''' </summary>
    Public Sub ShowEmail()
        Try
            IncludeRecipients()
            objItem.Display()
        Catch ex As Exception
            MessageBox.Show("Error in Outlook send" & ex.ToString)
        End Try
    End Sub

    Public Property StringItems As Dictionary(Of String, String)
        Get
            Return _StringItems
        End Get
        Set(value As Dictionary(Of String, String))
            _StringItems = value
        End Set
    End Property

    Public Property Subject As String
        Get
            Return _Subject
        End Get
        Set(value As String)
            _Subject = value
        End Set
    End Property

    Public Property ContactName As String
        Get
            Return _ContactName
        End Get
        Set(value As String)
            _ContactName = value
        End Set
    End Property

    Public Property SiteCode As String
        Get
            Return _SiteCode
        End Get
        Set(value As String)
            _SiteCode = value
        End Set
    End Property

    Public Property CompanyName As String
        Get
            Return _CompanyName
        End Get
        Set(value As String)
            _CompanyName = value
        End Set
    End Property

    Public Property AcceptUrl As String
        Get
            Return _AcceptUrl
        End Get
        Set(value As String)
            _AcceptUrl = value
        End Set
    End Property

    Public Property DeclineUrl As String
        Get
            Return _DeclineUrl
        End Get
        Set(value As String)
            _DeclineUrl = value
        End Set
    End Property

    Public Property UnsubscribeUrl As String
        Get
            Return _UnsubscribeUrl
        End Get
        Set(value As String)
            _UnsubscribeUrl = value
        End Set
    End Property

    Public Property Domain As String
        Get
            Return _Domain
        End Get
        Set(value As String)
            _Domain = value
        End Set
    End Property

    Public Property ContactId As String
        Get
            Return _ContactId
        End Get
        Set(value As String)
            _ContactId = value
        End Set
    End Property

    Public Property ContentFile As String
        Get
            Return _ContentFile
        End Get
        Set(value As String)
            _ContentFile = value
        End Set
    End Property

    Public Property Content As String
        Get
            Return _Content
        End Get
        Set(value As String)
            _Content = value
        End Set
    End Property

    Public Property RecipientName As String
        Get
            Return _RecipientName
        End Get
        Set(value As String)
            _RecipientName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing and stores nothing for a null, empty or @-less address, so "a.b" is rejected
    ''' while "a@b" is kept. There is no duplicate check: adding the same address twice gives two
    ''' entries. The returned object is the one held in the list, so the caller can set Sent on it.
    ''' </summary>
    Public Function AddRecipient(Id As String, name As String, email As String) As DirectRecipient
        If String.IsNullOrEmpty(email) Then
            Return Nothing
        Else
            If Not email.Contains("@") Then
                Return Nothing
            End If


        End If
        If Recipients Is Nothing Then
            Recipients = New List(Of DirectRecipient)
        End If
        Dim rec As New DirectRecipient(Id, name, email)
        Recipients.Add(rec)
        Return rec
    End Function

    Private Sub IncludeRecipients()
        If Recipients IsNot Nothing Then
            ' Every stored address is added as BCC, so the recipients cannot see one another.
            For Each rec As DirectRecipient In Recipients
                Dim Recipient = objItem.Recipients.Add(rec.Email)
                Recipient.Type = Outlook.OlMailRecipientType.olBCC
                objItem.Recipients(objItem.Recipients.Count).Type = Outlook.OlMailRecipientType.olBCC
                ' Sent becomes True only when Outlook resolves the address; unresolved entries
                ' stay False, and CreateLog skips them.
                If Recipient.Resolve() Then
                    rec.Sent = True
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The order is fixed: build the three links, insert ContentFile at the Word editor's
    ''' selection, rewrite the hyperlinks, fill the fields, then set the subject. ContactId and
    ''' CompanyName must be non-null; Replace or EscapeDataString would throw on Nothing, the outer
    ''' catch would show the error, and the remaining steps would not run.
    ''' </summary>
    Public Sub GDPRContent()
        Try


            isGDPR = True
            ' Domain is the scheme and host prefix for all three links.
            If String.IsNullOrEmpty(Domain) Then
                Domain = "https://www.drameno.co.uk"
            End If
            ' Worked example: Domain "d", AcceptUrl "ok", SiteCode "S1", ContactId "A/1",
            ' CompanyName "A&B" and a null ContactName give
            ' "d/ok.html?site=S1&id=AQ1&company=A%26B&contact=". Slashes in the id become Q, and
            ' SiteCode is inserted unescaped.
            Dim goodlink As String = String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}", _
              AcceptUrl, SiteCode, ContactId.Replace("/", "Q"), Uri.EscapeDataString(CompanyName), Uri.EscapeDataString(If(ContactName, "")), Domain)
            Dim badLink As String = String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}", DeclineUrl, SiteCode, ContactId.Replace("/", "Q"), Uri.EscapeDataString(CompanyName), Uri.EscapeDataString(If(ContactName, "")), Domain)
            ' Stays empty when UnsubscribeUrl is empty, so an unsubscribe placeholder then
            ' receives an empty address.
            Dim unsublink As String = ""
            If Not String.IsNullOrEmpty(UnsubscribeUrl) Then
                unsublink = String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}", UnsubscribeUrl, SiteCode, ContactId.Replace("/", "Q"), Uri.EscapeDataString(CompanyName), Uri.EscapeDataString(If(ContactName, "")), Domain)
            End If
            ' The item's body is reached as a Word document only through its inspector's
            ' WordEditor.
            inspector = objItem.GetInspector
            wordDoc = CType(inspector.WordEditor, Document)
            wordDoc.Activate()
            ' The final False is ConfirmConversions, so Word inserts the file without asking the
            ' user about conversion.
            wordDoc.Application.Selection.Range.InsertFile(ContentFile, Missing.Value, Missing.Value, Missing.Value, False)

            'links
            Try
                ' First pass: picture hyperlinks, indexed from 1 and compared case-insensitively.
                ' An error on one shape is ignored so the remaining shapes are still checked.
                For i As Integer = 1 To wordDoc.InlineShapes.Count
                    If wordDoc.InlineShapes(i).Hyperlink IsNot Nothing Then
                        Try
                            If LCase(wordDoc.InlineShapes(i).Hyperlink.Address) = "https://www.drameno1.co.uk/" Then
                                wordDoc.InlineShapes(i).Hyperlink.Address = goodlink
                            ElseIf LCase(wordDoc.InlineShapes(i).Hyperlink.Address) = "https://www.drameno2.co.uk/" Then
                                wordDoc.InlineShapes(i).Hyperlink.Address = badLink
                            ElseIf LCase(wordDoc.InlineShapes(i).Hyperlink.Address) = "https://www.drameno3.co.uk/" Then
                                wordDoc.InlineShapes(i).Hyperlink.Address = unsublink
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
                ' Second pass: text hyperlinks, compared with exact case; an error here ends both
                ' passes but not the method.
                For Each iref As Hyperlink In wordDoc.Hyperlinks
                    If iref.Address = "https://www.drameno1.co.uk/" Then
                        iref.Address = goodlink
                    ElseIf iref.Address = "https://www.drameno2.co.uk/" Then
                        iref.Address = badLink
                    ElseIf iref.Address = "https://www.drameno3.co.uk/" Then
                        iref.Address = unsublink
                    End If
                Next
            Catch ex As Exception
                ' A failed substitution is reported, but field filling and the subject still go
                ' ahead.
                MessageBox.Show(ex.ToString)
                RSObjectModel.Application.ShowStatus(Me, "Outlook hyperlink substitution fail")
            End Try

            Dim ref As Field
            Dim selfld As Word.Selection
            Dim val As String = ""
            If wordDoc.Fields.Count > 0 Then
                ' Fields are copied to a list first, because typing over a selected field removes
                ' it from the live Fields collection during the loop.
                For Each ref In wordDoc.Fields.Cast(Of Field).ToList()
                    ' TypeText works on the application's Selection, so each field must be
                    ' selected before it can be overwritten.
                    ref.Select()

                    selfld = wordDoc.Application.Selection
                    If Not String.IsNullOrEmpty(selfld.Text) Then
                        If selfld.Type = Word.WdSelectionType.wdSelectionNormal Then
                            ' At least three characters, so removing the first and last still
                            ' leaves a key; a four-character text such as "<ab>" gives
                            ' Substring(1, 2) = "ab".
                            If selfld.Text.Length >= 3 Then
                                val = selfld.Text.Substring(1, selfld.Text.Length - 2)
                                If StringItems.ContainsKey(val) Then
                                    ' A key whose value is null or empty is overwritten with a
                                    ' single space. Fields with no matching key keep their text,
                                    ' and StringItems must be set whenever the file contains
                                    ' fields.
                                    If Not String.IsNullOrEmpty(StringItems(val)) Then
                                        selfld.TypeText(StringItems(val))
                                    Else
                                        selfld.TypeText(" ")
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            objItem.Subject = Subject
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Alternative to GDPRContent: Content becomes the HTML body exactly as given, with no link
    ''' rewriting or field filling.
    ''' </summary>
    Public Sub GDPRHTML()
        isGDPR = True
        Try
            objItem.HTMLBody = Content
            objItem.Subject = Subject

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lowercases and trims the current user's Email, then picks the first session account whose
    ''' lowercased DisplayName equals it as the sending account. An empty address skips the search,
    ''' and no match leaves the default account in place.
    ''' </summary>
    Private Sub SetAccount()

        ' A DBNull Email becomes "" through ToString, so a user with no address skips the account
        ' search.
        Dim SelectedEmailAddress = CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("Email").ToString().ToLower().Trim()
        If Not String.IsNullOrEmpty(SelectedEmailAddress) Then
            Try
                Dim ns = objItem.Session
                Dim accounts As Object = ns.Accounts
                For Each acc In accounts
                    If (SelectedEmailAddress = acc.DisplayName.ToString().ToLower()) Then
                        objItem.SendUsingAccount = acc
                        ' Only the matched account is released inside the loop; the session and
                        ' the Accounts collection are released after it.
                        If System.Runtime.InteropServices.Marshal.IsComObject(acc) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(acc)
                        Exit For
                    End If
                Next
                If System.Runtime.InteropServices.Marshal.IsComObject(ns) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ns)
                If System.Runtime.InteropServices.Marshal.IsComObject(accounts) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(accounts)
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Wraps the text in an HTML body with a fixed font style and turns each LF into "&lt;br/&gt;".
    ''' A CR is kept, so "a" CR LF "b" becomes "a" CR "&lt;br/&gt;b"; all other characters are
    ''' copied unchanged.
    ''' </summary>
    Public Function ToHTML(text As String) As String
        Dim sb As StringBuilder = New StringBuilder()
        sb.Append("<HTML><body style=""font-size: 11pt; font-family: Segoe UI; font-weight: normal;"">")
        For Each c As Char In text
            If c = ChrW(10) Then
                sb.Append("<br/>")
                Continue For
            End If
            sb.Append(c)
        Next
        sb.Append("</Body></HTML>")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Replaces the entire HTML body; pair it with ToHTML when the source is plain text.
    ''' </summary>
    Public Sub SetBody(text As String)
        objItem.HTMLBody = text
    End Sub

    Public Sub SetSubject(text As String)
        objItem.Subject = text
    End Sub

    ''' <summary>
    ''' Does not add the Recipients list, which reaches the item only through ShowEmail. A failure
    ''' shows a fixed message and is not rethrown, so the caller cannot tell that sending failed.
    ''' </summary>
    Public Sub SendEmail()

        Try
            objItem.Send()
        Catch ex As Exception
            MessageBox.Show("Leads email failed to send")
        End Try

    End Sub

    ''' <summary>
    ''' Closes the item, saving changes without a prompt, then releases the COM references to the
    ''' item and to Outlook. It then forces a collection and waits for finalizers so that any
    ''' remaining wrappers let go of Outlook.
    ''' </summary>
    Private Sub CloseOutlook()

        Datasource = Nothing
        If objItem IsNot Nothing Then

            objItem.Close(Outlook.OlInspectorClose.olSave)
            If Marshal.IsComObject(objItem) Then Marshal.ReleaseComObject(objItem)
            objItem = Nothing

        End If
        If Marshal.IsComObject(objOutlook) Then Marshal.ReleaseComObject(objOutlook)
        objOutlook = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub

    ''' <summary>
    ''' Every Sent recipient with an Id gets a Journal row, plus either a Datasource log entry or a
    ''' LogItems row. All rows are written in one save, after which EmailSent is raised.
    ''' </summary>
    Private Sub CreateLog(item As Object)

        Try

            ' Without Datasource a fresh LogItems and Journal sub-dataset is loaded, and it is
            ' disposed again after the save.
            If Datasource Is Nothing Then
                tables = New ArrayList
                tables.Add("LogItems")
                tables.Add("Journal")
                dsData = RSObjectModel.Application.DataService.DataProperties.GetSubDataSet(tables)
            End If
            Dim rec As DirectRecipient
            ' Adds emailAddr as one more recipient under ContactId and marks it sent; an invalid
            ' address returns Nothing and adds nothing.
            rec = AddRecipient(ContactId, "", emailAddr)
            If rec IsNot Nothing Then
                rec.Sent = True
            End If

            Dim dr1 As DataRow = Nothing
            For Each dr In Recipients
                ' Recipients added with an empty Id are never logged, even when sent.
                If dr.Sent AndAlso Not String.IsNullOrEmpty(dr.Id) Then

                    ' BeginLoadData suspends notifications, index upkeep and constraints while the
                    ' row is added; EndLoadData restores them.
                    dsData.Tables("Journal").BeginLoadData()
                    Dim dr2 As DataRow = dsData.Tables("Journal").NewRow
                    dr2.Item(0) = RSObjectModel.Application.Factory.GetStringKey
                    dr2.Item("EventDate") = DateTime.Now
                    dr2.Item("Event") = 33
                    dr2.Item("Username") = RSObjectModel.Application.LoginName
                    ' Text holds "address,subject", for example "a@b,Offer".
                    dr2.Item("Text") = dr.Email & "," & objItem.Subject
                    dr2.Item("EntityId") = RRdata.userId
                    dr2.Item("Name") = RecipientName
                    dr2.Item("UserId") = RRdata.userId
                    dsData.Tables("Journal").Rows.Add(dr2)
                    dsData.Tables("Journal").EndLoadData()

                    If Datasource IsNot Nothing Then
                        ' The body is passed as typed; CreateLog quotes it itself.
                        Datasource.CreateLog(0, dr.Id, "EMailed with subject: " & objItem.Subject, objItem.Body, 3, DateTime.Now, "")
                    Else


                        dsData.Tables("LogItems").BeginLoadData()
                        dr1 = dsData.Tables("LogItems").NewRow
                        dr1.Item(0) = RSObjectModel.Application.Factory.GetStringKey
                        dr1.Item("ItemId") = dr.Id
                        dr1.Item("LogDate") = DateTime.Now
                        ' Cut to 500 characters by StringLimit.
                        dr1.Item("Subject") = StringLimit("EMailed with subject: " & objItem.Subject, 500)
                        dr1.Item("Type") = 0
                        ' Rows.Find uses the primary key; if the user is not found, Item throws,
                        ' the catch shows the error, and nothing is saved.
                        dr1.Item("ShortUser") = RRdata.dtUsers.Rows.Find(RRdata.userId).Item("ShortUser").ToString
                        dr1.Item("Icon") = 3 'email
                        dr1.Item("UserId") = RRdata.userId
                        dr1.Item("CompanyId") = ""
                        dr1.Item("HasLogData") = False
                        dsData.Tables("LogItems").Rows.Add(dr1)
                        dsData.Tables("LogItems").EndLoadData()
                    End If
                End If
            Next

            ' One save covers every Journal and LogItems row added in the loop.
            RSObjectModel.Application.DataService.Datasave.SaveData(dsData)
            If Datasource Is Nothing Then
                dsData.Dispose()
            End If
            RaiseEvent EmailSent(Me, ContactId, True)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the first len characters: a 520-character subject with len 500 returns its first 500.
    ''' A null str throws.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String

        If str.Length > len Then
            Return str.Substring(0, len)
        Else
            Return str
        End If

    End Function

End Class

''' <summary>
''' A new recipient starts with Sent False; it is set True by IncludeRecipients on resolve or by
''' CreateLog.
''' </summary>
Public Class DirectRecipient

    Sub New(Ident As String, nm As String, em As String)
        Id = Ident
        Name = nm
        Email = em
        Sent = False
    End Sub

    Property Name As String
    Property Email As String
    Property Id As String
    Property Sent As Boolean

End Class

Public Class SaveLogs
    Private Datasource As BusinessComponent
    Private dsData As DataSet, ds As DataSet
    Private tables As ArrayList


    ''' <summary>
    ''' Copies Added rows from the active document's Journal, LogItems, LogDataIndex and LogData
    ''' tables into a fresh sub-dataset, then saves them.
    ''' </summary>
    Public Sub New()
        tables = New ArrayList
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet()
        tables.Add("Journal")
        tables.Add("LogItems")
        tables.Add("LogDataIndex")
        tables.Add("LogData")

        ds = RSObjectModel.Application.DataService.DataProperties.GetSubDataSet(tables)
        Datasource.SetDataset = ds
        SaveRecords()
    End Sub

    Private Sub SaveRecords()

        For Each table As String In tables

            For Each row As DataRow In dsData.Tables(table).Rows
                If row.RowState = DataRowState.Added Then
                    ' ImportRow keeps the Added state, so GetChanges still includes the copied
                    ' row.
                    ds.Tables(table).ImportRow(row)
                End If
            Next
            ' Marks the source rows Unchanged, so a later SaveLogs does not copy and save them a
            ' second time.
            dsData.Tables(table).AcceptChanges()
        Next

        ' GetChanges returns Nothing when no row was copied.
        RSObjectModel.Application.DataService.Datasave.SaveData(ds.GetChanges)
        dsData = Nothing

        Datasource = Nothing
        ds.Dispose()
        ds = Nothing
    End Sub

End Class
