' Holds the options for one mail send as plain properties, with no logic of its own. NewEmail
' reads Subject, AttachmentsObj, ContentFile, IndividualEmails, IsGDPR and GDPRObj from it while
' it builds each message.
Imports SpiceLogic.WinHTMLEditor.WinForm

Public Class MailData
    Public Property EmailProvider As String
    Public Property Subject As String
    Public Property LogSubject As String
    Public Property RecipientsList As System.ComponentModel.BindingList(Of Recipient)
    Public Property HTMLContent As String
    Public Property ContentFile As String
    Public Property SentCount As Integer = 0
    Public Property Preview As Boolean = True
    Public Property AttachmentsObj As EmailAttachments
    Public Property RecipientsObj As Recipients3
    ''' <summary>
    ''' Defaults to True, so NewMailItem runs the recipient field substitution unless a caller
    ''' switches it off.
    ''' </summary>
    Public Property IndividualEmails As Boolean = True
    Public Property CC As Boolean = False
    Public Property BCC As Boolean = False
    Public Property CreateCallBacks As Boolean = False
    ''' <summary>
    ''' Has effect only when IndividualEmails is also True. SetGDPR then does nothing while GDPRObj
    ''' is Nothing.
    ''' </summary>
    Public Property IsGDPR As Boolean = False
    Public Property GDPRObj As GDPRSettings = Nothing
    Public Property HTMLEditor As WinFormHtmlEditor
    Public Property WebSignature As String
    Public Property ContentTextFile As String
    Public Property IsSpecEmail As Boolean = False

End Class
