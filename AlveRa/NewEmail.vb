' Builds one Outlook mail item per recipient through Outlook and Word interop. NewMailItem creates
' an HTML item and picks a send account through SetAccount. It adds attachments and inserts the
' content file into the body through the Word editor of the item's inspector. For individual
' emails it then runs SetFields and SetGDPR on that Word document. Closing the inspector with save
' commits the edits. The objItem, inspector, wordDoc and userEmail fields are overwritten on every
' call, so one instance builds one message at a time.
Imports Microsoft.Office.Interop.Outlook
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop


Public Class NewEmail
    Private ObjOutlook As Microsoft.Office.Interop.Outlook.Application
    Private objItem As Microsoft.Office.Interop.Outlook.MailItem
    Private wordDoc As Microsoft.Office.Interop.Word.Document
    Private inspector As Microsoft.Office.Interop.Outlook.Inspector
    Private AttachmentsObj As EmailAttachments
    ''' <summary>
    ''' Filled in the constructor from Outlook's Version string, such as "16.0.0.1234". NewMailItem
    ''' reads its first two characters as the major version.
    ''' </summary>
    Private version As String = ""
    ''' <summary>
    ''' Set only inside SetAccount. When SetAccount is skipped, the returned tuple carries Nothing
    ''' or the value left by an earlier call.
    ''' </summary>
    Private userEmail As String

    Sub New(ByVal ObjOutlook1 As Microsoft.Office.Interop.Outlook.Application)
        ObjOutlook = ObjOutlook1
        version = ObjOutlook.Version
    End Sub

    ''' <summary>
    ''' Returns the built item together with userEmail. On any exception it shows a message box and
    ''' falls through to a tuple of two Nothings, so callers must check Item1 before sending.
    ''' </summary>
    Public Function NewMailItem(ByVal recip As Recipient, ByVal mailInfo As MailData) As Tuple(Of Microsoft.Office.Interop.Outlook.MailItem, String)
        Try
            'Create a new mail item
            objItem = ObjOutlook.CreateItem(OlItemType.olMailItem)
            objItem.BodyFormat = OlBodyFormat.olFormatHTML

            ' For example, "16.0.0.1234" gives "16", and 16 >= 12 runs the account selection.
            ' Lower versions keep Outlook's default account.
            If CType(version.Substring(0, 2), Integer) >= 12 Then
                SetAccount(objItem)
            End If

            'Set attachments
            objItem.Subject = mailInfo.Subject
            AttachmentsObj = mailInfo.AttachmentsObj
            If AttachmentsObj IsNot Nothing Then
                Dim atchFile As EmailAttachment
                For Each atchFile In AttachmentsObj.AttachedFiles
                    objItem.Attachments.Add(atchFile.Filename)
                Next
            End If

            ' Asking for the inspector makes the Word editor available. Activating it makes the
            ' application Selection point into this item's body, and InsertFile then places the
            ' content file at that cursor.
            inspector = objItem.GetInspector
            wordDoc = inspector.WordEditor
            wordDoc.Activate()
            Dim docRange As Microsoft.Office.Interop.Word.Range

            docRange = wordDoc.Application.Selection.Range
            docRange.InsertFile(mailInfo.ContentFile)
            ' When this is False the inserted content goes out unchanged, with placeholders and
            ' GDPR links left as they are.
            If mailInfo.IndividualEmails Then

                ' MailMerge Fields

                SetFields(recip, wordDoc)

                If mailInfo.IsGDPR Then
                    SetGDPR(recip, mailInfo.GDPRObj, wordDoc)
                End If
                ' Set content to HTML and close
                objItem.BodyFormat = OlBodyFormat.olFormatHTML
            End If
            ' Closing with olSave writes the Word-edited body back into the item before it is
            ' returned.
            inspector.Close(OlInspectorClose.olSave)
            Return New System.Tuple(Of Microsoft.Office.Interop.Outlook.MailItem, String)(objItem, userEmail)

        Catch ex As System.Exception
            MessageBox.Show("NewEmail " & ex.ToString)
        End Try
        Return New Tuple(Of MailItem, String)(Nothing, Nothing)

    End Function

    Private Sub SetGDPR(recip As Recipient, GDPRObj As GDPRSettings, ByRef wordDoc As Word.Document)
        Dim AcceptAddress As String = ""
        Dim DeclineAddress As String = ""
        Dim UnsubscribeAddress As String = ""
        Dim count As Integer
        Dim i As Integer

        ' Without a recipient ItemId no links are rewritten. The default domain is written into
        ' GDPRObj itself, so it persists for later recipients.
        If GDPRObj IsNot Nothing AndAlso Not String.IsNullOrEmpty(recip.ItemId) Then
            If String.IsNullOrEmpty(GDPRObj.Domain) Then GDPRObj.Domain = "https://www.gdprsite.example"
            AcceptAddress = String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}",
                                                 GDPRObj.AcceptUrl, GDPRObj.SiteCode, recip.ItemId.Replace("/", "Q"), Uri.EscapeDataString(GDPRObj.CompanyName), Uri.EscapeDataString(If(recip.ItemName, "")), GDPRObj.Domain)
            DeclineAddress = String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}",
                                                 GDPRObj.DeclineUrl, GDPRObj.SiteCode, recip.ItemId.Replace("/", "Q"), Uri.EscapeDataString(GDPRObj.CompanyName), Uri.EscapeDataString(If(recip.ItemName, "")), GDPRObj.Domain)
            If Not String.IsNullOrEmpty(GDPRObj.UnsubscribeUrl) Then
                UnsubscribeAddress = String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}",
                                                 GDPRObj.UnsubscribeUrl, GDPRObj.SiteCode, recip.ItemId.Replace("/", "Q"), Uri.EscapeDataString(GDPRObj.CompanyName), Uri.EscapeDataString(If(recip.ItemName, "")), GDPRObj.Domain)
            End If
            ' The first pass checks hyperlinks on inline images, matching them case-insensitively.
            ' The second pass checks the document's text hyperlinks with an exact comparison. An
            ' error on one image is ignored; any other error stops both passes and only posts a
            ' status message.
            Try
                count = wordDoc.InlineShapes.Count
                For i = 1 To count
                    If wordDoc.InlineShapes(i).Hyperlink IsNot Nothing Then
                        Try
                            If LCase(wordDoc.InlineShapes(i).Hyperlink.Address) = "https://www.gdprlink1.example/" Then
                                wordDoc.InlineShapes(i).Hyperlink.Address = AcceptAddress
                            ElseIf LCase(wordDoc.InlineShapes(i).Hyperlink.Address) = "https://www.gdprlink2.example/" Then
                                wordDoc.InlineShapes(i).Hyperlink.Address = DeclineAddress
                            ElseIf LCase(wordDoc.InlineShapes(i).Hyperlink.Address) = "https://www.gdprlink3.example/" Then
                                wordDoc.InlineShapes(i).Hyperlink.Address = UnsubscribeAddress
                            End If
                        Catch ex As System.Exception
                            ' -------- ignore and carry on ------
                        End Try

                    End If

                Next
                For Each w As Word.Hyperlink In wordDoc.Hyperlinks
                    If String.Equals(w.Address, "https://www.gdprlink1.example/") Then
                        w.Address = AcceptAddress
                    Else
                        If String.Equals(w.Address, "https://www.gdprlink2.example/") Then
                            w.Address = DeclineAddress
                        End If
                        If String.Equals(w.Address, "https://www.gdprlink3.example/") Then
                            w.Address = UnsubscribeAddress
                        End If
                    End If
                Next
            Catch ex As System.Exception
                RSObjectModel.Application.ShowStatus(Me, "Outlook hyperlink substitution fail")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Works in two ways: a plain text find-and-replace of bracketed placeholders, then a walk over
    ''' the Word fields in the document.
    ''' </summary>
    Private Sub SetFields(recip As Recipient, ByRef wordDoc As Word.Document)
        Dim fld As Word.Field
        Dim itemName = ""
        Dim wordSelection As Word.Selection
        Dim selFind As Microsoft.Office.Interop.Word.Find

        selFind = wordDoc.Application.Selection.Find

        ' -------- Subsitute fields --------
        WordSubs(selFind, "[FirstName]", recip.FirstName)
        WordSubs(selFind, "[LastName]", recip.LastName)
        WordSubs(selFind, "[FullName]", recip.ItemName)

        If wordDoc.Fields.Count > 0 Then
            ' The field list is copied before the loop because TypeText overwrites the selected
            ' field, which changes the live Fields collection.
            For Each fld In wordDoc.Fields.Cast(Of Word.Field).ToList()
                fld.Select()
                wordSelection = wordDoc.Application.Selection
                ' Drops the first and last characters of the field's text. For example,
                ' "«FirstName»" becomes "FirstName", which matches "firstname". Text shorter than
                ' three characters, and unrecognised names, are left alone.
                If wordSelection.Type = Word.WdSelectionType.wdSelectionNormal AndAlso wordSelection.Text.Length >= 3 Then
                    itemName = wordSelection.Text.Substring(1, wordSelection.Text.Length - 2)
                    Select Case itemName.ToLower
                        Case "firstname"
                            wordSelection.TypeText(recip.FirstName)
                        Case "lastname"
                            wordSelection.TypeText(recip.LastName)
                        Case "displayname"
                            wordSelection.TypeText(recip.ItemName)
                        Case "title"
                            ' The original-case name "Title" is passed on as the Contacts column
                            ' to read.
                            wordSelection.TypeText(GetItem(recip.ItemId, itemName))
                    End Select
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string for Nothing, DBNull or any lookup exception, so a missing value
    ''' leaves blank text in the mail.
    ''' </summary>
    Private Function GetItem(Id As String, item As String) As String
        Try
            Dim fieldVal = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", Id, item)
            If fieldVal Is Nothing Or fieldVal Is DBNull.Value Then
                Return ""
            Else
                Return fieldVal.ToString
            End If
        Catch ex As System.Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Formatting is cleared on both the search and the replacement so that only the text is
    ''' matched and inserted. wdReplaceAll replaces every match in one Execute.
    ''' </summary>
    Private Sub WordSubs(ByRef findObject As Microsoft.Office.Interop.Word.Find,
                                ByVal text As String, newText As String)
        Dim replaceAll As Object = Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll
        ' With the Find object
        With findObject
            .ClearFormatting()
            .Text = text
            'With the Replace object
            With .Replacement
                .ClearFormatting()
                .Text = newText
            End With

            .Execute(Replace:=replaceAll)
        End With
    End Sub


    ''' <summary>
    ''' Compares the user's lowercased Email with each account's lowercased DisplayName and takes
    ''' the first match as the sender. With no match the item keeps Outlook's default account, but
    ''' userEmail is still set.
    ''' </summary>
    Private Sub SetAccount(objItem As Outlook.MailItem)
        'Obtain sender profile and match to an available account
        Dim user As DataRow = RSObjectModel.Application.Factory.GetUserRecord
        Dim ns As Outlook.NameSpace
        Dim accounts As Object
        Dim account As Object
        userEmail = user.Item("Email").ToString.ToLower

        Dim tempStr As String

        If Not String.IsNullOrEmpty(userEmail) Then
            Try
                ns = objItem.Session
                accounts = ns.Accounts
                For Each account In accounts
                    tempStr = account.DisplayName.ToString.ToLower
                    If String.Equals(userEmail, tempStr) Then
                        objItem.SendUsingAccount = account
                        ' Only the matching account is released inside the loop, before Exit For.
                        If IsComObject(account) Then ReleaseComObject(account)
                        Exit For
                    End If
                Next
                If IsComObject(ns) Then ReleaseComObject(ns)
                If IsComObject(accounts) Then ReleaseComObject(accounts)

            Catch ex As System.Exception
                MessageBox.Show("SetAccount " & ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Drops the references to the inspector, the Outlook application and the attachments. objItem
    ''' and wordDoc still refer to the last message built.
    ''' </summary>
    Sub CloseDown()
        inspector = Nothing
        ObjOutlook = Nothing
        AttachmentsObj = Nothing
    End Sub

End Class
