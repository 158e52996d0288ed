' Holds the program's shared state as one module: lookup DataTables, file and folder paths,
' data-service objects, event-code constants and per-user session flags. TableSetup points the
' lookup fields at named tables inside dsDataSet1 and builds the column schemas of the in-memory
' contact, company and help index tables. It must run once, after dsDataSet1 has been filled and
' before any code reads those fields. ToObject copies a DataRow onto a new object by matching
' column names to property names, and LikeText escapes text for DataTable LIKE filters. Every
' member is Friend or Public at module level, so code anywhere in the assembly reads and replaces
' it directly, with no locking.
Imports System.Data.SqlClient
Imports System.Globalization
Imports AlveRa.BEDataObjects
Imports AlveRa.InterfaceLayer
Imports AlveRa.DAL
Imports GarteLix

Module RRdata

    Friend Key() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}
    Friend IV() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}
    Friend DataServiceVersion As String = Nothing
    Friend IsWindowsXP As Boolean = False
#Region "Data Fields"

    ''' <summary>
    ''' These fields are filled only by TableSetup, and several of them end up referring to the same
    ''' DataTable.
    ''' </summary>
    Friend menuSource As MenuHelper
    Friend dtUsers As DataTable
    Friend dtSectors As DataTable
    Friend dtLocations As DataTable
    Friend dtCounty As DataTable
    Friend dtCountry As DataTable
    Friend dtContactType As DataTable
    Friend dtTitles As DataTable
    Friend dtContactStatus As DataTable
    Friend dtVacancyStatus As DataTable
    Friend dtCandidateStatus As DataTable
    Friend dtPosition As DataTable
    Friend dtVacancyType As DataTable
    Friend dtSourceType As DataTable
    Friend dtJobType As DataTable
    Friend dtKeySkills As DataTable
    Friend dtLogNotes As DataTable
    Friend dtDeskTop As DataTable
    Friend dtPrimarySkills As DataTable
    Friend dtSegments As DataTable
    Friend dtSkills As DataTable
    Friend dtServices As DataTable
    Friend dtSettings As DataTable

#End Region

#Region "PC Constants"

    Friend EmailAddressValidation As Boolean = True
    Friend applicData, programFolder, sEULA, sHelpIndexFile, sHelpStartPage, sWebSitesFile, sRSCVIndexes, connectionsfile As String
    Friend configFoldername As String = ""
    Friend ConfigObject As RSConfiguration
    Friend shortContact As ContactView
    Friend sMyCVs As String
    Friend sNewCVs As String
    Friend sMyVacancies As String
    Friend sMyNotes As String
    Friend sCVsReceived As String
    Friend sMyDocs As String
    Friend hasLogArchive As Boolean = False
    ''' <summary>
    ''' Constants declared without a type take Integer from their literal. Values are reused across
    ''' groups: NewCompany and SearchListClient are both 24, and JobToBoard and SearchListCompany
    ''' are both 30. A bare number therefore does not tell which list it came from.
    ''' </summary>
    Friend Const NewClient = 20
    Friend Const NewCandidate = 21
    Friend Const NewVacancy = 22
    Friend Const VacancyFilled = 23
    Friend Const NewCompany = 24
    Friend Const CVAdded = 25
    Friend Const CVSearchEvent = 26
    Friend Const CVToClient = 27
    Friend Const CandidateToVacancy = 28
    Friend Const InterviewEvent = 29
    Friend Const JobToBoard = 30

    Friend Const SMSText = 31
    Friend Const CallBack = 32
    Friend Const SearchListClient = 24
    Friend Const SearchListCandidate = 25
    Friend Const SearchListCompany = 30
    Friend Const ListingClient = 26
    Friend Const ListingCandidate = 27
    ''' <summary>
    ''' Attachment targets numbered 0 to 3.
    ''' </summary>
    Friend Const AttachContact = 0
    Friend Const AttachVacancy = 1
    Friend Const AttachCompany = 2
    Friend Const AttachUser = 3
#End Region

#Region "Module Globals"
    Friend DisplayForms As DisplayForm
    Friend TeamAccessRules As AccessControl
    Friend TeamSectorList As List(Of String)
    Friend allContactsList As AllContacts
    Friend linkedInList As LinkedInView
    Friend Const CVDB = 1
    Friend SMS As SendSMS = Nothing
    Friend signatureFromRegistry As String
    ''' <summary>
    ''' Captured once, when the module is first initialised, from the culture of the thread running
    ''' at that moment. Later changes to the thread's culture are not reflected here.
    ''' </summary>
    Friend currentCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
#End Region

    Friend Logger1 As Logger
    Friend EmailLogger1 As EMailLogger
    Friend RSEmailerFolder As String
#Region "RSDataFields"
    Friend sDataServerHost As String
    Friend DataServer As RSFunctions1
    Friend DataSave As RSDatasave1
    Friend DataProperties As RSProperties1
    Friend DataFiles As TalraTo
    Friend WinSearch As WDS1

    Friend dtCVs As DataTable
    Friend dsDataSet1 As DataSet
    ''' <summary>
    ''' These tables and lists are created once when the module loads and live for the whole run.
    ''' Contents added to them accumulate until code clears them.
    ''' </summary>
    Friend dsConfiguration As DataSet = New DataSet("RSConfiguration")
    Friend connectionTable As DataTable = New DataTable("Connections")
    Friend dtAddIns As DataTable = New DataTable("RSAddIns")
    Friend dtOutlook As DataTable = New DataTable("Outlook")
    Friend FileServer As DBFiles = New DBFiles
    Friend iDSFlag As Integer = 0
    Friend TelExtension As String = ""
    Friend TelExtPin As String = ""
    Friend DiaryData As DiaryBEDO
    Friend alObjects As ArrayList = New ArrayList
    Friend alContacts As ArrayList = New ArrayList
    Friend alWebSites As ArrayList = New ArrayList
    Friend dtContactsIndex As DataTable = New DataTable("ContactsIndex")
    Friend dtCompaniesIndex As DataTable = New DataTable("CompaniesIndex")
#End Region

    ''' <summary>
    ''' Members are numbered from 0 in declaration order, so Placement is 0 and StatusSet is 23.
    ''' Inserting or reordering members changes the numbers of every member after the change. These
    ''' numbers are unrelated to the same-named constants above: JournalEvent.NewVacancy is 1, while
    ''' the NewVacancy constant is 22.
    ''' </summary>
    Friend Enum JournalEvent
        Placement
        NewVacancy
        AddCV
        AssignCV
        EmailSent
        ToShortlist
        SMSText
        CallBack
        TermsAgreed
        CVSent
        UserLogIn
        UserLogOut
        Interview
        SalesMeet
        NewCandidate
        NewClient
        NewContact
        ContactDeleted
        NewCompany
        CompanyDeleted
        OpenVacancy
        CloseVacancy
        JobSpecSent
        StatusSet
    End Enum

    ''' <summary>
    ''' A typed value for a LIKE filter: * % [ and ] are bracketed, so each is matched as itself,
    ''' and single quotes are doubled.
    ''' </summary>
    Friend Function LikeText(value As String) As String
        ' Worked example: "50%" becomes "50[%]" and "O'Brien" becomes "O''Brien". The bracket pass
        ' never produces quotes, so the order of the two replacements does not change the result.
        Return System.Text.RegularExpressions.Regex.Replace(value, "[*%\[\]]", "[$0]").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Creates a T through its parameterless constructor and walks the row's columns. Each column
    ''' is written to the public instance property with exactly the same name; GetProperty matches
    ''' case-sensitively by default. Columns with no matching property are ignored, and DBNull cells
    ''' leave whatever value the constructor set. A value that Convert.ChangeType cannot turn into
    ''' the property's type throws, and the exception leaves the method.
    ''' </summary>
    Public Function ToObject(Of T As New)(ByVal dataRow As DataRow) As T
        Dim obj As T = New T()
        For Each column As DataColumn In dataRow.Table.Columns
            Dim prop As Reflection.PropertyInfo = obj.GetType().GetProperty(column.ColumnName)
            If prop IsNot Nothing AndAlso Not IsDBNull(dataRow(column)) Then
                Dim value As Object = Convert.ChangeType(dataRow(column), prop.PropertyType)
                prop.SetValue(obj, value, Nothing)
            End If
        Next
        Return obj
    End Function

    ''' <summary>
    ''' Links the lookup fields to tables in dsDataSet1 by name, then adds columns to the index
    ''' tables. A name missing from the DataSet leaves its field as Nothing. Because the column
    ''' additions go to module-level tables, a second call would try to add duplicate column names
    ''' and throw.
    ''' </summary>
    Friend Sub TableSetup()
        Try
            menuSource = New MenuHelper
            dtUsers = dsDataSet1.Tables("Users")
            dtSectors = dsDataSet1.Tables("Sectors")
            dtLocations = dsDataSet1.Tables("Locations")
            dtCounty = dsDataSet1.Tables("Counties")
            dtCountry = dsDataSet1.Tables("Countries")
            dtContactType = dsDataSet1.Tables("Type")
            dtTitles = dsDataSet1.Tables("Titles")
            ' Contact, vacancy and candidate status all reference the single "Status" table.
            ' Likewise, "Type" serves four fields and "Skills" serves three, so a change made
            ' through one field is seen through the others.
            dtContactStatus = dsDataSet1.Tables("Status")
            dtVacancyStatus = dsDataSet1.Tables("Status")
            dtCandidateStatus = dsDataSet1.Tables("Status")
            dtPosition = dsDataSet1.Tables("JobTitles")
            dtVacancyType = dsDataSet1.Tables("Type")
            dtSourceType = dsDataSet1.Tables("Type")
            dtJobType = dsDataSet1.Tables("Type")
            dtKeySkills = dsDataSet1.Tables("Skills")
            dtLogNotes = dsDataSet1.Tables("LogNotes2")
            dtDeskTop = dsDataSet1.Tables("DeskTop")
            dtPrimarySkills = dsDataSet1.Tables("Skills")
            dtSegments = dsDataSet1.Tables("Segments")
            dtSkills = dsDataSet1.Tables("Skills")
            dtServices = dsDataSet1.Tables("Services")
            dtSettings = dsDataSet1.Tables("Settings")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' Tables in the DataSet inherit this setting unless they set their own. String comparisons
        ' in Select, filters and sorts then ignore case.
        dsDataSet1.CaseSensitive = False
        Dim column(1) As DataColumn
        ' This table is not part of dsDataSet1, so case-insensitivity has to be set on it
        ' directly.
        dtContactsIndex.CaseSensitive = False
        ' A DataColumn can belong to only one table, so a fresh instance is created before every
        ' Add rather than reusing the previous one.
        Dim mycolumn As New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "ContactId"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.Int32")
        mycolumn.ColumnName = "Descriptor"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "DisplayName"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "Type"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "LastName"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "Username"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "Company"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "JobTitle"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "Postcode"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn

        mycolumn.DataType = System.Type.GetType("System.Boolean")
        mycolumn.ColumnName = "Restricted"
        dtContactsIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "AccessList"
        dtContactsIndex.Columns.Add(mycolumn)
        ' From here on, the new columns go to dtCompaniesIndex, which also carries the Restricted
        ' and AccessList pair used by the contact index.
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "CompanyId"
        dtCompaniesIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "CompanyName"
        dtCompaniesIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "Sector"
        dtCompaniesIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "Location"
        dtCompaniesIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.Boolean")
        mycolumn.ColumnName = "Restricted"
        dtCompaniesIndex.Columns.Add(mycolumn)
        mycolumn = New DataColumn
        mycolumn.DataType = System.Type.GetType("System.String")
        mycolumn.ColumnName = "AccessList"
        dtCompaniesIndex.Columns.Add(mycolumn)
        ' dtHelpIndex is declared further down the module. Module field initialisers run before
        ' any member is used, however, so the table already exists when this code executes.
        Dim myHelpColumn2 As New DataColumn
        myHelpColumn2.DataType = System.Type.GetType("System.String")
        myHelpColumn2.ColumnName = "Module"
        dtHelpIndex.Columns.Add(myHelpColumn2)
        myHelpColumn2 = New DataColumn
        myHelpColumn2.DataType = System.Type.GetType("System.String")
        myHelpColumn2.ColumnName = "Keyword"
        dtHelpIndex.Columns.Add(myHelpColumn2)
        myHelpColumn2 = New DataColumn
        myHelpColumn2.DataType = System.Type.GetType("System.String")
        myHelpColumn2.ColumnName = "FileName"
        dtHelpIndex.Columns.Add(myHelpColumn2)
    End Sub

    Friend sThisPCName As String
    ''' <summary>
    ''' It gets its Module, Keyword and FileName columns from TableSetup.
    ''' </summary>
    Friend dtHelpIndex As DataTable = New DataTable
    Friend alHelpIndex As ArrayList = New ArrayList
    Friend sLogInName As String = ""
    Friend TeamMembers As List(Of String) = New List(Of String)
    Friend PersonalViewsOnly As Boolean = False
    Friend alTempFiles As List(Of String) = New List(Of String)
    Friend lotusSignatureFile As String = ""
    ''' <summary>
    ''' Built once at module load from the user's Documents folder. The separators in the appended
    ''' part are forward slashes.
    ''' </summary>
    Friend signatureFile As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "/RSFormSettings/OutlookSignature.docx"
    Friend UserActivityRecording As Boolean = False
    Friend ActivityObject As UserActivity = Nothing
    Friend userId As String
    Friend sShortUser As String
    Friend bTutorials As Boolean
    Friend twitterEnabled As Boolean = False
    Friend vacancyInView As String = String.Empty
    Friend vacancyInViewId As String = String.Empty

    ''' <summary>
    ''' These relative folder names end in a backslash, so appending a file name to them gives a
    ''' path with no extra separator.
    ''' </summary>
    Friend sCVDB As String = "CVDatabase\"
    Friend sCVDBText As String = ""
    Friend sCVSummaries As String = "CVSummaries\"
    Friend sVacancyDB As String = "Vacancies\"
    Friend sSecurityCode As String = ""
    Friend IsEVRORO As Boolean = False
    Friend isContractorCo As Boolean = False
    Public bFloating As Boolean = True
    Friend frmDeskTop As Desktop2 = Nothing
    Friend RandomNo As MsdnMag.CryptoRandom

End Module
