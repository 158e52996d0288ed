' The constructor creates the collections that the properties return and opens Outlook with one
' new mail item, so objItem exists before any other member runs. Send then fills that single item
' in order: recipients, subject, the template body, its fields, attachments and account. Calling
' Send again would reuse the same item.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Word = Microsoft.Office.Interop.Word

' EmailDocuments: the mail item it builds, and Send.
Partial Public Class EmailDocuments

    Public Sub New()
        stringItems1 = New Dictionary(Of String, String)
        recipients1 = New Dictionary(Of String, String)
        attachmentTypes1 = New List(Of Integer)
        attachedFiles1 = New List(Of String)
        objOutlook = New Outlook.Application
        objItem = CType(objOutlook.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
    End Sub

    ''' <summary>
    ''' Sends one mail to every address in Recipients: the FileName template with its «fields»
    ''' filled from StringItems, the image and requested attachments, from the user's account.
    ''' EmailSent reports the outcome.
    ''' </summary>
    Public Sub Send()
        Try
            For Each address As String In recipients1.Values
                objItem.Recipients.Add(address)
            Next
            objItem.Subject = Subject
            inspector = objItem.GetInspector
            wordDoc = CType(inspector.WordEditor, Word.Document)
            wordDoc.Activate()
            wordDoc.Application.Selection.Range.InsertFile(FileName)
            ' The fields are copied to a list before any is typed over, so the loop never walks
            ' the collection that typing changes.
            For Each fld As Word.Field In wordDoc.Fields.Cast(Of Word.Field).ToList()
                fld.Select()
                Dim sel As Word.Selection = wordDoc.Application.Selection
                If sel.Type = Word.WdSelectionType.wdSelectionNormal AndAlso sel.Text.Length >= 3 Then
                    ' A field showing "«Name»" gives the key "Name".
                    Dim key As String = sel.Text.Substring(1, sel.Text.Length - 2)
                    If stringItems1.ContainsKey(key) Then sel.TypeText(If(String.IsNullOrEmpty(stringItems1(key)), " ", stringItems1(key)))
                End If
            Next
            objItem.BodyFormat = Outlook.OlBodyFormat.olFormatHTML
            If Not String.IsNullOrEmpty(ImageFileName) Then objItem.Attachments.Add(ImageFileName)
            AddAttachments()
            AddAttachedFiles()
            AddOtherFiles()
            SetAccount()
            objItem.Send()
            RaiseEvent EmailSent(True)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            RaiseEvent EmailSent(False)
        End Try
    End Sub

End Class
