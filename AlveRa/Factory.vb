' Builds the application's forms, panels and helper objects on request and hands out objects that
' live elsewhere, so callers can get them without creating them directly. Most Get methods return
' a fresh instance built from the given Id or options, while several return objects already held
' by RRdata or by globals such as Logger1, FileServer and dtUsers. Add-in objects such as the
' mailer, SMS, e-shot and invoicing objects are typed as Object and are only stored here: a caller
' must assign each one before another part of the program reads it back. Show methods open forms
' through DisplayForms.ShowForm, and the postcode lookup is created once and then reused.
Imports Crownwood.DotNetMagic.Controls
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports System.EventArgs
Imports RSObjectModel
Imports vbReport.frmReport
Imports vbReport.diaReportChoice
Imports TwitterAccess
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWaitForm
Imports System.Windows.Forms
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraTab
Imports Contact2020
Imports SendGrid
Imports RestSharp
Public Class Factory

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Created on the first PostcodeLookup call and reused by every later call on this Factory
    ''' instance.
    ''' </summary>
    Dim postCodeLookupService As PostcodeLookup = Nothing

    Public Property ContactNew As Contact2020.Contact2020

    Public Property Contact2020Form As Contact2020.Form1
    Public Property TabController1 As TabController

#Region "All- Objects"

    ''' <summary>
    ''' These late-bound add-in holders start as Nothing and only change when a caller assigns them
    ''' through the matching property below; Factory never constructs them.
    ''' </summary>
    Dim invoiceObject As Object
    Dim smsAddInObject As Object
    Dim eshotObject As Object = Nothing
    Dim donkyObj1 As Object = Nothing
    Dim sendGridObject As Object = Nothing
    Dim xEmailer1 As Object = Nothing
    Dim phoneObj1 As Object

    Public Property XMailer As Object
        Get
            Return xEmailer1
        End Get
        Set(ByVal value As Object)
            xEmailer1 = value
        End Set
    End Property

    ''' <summary>
    ''' Finds the tab that hosts the given document and brings it forward so the user can return to
    ''' it.
    ''' </summary>
    <CLSCompliant(False)> Public Sub EmailerBackTab(ByRef doc As RSObjectModel.Document)
        Dim t As RSObjectModel.ItemBase = RSObjectModel.Application.Tabs.GetTabForDocument(doc)
        t.Show()
    End Sub

    ''' <summary>
    ''' Capitalises the first character and the character just after the first space, leaving every
    ''' other character unchanged and lowercase letters elsewhere untouched. For example, "hello big
    ''' world" gives IndexOf = 5, so nextInt = 6 and the result is "Hello Big world". With no space,
    ''' IndexOf returns -1, nextInt becomes 0 and only the first character is raised.
    ''' </summary>
    Public Function UpperFirst(ByVal str As String) As String
        If String.IsNullOrEmpty(str) Then
            Return ""
        End If

        'Putting in Legionella etc has issues.. just make first letter capital
        Dim nextInt = 0
        ' Only the first space is found, so a third or later word keeps its original case.
        nextInt = str.IndexOf(" ")
        nextInt += 1
        Dim c As Char
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer = 0

        For Each c In str
            If i = 0 Then
                sb.Append(Char.ToUpper(c))
            Else
                If Not i = nextInt Then
                    sb.Append(c)
                Else
                    sb.Append(Char.ToUpper(c))
                End If
            End If
            i += 1
        Next

        ' Trimming happens after capitalisation, so with a leading space (" ab") the space is at
        ' 0, index 1 is raised, and the result is "Ab".
        Return sb.ToString.Trim
    End Function

    Public Sub ShowMyCandidates()
        DisplayForms.ShowForm(GetType(Listing2), "My Candidates", 2)
    End Sub

    Public Function AllContactsList() As AllContacts
        Return RRdata.allContactsList
    End Function

    Public Function GetLogger() As Logger
        Return Logger1
    End Function

    Public Function GetPDFCVForm() As PDFCV
        Return New PDFCV
    End Function

    Public Function GetLongListForm() As CandidateVacancies
        Return New CandidateVacancies("LongList")
    End Function

    Public Function GetInterviews() As InterviewsTab
        Return New InterviewsTab(2)
    End Function

    Public Function GetNewInterview(ByVal data As BusinessComponent, ByVal Id As String) As NewInterview
        Return New NewInterview(data, Id)
    End Function

    Public Function GetProfiles() As ProfilesTab
        Return New ProfilesTab(2)
    End Function

    Public Function GetGDPRForm() As GDPRTab
        Return New GDPRTab
    End Function


    Public Function GetCVSummary(ByVal Id As String) As C2Summary
        Return New C2Summary(Id)
    End Function


    Public Function Contact3PersonalPanel(ByVal cnt As Contact, ByVal ds As BusinessComponent) As Contact3
        Return New Contact3(cnt, ds)
    End Function

    Public Function Contact3Obj(ByVal Id As String, ByVal name As String) As Contact2020.Contact2020
        Return New Contact2020.Contact2020(Id, name)
    End Function

    Public Function JournaliserObj() As Journaliser
        Return New Journaliser
    End Function


    Public Function GDPRCredentials() As GetGDPRCredentials
        Return New GetGDPRCredentials()
    End Function

    Public Function ListSelector() As ListSelection
        Return New ListSelection(2)
    End Function

    Public Function OpenOutlookDirect(ByVal sender As Object, ByVal Id As String, ByVal email As String, ByRef bedo As BusinessComponent) As OutlookDirect
        Return New OutlookDirect(sender, Id, email, bedo)
    End Function

    Public Function SendGridMailer() As SendGridEmailer
        Return New SendGridEmailer
    End Function

    Public Property SendGridObj As Object
        Get
            Return sendGridObject
        End Get
        Set(ByVal value As Object)
            sendGridObject = value
        End Set
    End Property

    Public Function GetMarketMap(ByVal Id As String) As Object
        Return New MarketMapEdit(Id)
    End Function

    Public Function GetMMObject() As Object
        Return New MMObject()
    End Function

    Public Property PhoneObj As Object
        Get
            Return phoneObj1
        End Get
        Set(ByVal value As Object)
            phoneObj1 = value
        End Set
    End Property

    Public Function GetBSClientData(ByVal Id As String) As BSClientData
        Return New BSClientData(Id)
    End Function

    Public ReadOnly Property DBFileServer As DBFiles
        Get
            Return FileServer
        End Get
    End Property

    Public Property DonkyObj() As Object
        Get
            Return donkyObj1
        End Get
        Set(ByVal value As Object)
            donkyObj1 = value
        End Set
    End Property


    Public Property EShotObj() As Object
        Get
            Return eshotObject
        End Get
        Set(ByVal value As Object)
            eshotObject = value
        End Set
    End Property

    Public Property SMSObj As Object
        Get
            Return smsAddInObject
        End Get
        Set(ByVal value As Object)
            smsAddInObject = value
        End Set
    End Property

    Public Property Invoicer As Object
        Get
            Return invoiceObject
        End Get
        Set(ByVal value As Object)
            invoiceObject = value
        End Set
    End Property
    Public Function GetEmailDocuments() As Object
        Return New EmailDocuments()
    End Function

#End Region
#Region "All- Classes"
    Public Function GetSkillSelector(ByVal param As Integer) As Object
        Return New SelectSkills(param)
    End Function
    ''' <summary>
    ''' The dictionary is passed ByRef to the selector, which receives the caller's own collection
    ''' of column names and visibility flags.
    ''' </summary>
    Public Function GetColumnSelector(ByRef colsList As System.Collections.Generic.Dictionary(Of String, Boolean)) As SelectCols
        Return New SelectCols(colsList)
    End Function

    Public Function GetOfferForm(ByVal Id As String) As OfferDetails
        Return New OfferDetails(Id)
    End Function

    Public Function GetDataObject() As BusinessComponent
        Return New BusinessComponent
    End Function

    Public Function GetDalroNor() As DalroNor
        Return New DalroNor
    End Function

    Public Function GetContactName(ByVal Id As String) As ContactName
        Return New ContactName(Id)
    End Function

    Public Function GetContactAddress(ByVal Id As String, ByVal type As String, ByRef bedo As BusinessComponent) As ContactAddress
        Return New ContactAddress(Id, type, bedo)
    End Function

    Public Function GetSkills() As Skills
        Return New Skills
    End Function

    Public Function GetContactRefs(ByVal Id As String) As ContactRefs
        Return New ContactRefs(Id)
    End Function

    Public Function GetBankForm(Id As String) As BankForm
        Return New BankForm(Id)
    End Function

    Public Function GetC3CallBack(ByVal Id As String, ByVal diaryOption As Integer) As C3CallBack
        Return New C3CallBack(Id, diaryOption)
    End Function

    Public Function GetQuickText(No As String) As QuickText
        Return New QuickText(No)
    End Function

    Public Function GetContactCalls(ByVal Id As String) As ContactCalls
        Return New ContactCalls(Id)
    End Function
    Public Function GetMailer(ByVal Id As String) As Mailer
        Return New Mailer(Id)
    End Function
    Public Function GetContactMore(ByVal Id As String) As ContactMore
        Return New ContactMore(Id)
    End Function

    Public Function GetLogPanel(ByVal logType As Integer) As LogPanel
        Return New LogPanel(logType)
    End Function

    Public Function GetContactNotes(ByVal formType As String) As ContactNotes
        Return New ContactNotes(formType)
    End Function

    ''' <summary>
    ''' Returns whatever ShowForm returns for the Browser form rather than building one here.
    ''' </summary>
    Public Function GetBrowserRef() As Browser
        Return DisplayForms.ShowForm(GetType(Browser), "Browser")
    End Function

    Public Function GetReconcile(ByVal tbl As DataTable) As Reconcile
        Return New Reconcile(tbl)
    End Function

    Public Function GetDBError(ByVal tbl As DataTable) As DBError
        Return New DBError(tbl)
    End Function

    Public Function Skills(ByVal Id As String) As Skills
        Return New Skills(Id)
    End Function

    Public Function GetClientTerms(ByVal Id As String) As Object
        Return New ClientTerms(Id)
    End Function

    Public Function OpenEmailTab() As Emailer2
        Return DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer")
    End Function

#End Region
#Region "Webservices"

    ''' <summary>
    ''' Lazily creates the lookup object so later callers share one instance.
    ''' </summary>
    Public Function PostcodeLookup() As PostcodeLookup
        If postCodeLookupService Is Nothing Then
            postCodeLookupService = New PostcodeLookup()
        End If
        Return postCodeLookupService
    End Function


#End Region
#Region "MiscStuff"

    ''' <summary>
    ''' Rows.Find looks up the current userId by the table's primary key; it returns Nothing when no
    ''' row matches and throws if dtUsers has no primary key.
    ''' </summary>
    Public Function GetUserRecord() As DataRow
        Return dtUsers.Rows.Find(userId)
    End Function

    ''' <summary>
    ''' Builds a key of the form six digits, four digits, then the year offset directly followed by
    ''' the day of the year. Random.Next excludes its upper bound, so the parts range over 100000 to
    ''' 999998 and 1000 to 9998.
    ''' </summary>
    Public Function GetStringKey() As String
        Try
            ' Subtraction binds tighter than &, so Now.Year - 2000 is computed as a number before
            ' it is joined to the string, and the day of the year is not zero-padded.
            Return RandomNo.Next(100000, 999999).ToString & "-" & RandomNo.Next(1000, 9999).ToString & "-" & Now.Year - 2000 & Now.DayOfYear.ToString
        Catch ex As Exception
            ' If building the key throws, the current time as an OLE Automation date string is
            ' returned instead.
            Return Now.ToOADate.ToString
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so this returns Object holding ShowForm's result; desc is passed
    ''' through to the form along with the Id.
    ''' </summary>
    Public Function ShowContact(ByVal Id As String, ByVal name As String, ByVal desc As Integer)
        Return DisplayForms.ShowForm(GetType(Contact2), name, Id, desc)
    End Function

    Public Function ShowCompany(ByVal Id As String, ByVal companyName As String)
        Return DisplayForms.ShowForm(GetType(Company2), companyName, Id)
    End Function

    Public Function ShowVacancy(ByVal Id As String, ByVal companyName As String)
        Return DisplayForms.ShowForm(GetType(Vacancy3), companyName, Id)
    End Function

    Public ReadOnly Property ProgramFiles As String
        Get
            Return RRdata.programFolder
        End Get
    End Property

    Public Function GetWebVacancyService() As AlveRa.WebSiteVacancies.Service1
        Return New AlveRa.WebSiteVacancies.Service1
    End Function

    Public Function GetConfigObject() As RSConfiguration
        Return RRdata.ConfigObject
    End Function

    Public Function GetLogItem(ByVal sender As LogHandler, ByVal key As String) As LogItem
        Return New LogItem(sender, key)
    End Function

    Public Function GetLogItem2(ByVal Id As String, ByVal newLog As Boolean, ByVal name As String) As Object
        Return New LogItem2(Id, newLog, name)
    End Function


    Public Function GetLogHandler() As LogHandler
        Return New LogHandler
    End Function

    Public Function GetLogHandler(Id As String) As LogHandler
        Return New LogHandler(Id)
    End Function

    Public Function GetAttachments(ByRef bedo As Object) As C3Attachment
        Return New C3Attachment(bedo)
    End Function


    Public Function GetMenuSource() As MenuHelper
        Return RRdata.menuSource
    End Function

    Public Function GetSearchMailings() As SearchGUI
        Return DisplayForms.ShowForm(GetType(SearchGUI), "Search")
    End Function

    ''' <summary>
    ''' TeamCode is set to an empty string first, so it is never left unset when no team access
    ''' rules are loaded.
    ''' </summary>
    Public Function GetSearchObj() As Search
        Dim search As New Search()
        search.TeamCode = ""
        If Not TeamAccessRules Is Nothing Then
            search.TeamCode = TeamAccessRules.GetTeamCode
        End If
        Return search
    End Function

    Public Function GetSearchItem() As SearchItem2
        Return New SearchItem2
    End Function

    Public Function GetSearchCollection() As SearchCollection
        Return New SearchCollection
    End Function

    Public Function GetSearchItemCollection() As SearchItemCollection
        Return New SearchItemCollection
    End Function

    Public Function GetClearances(ByVal Id As String) As Certifications1
        Return New Certifications1(Id)
    End Function

    Public Function GetDisciplines() As SelectDisciplines
        Return New SelectDisciplines
    End Function

    Public Function GetSectors() As SelectSector
        ' The sector selector is told whether to show team sectors from the application settings.
        Return New SelectSector(RSObjectModel.Application.Settings.ShowTeamSectors)
    End Function

    Public Function GetJobTitles() As SelectJobTitle
        Return New SelectJobTitle
    End Function

    Public Sub RSClose()
        End
    End Sub

    Public Function GetUsersExplorer() As UsersExplorer
        Return New UsersExplorer
    End Function

#End Region


End Class
