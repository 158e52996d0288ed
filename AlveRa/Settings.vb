' Maps each RowId-marked property onto a row of the shared Settings table by reflection, so a new
' stored setting needs only a property, its attribute and its default. The first ReadValues call
' records each property's initializer value as its default before any row overwrites it.
' WriteValues compares against those defaults and the stored values so that only real changes
' touch the table, and SaveChanges sends just the table's change set to the data server.
' RefreshSettings saves, reloads the whole table and reads again, while SetTeamSectors rereads the
' user's values after a log-in and rebuilds the allowed locations and team sector list.
Imports System.Reflection

''' <summary>
''' The program's settings object (RSObjectModel.Application.Settings). Each property marked
''' RowId lives in the Settings-table row with that Id (a user's own value: that Id and his
''' UserId): a Boolean in BoolValue1 (a row with it empty counts as on), an Integer in IntValue1,
''' a String in StrValue1. No row means the default given here. Values are read when created and
''' after each log-in (SetTeamSectors); SaveChanges writes the changed ones back.
''' </summary>
Public Class Settings

    ''' <summary>
    ''' Ids 300 to 409 are company-wide: one row per Id, matched whatever its UserId. The
    ''' initializer is the default used when no row exists; a Boolean without one defaults to False.
    ''' </summary>
    <RowId(300)> Public Property AddInsFolder As String = ""
    <RowId(301)> Public Property AllowAddSkills As Boolean
    <RowId(302)> Public Property AllowEditCV As Boolean
    <RowId(303)> Public Property AllowExportToClipboard As Boolean
    <RowId(304)> Public Property AllowRestrictedAccess As Boolean
    <RowId(305)> Public Property ApplyEmailDaysRule As Boolean
    <RowId(306)> Public Property ApplyTeamRules As Boolean
    <RowId(307)> Public Property BCCSenderSMTP As Boolean
    <RowId(308)> Public Property BulkEMailRuleDays As Integer = 30
    <RowId(309)> Public Property BulkEmailLimit As Integer = 500
    <RowId(310)> Public Property CVsToAssignedFolder As Boolean
    <RowId(311)> Public Property CallBacksToUserCalendar As Boolean
    <RowId(312)> Public Property CanChangeUsername As Boolean
    <RowId(314)> Public Property CanGuestSaveChanges As Boolean
    <RowId(315)> Public Property CandidateAltContact As Boolean
    <RowId(316)> Public Property CandidateCustomData As Boolean
    <RowId(317)> Public Property CandidateMandatorySkillsCount As Integer
    <RowId(318)> Public Property CandidateNewsletter As Boolean
    <RowId(319)> Public Property CandidatesNotesLength As Integer = 32767
    <RowId(320)> Public Property ChangeOnHoldToCallBack As Boolean
    <RowId(321)> Public Property CheckListCol1 As String = "Has Item"
    <RowId(322)> Public Property CheckListCol2 As String = "Not Applicable"
    <RowId(323)> Public Property CheckUKPostcode As Boolean
    <RowId(324)> Public Property ClientInheritsSkills As Boolean
    <RowId(325)> Public Property ClientMandatorySkillsCount As Integer
    <RowId(326)> Public Property ClientNewsletter As Boolean
    <RowId(327)> Public Property ClientsById As Boolean
    <RowId(328)> Public Property CompanyCustomData As Boolean
    <RowId(329)> Public Property CompanyName As String = ""
    <RowId(330)> Public Property CompanyShortForm As String = ""
    <RowId(331)> Public Property CompanyStatusAction As Boolean
    <RowId(332)> Public Property ComplianceTabName As String = "Compliance"
    <RowId(333)> Public Property ConsolidatedNotes As Boolean
    <RowId(334)> Public Property ContractsToPlacements As Boolean
    <RowId(335)> Public Property DiaryTextLength As Integer = 32767
    <RowId(336)> Public Property DisableNewInterviewButtons As Boolean
    <RowId(337)> Public Property EditTelsByForm As Boolean
    <RowId(338)> Public Property EmailBasicLimit As Integer = 25
    <RowId(339)> Public Property EmailMonitorAddress As String = ""
    <RowId(340)> Public Property EmailOwnContactsOnly As Boolean
    <RowId(341)> Public Property EnablePrimarySkills As Boolean
    <RowId(342)> Public Property ExportEmailsForOutlook As Boolean
    <RowId(343)> Public Property GetCompanySubSectors As Boolean
    <RowId(344)> Public Property GoogleMapRef As String = "google.co.uk"
    <RowId(345)> Public Property HasCandidateUserControl As Boolean
    <RowId(346)> Public Property HasClientUserControl As Boolean
    <RowId(347)> Public Property HasRestricted As Boolean
    <RowId(348)> Public Property HasVacancyUserControl As Boolean
    <RowId(349)> Public Property InheritCompanyUsername As Boolean
    <RowId(350)> Public Property InnovateKey As String = ""
    <RowId(351)> Public Property InnovatePartnerId As String = ""
    <RowId(352)> Public Property IsBraviVan As Boolean
    <RowId(353)> Public Property IsCoreCompany As Boolean
    <RowId(354)> Public Property IsCyraVik As Boolean
    <RowId(355)> Public Property IsDradeLioGroup As Boolean
    <RowId(356)> Public Property IsEnergize As Boolean
    <RowId(357)> Public Property IsEngageEducation As Boolean
    <RowId(358)> Public Property IsExpressDatabase As Boolean
    <RowId(359)> Public Property IsGallera As Boolean
    <RowId(360)> Public Property IsGalleraPolandGroup As Boolean
    <RowId(361)> Public Property IsNorveRen As Boolean
    <RowId(362)> Public Property IsPrilaVo As Boolean
    <RowId(363)> Public Property IsQuataRex As Boolean
    <RowId(364)> Public Property IsSPS As Boolean
    <RowId(365)> Public Property IsSolsano As Boolean
    <RowId(366)> Public Property IsSupplyRoom As Boolean
    <RowId(367)> Public Property IsTaldalio As Boolean
    <RowId(368)> Public Property JobTitleMustSelect As Boolean
    <RowId(369)> Public Property Journal27OnCVSentTicked As Boolean
    <RowId(370)> Public Property LinkedInUrlChange As Boolean
    <RowId(371)> Public Property ListAllContacts As Boolean
    <RowId(372)> Public Property LocationView As Boolean
    <RowId(373)> Public Property LogVacancyChange As Boolean
    <RowId(374)> Public Property MandatoryBulkEmailRule As Boolean
    <RowId(375)> Public Property MandatoryCompanySkills As Boolean
    <RowId(376)> Public Property MandatoryEmailAddress As Boolean
    <RowId(377)> Public Property MandatoryStatus As String = ""
    <RowId(378)> Public Property MandatoryToAll As Boolean
    <RowId(379)> Public Property MustHaveNewsletter As Boolean
    <RowId(380)> Public Property NameFormPopup As Boolean
    <RowId(381)> Public Property NewCandidateStatus As String = ""
    <RowId(382)> Public Property NewClientStatus As String = ""
    <RowId(383)> Public Property NewCompanyStatus As String = ""
    <RowId(384)> Public Property NewsletterByManager As Boolean
    <RowId(385)> Public Property OutlookDirect As Boolean
    <RowId(386)> Public Property PostcodeService As Boolean
    <RowId(387)> Public Property PostcodeServiceAccount As String = ""
    <RowId(388)> Public Property PostcodeServiceLicense As String = ""
    <RowId(389)> Public Property ProximityCountry As String = "UK"
    <RowId(390)> Public Property RecordLogInLogOut As Boolean
    <RowId(391)> Public Property RetrieveContactLogs As Boolean
    <RowId(392)> Public Property SMSManagerOnly As Boolean
    <RowId(393)> Public Property SaleSupportRecords As Boolean
    <RowId(394)> Public Property SaveLogsViaBedo As Boolean
    <RowId(395)> Public Property SearchEngine As String = "WDS"
    <RowId(396)> Public Property SearchSkillsByName As Boolean
    <RowId(397)> Public Property SectorMenuOnly As Boolean
    <RowId(398)> Public Property SendGridForSingleEmail As Boolean
    <RowId(399)> Public Property SetCallBacks As Boolean
    <RowId(400)> Public Property ShowBlacklist As Boolean
    <RowId(401)> Public Property ShowCompanyBanner As Boolean
    <RowId(402)> Public Property ShowComplianceTab As Boolean
    <RowId(403)> Public Property ShowTargetList As Boolean
    <RowId(404)> Public Property ShowWebNotesInTab As Boolean
    <RowId(405)> Public Property SpecialSubjectInEmail As Boolean
    <RowId(406)> Public Property TruncateEmailAddresses As Boolean
    <RowId(407)> Public Property UseAkaSalutation As Boolean
    <RowId(408)> Public Property UserNameInTodayPage As Boolean
    <RowId(409)> Public Property VacancyCustomData As Boolean

    ''' <summary>
    ''' For these values FindRow matches only the row whose UserId is the current user, so each user
    ''' keeps a row of his own under the same Id, and NewRow stamps UserId and Username.
    ''' </summary>
    <RowId(450, True)> Public Property AddCallBacksToOutlook As Boolean
    <RowId(451, True)> Public Property CallBackReminders As Boolean
    <RowId(452, True)> Public Property CompanyTabOnLoad As String = "About"
    <RowId(453, True)> Public Property DefaultSignatureFile As String = ""
    <RowId(454, True)> Public Property InterviewsToOutlook As Boolean
    <RowId(455, True)> Public Property MyDiscipline As String = ""
    <RowId(456, True)> Public Property MySalutation As String = ""
    <RowId(457, True)> Public Property MySector As String = ""
    <RowId(458, True)> Public Property QueryOnClose As Boolean
    <RowId(459, True)> Public Property ReminderTime As Integer = 15
    <RowId(460, True)> Public Property SendGridMail As Boolean
    <RowId(461, True)> Public Property ShowAvailability As Boolean
    <RowId(462, True)> Public Property ShowCandidatesInCompany As Boolean
    <RowId(463, True)> Public Property ShowCompaniesInExplorer As Boolean
    ''' <summary>
    ''' Evaluated when the object is created, so the default folder follows RRdata.configFoldername
    ''' as it is at that moment.
    ''' </summary>
    <RowId(464, True)> Public Property SignaturePath As String = RRdata.configFoldername & "Signatures\"
    <RowId(465, True)> Public Property UIStyle As String = "Office 2003"
    <RowId(466, True)> Public Property VacancyTabOnLoad As String = "Details"

    ' for this session only
    Public Property ShowNotesInTab As Boolean
    ''' <summary>
    ''' Set once in the constructor: True when a sector named "common", in any letter case, exists.
    ''' </summary>
    Public Property IsCommonInstalled As Boolean
    ' lower-case locations the user may see (with "" for none); Nothing when the user has no limit
    Public Property AllowedLocations As List(Of String)

    ' the counter row of vacancy numbers (IntValue1) and the user's allowed-location rows (StrValue1)
    Private Const VacancyCounter As Integer = 480
    ''' <summary>
    ''' Neither constant is on a property, so these rows are read and written only by the code
    ''' below, never by ReadValues or WriteValues.
    ''' </summary>
    Private Const AllowedLocation As Integer = 481
    ' the session default of ShowNotesInTab is off while this row exists (ContactNotes.vb)
    Private Const NotesInFullTab As Integer = 90

    ''' <summary>
    ''' Each stored property's initializer value, captured by the first ReadValues; WriteValues and
    ''' Stored look values up here, so both groups must be read before any write, as the constructor
    ''' does.
    ''' </summary>
    Private ReadOnly defaults As New Dictionary(Of String, Object)

    Public Sub New()
        ReadValues(False)
        ReadValues(True)
        ' Any row with that Id counts, whatever its UserId.
        ShowNotesInTab = RRdata.dtSettings.Select("Id = " & NotesInFullTab).Length = 0
        IsCommonInstalled = RRdata.dtSectors IsNot Nothing AndAlso RRdata.dtSectors.Select().Any(Function(s) s("Sector").ToString.ToLower = "common")
    End Sub

    Public ReadOnly Property SettingsTable As DataTable
        Get
            Return RRdata.dtSettings
        End Get
    End Property

    ' the attachment screens' rule: only a manager or administrator removes an attachment
    Public ReadOnly Property CanDeleteAttachments As Boolean
        Get
            Return IsManager()
        End Get
    End Property

    Public ReadOnly Property EmailPreview As Boolean
        Get
            ' Comes from the application's My.Settings, not the Settings table, so SaveChanges
            ' neither reads nor writes it.
            Return My.Settings.EMailPreview
        End Get
    End Property

    Public ReadOnly Property IndividualEmails As Boolean
        Get
            Return My.Settings.EMailIndividual
        End Get
    End Property

    Public Function IsAdministrator() As Boolean
        ' Only the log-in name is compared with "Admin", ignoring case.
        Return String.Equals(RRdata.sLogInName, "Admin", StringComparison.OrdinalIgnoreCase)
    End Function

    ' the support log-in
    Public Function IsDBAdmin() As Boolean
        Return IsJKW
    End Function

    ' administrators and team managers
    Public Function IsManager() As Boolean
        ' A team manager is any user whose name matches a Teams row's TeamManager, trimmed and
        ' compared without case; a missing Teams table or column gives False.
        If IsAdministrator() Then Return True
        Dim teams As DataTable = RRdata.dsDataSet1.Tables("Teams")
        Return teams IsNot Nothing AndAlso teams.Columns.Contains("TeamManager") AndAlso
            teams.Select().Any(Function(t) String.Equals(t("TeamManager").ToString.Trim, RRdata.sLogInName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public ReadOnly Property ShowTeamSectors As Boolean
        Get
            ' Filled by SetTeamSectors; False before it runs or when the user's team has no
            ' sectors.
            Return RRdata.TeamSectorList IsNot Nothing AndAlso RRdata.TeamSectorList.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' The SettingsId of the row counting vacancy numbers, for DataSave.IncrementItem; the row is
    ''' made and saved on first use.
    ''' </summary>
    Public ReadOnly Property VacancyRefKey As String
        Get
            ' The counter row is company-wide. Creating it calls SaveChanges, which also writes
            ' every other pending settings change.
            Dim counter As DataRow = FindRow(VacancyCounter, False)
            If counter Is Nothing Then
                counter = NewRow(VacancyCounter, False)
                counter("IntValue1") = 0
                SaveChanges()
            End If
            ' Column 0 holds the key NewRow gave the row.
            Return counter(0).ToString
        End Get
    End Property

    ''' <summary>
    ''' After each log-in: reads the user's own values and allowed locations, and lists the sectors
    ''' of the user's team (Settings rows 108: StrValue1 TeamId, StrValue2 sector id, Teams.vb) in
    ''' RRdata.TeamSectorList by name.
    ''' </summary>
    Public Sub SetTeamSectors()
        ' Only the user's values are reread; company-wide values keep what was read before.
        ReadValues(True)
        ' Each row with Id 481 whose UserId is the current user gives one location, lower-cased.
        Dim locations As List(Of String) = (From r In RRdata.dtSettings.Select("Id = " & AllowedLocation)
                                            Where r("UserId").ToString = RRdata.userId
                                            Select r("StrValue1").ToString.ToLower).ToList
        ' No rows means no limit (Nothing); otherwise "" is added so records without a location
        ' stay visible, e.g. rows "North" and "south" give {"north", "south", ""}.
        AllowedLocations = If(locations.Count = 0, Nothing, locations.Concat({""}).ToList)

        ' A fresh list replaces the old one before any early return, so a user without a team
        ' leaves ShowTeamSectors False.
        RRdata.TeamSectorList = New List(Of String)
        If String.IsNullOrEmpty(RRdata.userId) Then Return
        Dim user As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
        If user Is Nothing OrElse String.IsNullOrEmpty(user("TeamId").ToString) Then Return
        ' Queries the data server directly rather than RRdata.dtSettings, so the team-sector links
        ' are read as currently stored.
        For Each link As DataRow In RRdata.DataServer.SQLQuery("Select * From Settings Where Id=108").Rows
            If link("StrValue1").ToString = user("TeamId").ToString Then
                ' Sectors are matched on their first column against the link's StrValue2; a link
                ' to a sector not in RRdata.dtSectors is skipped.
                Dim sector As DataRow = RRdata.dtSectors.Select().FirstOrDefault(Function(s) s(0).ToString = link("StrValue2").ToString)
                If sector IsNot Nothing Then RRdata.TeamSectorList.Add(sector("Sector").ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves pending changes, then reloads the Settings table from the data server and reads the
    ''' values again.
    ''' </summary>
    Public Sub RefreshSettings()
        ' Saving first keeps local changes from being lost by the Clear below.
        SaveChanges()
        Dim fresh As DataTable = RRdata.DataServer.SelectFromTable("Settings", "")
        RRdata.dtSettings.Clear()
        ' Clear then Merge keeps the same DataTable object for everything that holds
        ' RRdata.dtSettings; AcceptChanges marks the loaded rows unchanged so the next SaveChanges
        ' doesn't send them back.
        RRdata.dtSettings.Merge(fresh)
        RRdata.dtSettings.AcceptChanges()
        fresh.Dispose()
        ' The defaults are already recorded, so rereading doesn't replace them with the current
        ' values.
        ReadValues(False)
        ReadValues(True)
    End Sub

    Public Sub SaveChanges()
        ' Properties are copied into rows first, so the change set below holds them together with
        ' any other edits to the table, such as a new counter row.
        WriteValues(False)
        WriteValues(True)
        Dim changes As DataTable = RRdata.dtSettings.GetChanges()
        ' Nothing changed, so the data server isn't called.
        If changes Is Nothing Then Return
        Dim ds As New DataSet
        ds.Tables.Add(changes)
        RRdata.DataSave.SaveData(ds)
        ' Marks the sent rows unchanged so they aren't sent again.
        RRdata.dtSettings.AcceptChanges()
        ds.Dispose()
    End Sub

    Private Sub ReadValues(forUser As Boolean)
        For Each p As PropertyInfo In Stores(forUser)
            ' Only the first call per property records the default; on later calls the property
            ' holds a loaded value that must not be taken as the default.
            If Not defaults.ContainsKey(p.Name) Then defaults.Add(p.Name, p.GetValue(Me))
            Dim row As DataRow = FindRow(p.GetCustomAttribute(Of RowIdAttribute).Id, forUser)
            ' No row gives the default back, so a value whose row is removed reverts on the next
            ' read.
            p.SetValue(Me, If(row Is Nothing, defaults(p.Name), Stored(row, p)))
        Next
    End Sub

    Private Sub WriteValues(forUser As Boolean)
        For Each p As PropertyInfo In Stores(forUser)
            Dim value As Object = p.GetValue(Me)
            Dim id As Integer = p.GetCustomAttribute(Of RowIdAttribute).Id
            Dim row As DataRow = FindRow(id, forUser)
            If row Is Nothing Then
                ' A value equal to its default makes no row, so untouched settings add nothing to
                ' the table.
                If Object.Equals(value, defaults(p.Name)) Then Continue For
                row = NewRow(id, forUser)
            ElseIf Object.Equals(value, Stored(row, p)) Then
                Continue For
            End If
            ' A Nothing string is written as DBNull, which Stored reads back as the default.
            row(ValueColumn(p)) = If(value, DBNull.Value)
        Next
    End Sub

    ' the values kept in the Settings table, company-wide or the user's own
    Private Shared Function Stores(forUser As Boolean) As IEnumerable(Of PropertyInfo)
        ' Reflection reads every public property on each call; ForUser splits the marked ones into
        ' the two groups.
        Return GetType(Settings).GetProperties().Where(Function(p) p.GetCustomAttribute(Of RowIdAttribute) IsNot Nothing AndAlso p.GetCustomAttribute(Of RowIdAttribute).ForUser = forUser)
    End Function

    Private Function Stored(row As DataRow, p As PropertyInfo) As Object
        ' An empty column reads as True for a Boolean and as the default otherwise; e.g. an
        ' AllowEditCV row with BoolValue1 empty turns it on, while no row at all leaves it False.
        If row.IsNull(ValueColumn(p)) Then Return If(p.PropertyType Is GetType(Boolean), True, defaults(p.Name))
        ' Convert.ChangeType throws when the stored value can't become the property's type.
        Return Convert.ChangeType(row(ValueColumn(p)), p.PropertyType)
    End Function

    ''' <summary>
    ''' Boolean and Integer have their own columns; every other type goes to StrValue1.
    ''' </summary>
    Private Shared Function ValueColumn(p As PropertyInfo) As String
        If p.PropertyType Is GetType(Boolean) Then Return "BoolValue1"
        If p.PropertyType Is GetType(Integer) Then Return "IntValue1"
        Return "StrValue1"
    End Function

    Private Function FindRow(id As Integer, forUser As Boolean) As DataRow
        ' Takes the first row with the Id; for a company-wide value any row matches, for a user's
        ' value only the current user's.
        Return RRdata.dtSettings.Select("Id = " & id).FirstOrDefault(Function(r) Not forUser OrElse r("UserId").ToString = RRdata.userId)
    End Function

    Private Function NewRow(id As Integer, forUser As Boolean) As DataRow
        Dim row As DataRow = RRdata.dtSettings.NewRow
        ' Column 0 gets a new key from the factory, and the row is added to the table at once so
        ' it is part of the next change set.
        row(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
        row("Id") = id
        If forUser Then
            row("UserId") = RRdata.userId
            row("Username") = RRdata.sLogInName
        End If
        RRdata.dtSettings.Rows.Add(row)
        Return row
    End Function

    ' the Settings-table Id of a value, and whether each user has a row of his own
    <AttributeUsage(AttributeTargets.Property)>
    Private Class RowIdAttribute
        Inherits Attribute
        Public ReadOnly Id As Integer
        Public ReadOnly ForUser As Boolean
        Public Sub New(id As Integer, Optional forUser As Boolean = False)
            Me.Id = id
            Me.ForUser = forUser
        End Sub
    End Class

End Class
