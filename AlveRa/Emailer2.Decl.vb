' Emailer2: constructors, working fields and events.
Partial Public Class Emailer2
    Inherits Form

    Public Event EmailerReady As EmailerReadyEventHandler
    Public Event SendCompleted As SendCompletedEventHandler

    ' EmailItem.Source values set by the content tabs: 1 is the HTML editor tab (set at start).
    Public Enum EmailContentSource
        WordFile = 0
        Memory = 2
    End Enum

    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private passedBedo As Boolean
    Private AttachmentsObj As New EmailAttachments
    Private JournaliserObj As New Journaliser
    Private SignaturesObj As EMSignatures
    Private SendGridObj As SendGridMailer
    Private smtpObj As SMTPMailer
    Private smtpForGDPR As SMTPGDPRSender
    Private outlookObj As OutlookMailer
    Private emailClient As Integer
    Private callingDoc As RSObjectModel.Document
    Private SearchMailings As SearchResults2
    Private _RecipObj As Recipients
    Private _GDPRTemplateName As String = ""
    Private vacancyReference As String
    Private mailer1 As String
    Private mailShot, gdpr1, createCandidatesList, hasSalutation, gotSignature As Boolean
    Private includeSalutation As Boolean = True
    Private salutationString As String = ""
    Private templateSMTP As String
    Private logDataText As String
    Private currentFont As String
    Private fontSize As Integer
    Private unicode As System.Text.Encoding = System.Text.Encoding.UTF8
    Private salutes() As String = {"Dear [FirstName],", "Hi [FirstName],", "Dear [Title] [LastName],"}
    Private isReady As Boolean

    Public Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>
    ''' A data source passed in stays the caller's: CloseQuery neither saves nor disposes it.
    ''' </summary>
    Public Sub New(ByVal bedo As BusinessComponent)
        EmailItem1 = New EmailItem With {.Source = 1}
        InitializeComponent()
        passedBedo = bedo IsNot Nothing
        Datasource = If(bedo, RSObjectModel.Application.Factory.GetDataObject)
        RecipientsObj = New Recipients(Datasource)
        _RecipObj = RecipientsObj
        SignaturesObj = New EMSignatures
        With EmailItem1
            .RecipientObj = RecipientsObj
            .AttachmentsObj = AttachmentsObj
            .JournalObj = JournaliserObj
            .HTMLEditor = WinFormHtmlEditor1
        End With
    End Sub

    ' Shown, and EmailerReady after it, are posted once Load has run, so both come after the
    ' caller has set the e-mailer up (IsGDPR is read in Shown).
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf Ready))
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        If isReady Then MyBase.OnShown(e)
    End Sub

    Private Sub Ready()
        isReady = True
        OnShown(EventArgs.Empty)
        RaiseEvent EmailerReady(Me)
    End Sub

End Class
