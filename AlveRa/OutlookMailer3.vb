' Sends Outlook mail to a list of recipients, either one message per recipient or one shared
' message with every recipient added as To, CC or BCC. The constructor starts or attaches to
' Outlook and passes it to a NewEmail helper, which builds each MailItem. Both send methods
' resolve addresses and write the outcome back onto each Recipient through EmailSent, SentStatus
' and IsLogged. ObjOutlook and ObjItem are shared across calls: a COM failure sets ObjOutlook to
' Nothing, after which both send methods return 0 at once. Close should run last, since it shuts
' the helper down, deletes the content file and releases the COM objects.
Imports Microsoft.Office.Interop.Outlook
Imports System.IO
Public Class OutlookMailer3
    Private WithEvents ObjItem As MailItem
    Private WithEvents ObjOutlook As Microsoft.Office.Interop.Outlook.Application
    Private signatureFile As String
    Private version As String = ""
    ''' <summary>
    ''' Path taken from the most recent send call; Close deletes this file.
    ''' </summary>
    Private contentFile As String = ""
    Private NewEmailer1 As NewEmail

    Public Sub New()
        Try
            'Instantiate Outlook Application instance to ObjOutlook object
            ' Binds late by ProgID, so a missing or unreachable Outlook lands in the Catch and
            ' leaves ObjOutlook as Nothing.
            ObjOutlook = CType(CreateObject("Outlook.Application"), Microsoft.Office.Interop.Outlook.Application)
            NewEmailer1 = New NewEmail(ObjOutlook)
        Catch ex As System.Exception
            MessageBox.Show("Please check that Outlook is open")
            ObjOutlook = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Builds one message per recipient that has a non-blank address and Send set, then sends or
    ''' previews it, and returns how many addresses resolved. For example, three recipients, one
    ''' blank, one unresolvable and one good, return 1.
    ''' </summary>
    Public Function SendPersonal(mailInfo As MailData) As Integer
        Dim counter As Integer = 0
        Try
            If ObjOutlook Is Nothing Then Return 0
            Cursor.Current = Cursors.WaitCursor
            contentFile = mailInfo.ContentFile
            For Each recip As Recipient In mailInfo.RecipientsList
                ' Trim runs before the emptiness test, so EmailAddr must not be Nothing.
                If Not String.IsNullOrEmpty(recip.EmailAddr.Trim) Then
                    If recip.Send = True Then
                        recip.IsLogged = False
                        'NewMailItem returns New Mail Item and the signature File address
                        Dim tplItem As Tuple(Of MailItem, String) = NewEmailer1.NewMailItem(recip, mailInfo)
                        Me.ObjItem = tplItem.Item1
                        Dim rec = ObjItem.Recipients.Add(recip.EmailAddr)
                        If rec.Resolve = False Then
                            recip.EmailSent = False
                            recip.SentStatus = "Invalid E-Mail Adddress"
                            ' A draft whose address fails to resolve is discarded without saving,
                            ' so nothing is left behind in Outlook.
                            TryCast(ObjItem, _MailItem).Close(OlInspectorClose.olDiscard)
                            ' Releasing the COM reference for each message frees the Outlook item
                            ' now rather than when the runtime wrapper is finalized.
                            If System.Runtime.InteropServices.Marshal.IsComObject(ObjItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ObjItem)
                            ObjItem = Nothing

                        Else
                            recip.EmailSent = True
                            recip.SentStatus = "sent"
                            ' In preview mode the message is opened for the user instead of sent,
                            ' yet it is still counted and marked sent.
                            If mailInfo.Preview Then
                                ObjItem.Display()

                            Else
                                ObjItem.Send()

                            End If
                            If System.Runtime.InteropServices.Marshal.IsComObject(ObjItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ObjItem)
                            ObjItem = Nothing
                            counter += 1
                        End If

                    End If
                End If
            Next
            Return counter
        Catch ex As System.Runtime.InteropServices.COMException
            MessageBox.Show("Please check that Outlook is open")
            ObjOutlook = Nothing
            Return counter
        Catch ex As System.Exception
            MessageBox.Show("PersonalEmails " + ex.ToString)
            ObjItem = Nothing

        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return counter
    End Function
    ''' <summary>
    ''' Builds a single message for all selected recipients, always displays it rather than sending
    ''' it, and returns how many addresses resolved. Addresses that fail to resolve stay on the
    ''' message but are marked invalid.
    ''' </summary>
    Public Function SendCopies(mailInfo As MailData) As Integer
        Dim counter As Integer = 0

        Try
            If ObjOutlook Is Nothing Then Return 0
            Cursor.Current = Cursors.WaitCursor
            contentFile = mailInfo.ContentFile
            ' When no recipient is flagged Send, no message is created at all.
            If mailInfo.RecipientsList.LongCount(Function(p) p.Send) = 0 Then Return 0
            ' Outlook recipient types are 1 To, 2 CC and 3 BCC; BCC wins when both flags are set,
            ' so CC and BCC both True gives 3.
            Dim rectype As Integer = 1
            If mailInfo.CC Then rectype = 2
            If mailInfo.BCC Then rectype = 3
            Dim tplItem As Tuple(Of MailItem, String) = NewEmailer1.NewMailItem(Nothing, mailInfo)
            Me.ObjItem = tplItem.Item1

            For Each recip As Recipient In mailInfo.RecipientsList
                If Not String.IsNullOrEmpty(recip.EmailAddr.Trim) Then
                    If recip.Send = True Then
                        recip.IsLogged = False
                        Dim rec = ObjItem.Recipients.Add(recip.EmailAddr.Trim)
                        rec.Type = rectype
                        If rec.Resolve = False Then
                            recip.EmailSent = False
                            recip.SentStatus = "Invalid E-Mail Adddress"
                        Else
                            recip.EmailSent = True
                            recip.SentStatus = "sent"

                            counter += 1
                        End If
                    End If
                End If
            Next

            ObjItem.Display()

            ObjItem = Nothing

            Return counter
        Catch ex As System.Runtime.InteropServices.COMException
            MessageBox.Show("Please check that Outlook is open")
            ObjOutlook = Nothing
            Return counter
        Catch ex As System.Exception
            MessageBox.Show("CopiedEmails " + ex.ToString)
            ObjItem = Nothing

        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return counter
    End Function

    ''' <summary>
    ''' Tears down in order: the helper first, then the content file, then any open item, which is
    ''' saved rather than discarded, and finally the Outlook reference. The content file is deleted
    ''' even when Outlook was never reached, because that check comes after the deletion.
    ''' </summary>
    Public Sub Close()
        Try
            If NewEmailer1 IsNot Nothing Then NewEmailer1.CloseDown()
            NewEmailer1 = Nothing

            If Not String.IsNullOrEmpty(contentFile) Then File.Delete(contentFile)
            If ObjOutlook Is Nothing Then Exit Sub

            If ObjItem IsNot Nothing Then
                TryCast(ObjItem, _MailItem).Close(OlInspectorClose.olSave)
                If System.Runtime.InteropServices.Marshal.IsComObject(ObjItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ObjItem)
                ObjItem = Nothing
            End If

            If System.Runtime.InteropServices.Marshal.IsComObject(ObjOutlook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ObjOutlook)
            ObjOutlook = Nothing
            ' Forcing a collection and waiting for finalizers makes the runtime wrappers let go of
            ' Outlook promptly.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As System.Runtime.InteropServices.COMException
            MessageBox.Show(ex.ToString)
        Catch ex2 As System.Exception
            MessageBox.Show(ex2.ToString)

        End Try

    End Sub

End Class
