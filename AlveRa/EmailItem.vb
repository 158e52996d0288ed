''' <summary>
''' Holds the settings for one email send: the subject and log subject, the recipients, attachments,
''' signature file, editor controls, content sources, and GDPR and newsletter fields. Every property
''' only stores a value; none has any side effect. Subject, ContentFile, UnsubscribeUrl,
''' TemplateName, ContentTextFile and WordContent start empty, and Source and DaysCount start at 0.
''' All Boolean flags that are given an initial value start False, and the remaining references stay
''' Nothing until set. GetGDPRCredentials.GetCredentials fills SiteCode, CompanyName, Domain, the
''' three URLs and GotGDPRCredentials.
''' </summary>
Public Class EmailItem
    Private subject1 As String = ""
    Private logSubject1 As String
    Private createLogs1 As Boolean = False
    Private recipientObj1 As Recipients
    Private individualEmails1 As Boolean
    Private preview1 As Boolean
    Private salutation1 As String
    Private callBacks1 As Boolean
    Private attachmentsObj1 As EmailAttachments
    Private signatureFile As String
    Private WinFormHtmlEditor1 As SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor
    Private journaler As Journaliser
    Private contentFile1 As String = ""
    Public Property RichEdit As DevExpress.XtraRichEdit.RichEditControl
    Public Property Service As String
    Public Property Source As Integer = 0
    Public Property RTFControl As System.Windows.Forms.RichTextBox
    Public Property Content As String

    Public Property AdHocGDPR As Boolean = False
    Public Property GotGDPRCredentials As Boolean = False
    Public Property IsGDPR As Boolean = False
    Public Property SiteCode As String
    Public Property CompanyName As String
    Public Property AcceptUrl As String
    Public Property DeclineUrl As String
    Public Property UnsubscribeUrl As String = ""
    Public Property Domain As String
    Public Property ServerTemplate As Boolean
    Public Property FromAddress As String
    Public Property TemplateName As String = ""
    Public Property Subject() As String
        Get
            Return subject1
        End Get
        Set(ByVal value As String)
            subject1 = value
        End Set
    End Property
    Public Property LogSubject() As String
        Get
            Return logSubject1
        End Get
        Set(ByVal value As String)
            logSubject1 = value
        End Set
    End Property
    Public Property CreateLogs() As Boolean
        Get
            Return createLogs1
        End Get
        Set(ByVal value As Boolean)
            createLogs1 = value
        End Set
    End Property
    Public Property RecipientObj() As Recipients
        Get
            Return recipientObj1
        End Get
        Set(ByVal value As Recipients)
            recipientObj1 = value
        End Set
    End Property
    Public Property IndividualEmails() As Boolean
        Get
            Return individualEmails1
        End Get
        Set(ByVal value As Boolean)
            individualEmails1 = value
        End Set
    End Property
    Public Property Preview() As Boolean
        Get
            Return preview1
        End Get
        Set(ByVal value As Boolean)
            preview1 = value
        End Set
    End Property
    Public Property Salutation() As String
        Get
            Return salutation1
        End Get
        Set(ByVal value As String)
            salutation1 = value
        End Set
    End Property
    Public Property CreateCallBacks() As Boolean
        Get
            Return callBacks1
        End Get
        Set(ByVal value As Boolean)
            callBacks1 = value
        End Set
    End Property
    Public Property HTMLEditor() As SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor
        Get
            Return WinFormHtmlEditor1
        End Get
        Set(ByVal value As SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor)
            WinFormHtmlEditor1 = value
        End Set
    End Property
    Public Property AttachmentsObj() As EmailAttachments
        Get
            Return attachmentsObj1
        End Get
        Set(ByVal value As EmailAttachments)
            attachmentsObj1 = value
        End Set
    End Property
    Public Property SMTPSignatureFile() As String
        Get
            Return signatureFile
        End Get
        Set(ByVal value As String)
            signatureFile = value
        End Set
    End Property
    Public Property JournalObj() As Journaliser
        Get
            Return journaler
        End Get
        Set(ByVal value As Journaliser)
            journaler = value
        End Set
    End Property
    Public Property ContentFile() As String
        Get
            Return contentFile1
        End Get
        Set(ByVal value As String)
            contentFile1 = value
        End Set
    End Property
    Public Property ApplyNewsletter As Boolean = False
    Public Property DaysCheck As Boolean = False
    Public Property DaysCount As Integer = 0
    Public Property ContentTextFile As String = String.Empty
    Public Property WordContent As String = String.Empty
    Public Property SaveToSentFolder As Boolean
    Public Property IsSpecEmail As Boolean = False

End Class
