' Sets up the search-editing dialog: the constructor takes the data source, its data set and the
' controller from the active document and keeps the passed search, and the Load handler copies
' that search's name, string, operators and result options into the controls. It builds the item
' list table, fills the grid bound to it and names up to eight outcome menu items from
' contact-status rows. If the saved search string is empty, Load builds one from the items marked
' for inclusion. The change handlers are attached only after the initial values are set, so
' loading the form does not trigger them.
Imports DNMToolbar
Imports RSSearchDataLayer
Imports RSObjects
Imports System.Data.SqlClient
Imports Owf.Controls
Imports Word = Microsoft.Office.Interop.Word
Imports CoreLibrary
Imports CommodityObjects
Imports RSDesktopDataLayer
Imports RSFunctions

Partial Public Class AddSearch
    Inherits System.Windows.Forms.Form

    Private dtList As New DataTable("List")
    ''' <summary>
    ''' Keeps its surrounding spaces so it can be placed between terms; Load replaces it with the
    ''' search's own default operator.
    ''' </summary>
    Private defaultOperator As String = " OR "
    Private currentType As String = ""
    Private startvalue As String
    Private proximityFactor As Decimal = 1
    Private searchItemNames As New Hashtable()
    Private distance() As Integer = New Integer() {1, 5, 10, 20, 30, 50, 100}
    Private ops() As String = New String() {"Equals", "StartsWith", "Contains", ">=", "<="}
    Private Salary() As Integer = New Integer() {15000, 20000, 25000, 35000, 45000, 50000, 55000, 60000, 65000, 70000}
    Private Contacts() As String = New String() {"Sublocation", "Embargoed", "AlsoKnownAs", "ExperienceInYears", "ImportKey", "JobCategory", "AgreedToEmail", "ContactId", "LastName", "Company", "DisplayName", "Sector", "Type", "AgreedTerms", "GDPRStatus", "Comments", "PostCode", "Email", "Email2", "Email3", "Location", "JobTitle", "FirstName", "UserName", "ContactSource", "County", "Country", "City", "ContactStatus", "RegDate", "MobileTel", "WorkTel", "DirectTel", "HomeTel", "Department", "CurrentSalary", "LastReviewDate", "Descriptor", "Lastupdate", "CandidateRef", "NotesEntry", "LastMailShot", "Newsletter", "DateEmailed", "Discipline", "Title", "CompanyStartDate", "StartYear", "IsMaleGender", "IsHomeAddress", "StarRating", "CallStatus", "DateLastCalled", "HomeCity", "DateCVAdded", "LinkedInConnected", "RelocationStatus", "Gender"}
    Private Candidates() As String = New String() {"NoticePeriod", "Sublocation", "AvailabilityStatus", "DoB", "NINumber", "Nationality", "WorkPermitRequired", "Availability", "DriveLicence", "CanRelocate", "RefsChecked", "Placed", "LocationWanted", "PositionWanted", "SectorWanted", "JobType", "StartDate", "StartingSalary", "SegmentWanted", "HasCSCS", "Negotiable", "CSCSNo", "HasWorkPermit", "PayRollNo", "CurrentSalary", "SalaryWanted", "SalaryWanted2", "IsContractor", "CanWorkAbroad", "IsInterim"}
    Private Companies() As String = New String() {"Embargoed", "Sublocation", "Country", "CompanySource", "Email", "RedFlag", "StarRating", "CompanyId", "Description", "CompanyName", "WebSite", "CompanyRegNo", "Sector", "Postcode", "Owner", "RegDate", "Location", "Lastupdate", "DateNextCall", "ParentCompany", "TelNo", "TermsAgreed", "CompanyStatus", "HeadCount"}
    Private Vacancies() As String = New String() {"VacancySource", "Sublocation", "JobNumber", "UserName", "JobStatus", "JobTitle", "Sector", "Company", "Location", "RegDate", "VacancyId", "VacancyType", "ProgressStage", "JobGrade", "Department", "Postcode", "Salary", "Salary1", "Benefits", "Site", "Status", "VacancyDetails", "UserReference", "Discipline", "PositionRU", "PermanentJob", "VacancyJobType", "DateClosed"}
    Private Clearances() As String = New String() {"Clearance", "Issuer", "IssuerReference", "CertificateReference", "AppliedForDate", "IssueDate", "ExpiryDate", "ValidFromDate", "CheckedDate", "Notes", "RegDate", "LastupDate"}

    ''' <summary>
    ''' The Inspector cast throws if the active document's inspector is not a SearchGUI, so this
    ''' form can only be opened from one.
    ''' </summary>
    Public Sub New(ByRef search As Search)
        InitializeComponent()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet()
        Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).Controller
        searchObject = search
        RichTextBox1.AllowDrop = True
        RichTextBox1.EnableAutoDragDrop = True
    End Sub

    Private Sub AddSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Applies the current style now; the subscription below restyles the form when the
            ' application style changes later.
            Style(RSObjectModel.Application.UIStyle)

            AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

            dragsize = System.Windows.Forms.SystemInformation.DragSize

            RSObjectModel.Application.ShowStatus(Me, "Ready")
            Me.Text = "Search For " & searchObject.SearchFor & ". Click a Search Type On the ToolBar"

            SetToolBar()

            GroupBox5.Enabled = True
            ComboBox3.Enabled = False
            TextBox1.Text = searchObject.Name
            ' Marks the loaded name as unedited, so TextBox1_Validated does not tick CheckBox5
            ' unless the user actually changes it.
            TextBox1.Modified = False
            RichTextBox1.Text = searchObject.SearchString
            ' The table must exist before the default operator is read and the items are listed
            ' into it.
            CreateTable()
            defaultOperator = searchObject.DefaultSearchOperator

            ListSearchItems()

            ReBuildNameList()
            ' Only a search with no saved string is rebuilt: the first column of each row whose
            ' IncludeInSearch is True is appended in row order. A saved string is left exactly as
            ' stored.
            If dtList.Rows.Count > 0 And searchObject.SearchString = "" Then
                For Each SearchItemRow As DataRow In dtList.Rows
                    If CBool(SearchItemRow("IncludeInSearch")) Then
                        AddToSearchString(CStr(SearchItemRow(0)))
                    End If

                Next
            End If

            HighlightLogicals()

            CheckBox1.Checked = searchObject.ClearResults

            ' Set the results Operator
            If Not searchObject.ClearResults Then

                Select Case searchObject.ResultsOperator
                    Case "And"
                        Me.RadioButton1.Checked = True
                    Case "Or"
                        Me.RadioButton2.Checked = True
                    Case "Not"
                        Me.RadioButton3.Checked = True
                End Select
            End If
            AddHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged
            ' All three radio buttons share one handler, which runs for both the button being
            ' checked and the one being unchecked.
            AddHandler RadioButton1.CheckedChanged, AddressOf RadioButton2_CheckedChanged
            AddHandler RadioButton2.CheckedChanged, AddressOf RadioButton2_CheckedChanged
            AddHandler RadioButton3.CheckedChanged, AddressOf RadioButton2_CheckedChanged

            BindingSource1.DataSource = dtList
            With DataGridView1
                .EnableHeadersVisualStyles = False  ' MUST be called before the choice of color below to avoid theme color changes
                .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
                .RowHeadersVisible = True
                .RowHeadersWidth = 35
                .DataSource = BindingSource1

                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = True
                .ReadOnly = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = True
                ' These column names must match the table built by CreateTable, or the indexer
                ' returns Nothing and the property access throws.
                .Columns("IncludeInSearch").HeaderText = "Include"
                .Columns("SearchString").HeaderText = "Search For"

                .Columns("SearchItem").Visible = False
                .Columns("Name").Width = 90
                .Columns("IncludeInSearch").Width = 70
                ' The fixed widths total 195 (90 + 70 + a 35 row header), leaving 30 for borders
                ' and the scroll bar. For example, a 600-wide grid gives this column 375.
                .Columns("SearchString").Width = DataGridView1.Width - 225
                .ClearSelection()
                .BackgroundColor = Color.White
                .RowsDefaultCellStyle.BackColor = Color.White
                .GridColor = Color.Gainsboro
            End With

            GroupBox6.Visible = Controller.ShowMergePanel
            ' Only status rows with StatusType 8 are used. Their BackColour value, not their
            ' position, picks the menu item: 0, 1, 3, 5, 7, 8, 9 and 11 map to Outcome1 to
            ' Outcome8, and the Tag keeps that value.
            Dim dv As DataView = New DataView(RRdata.dtContactStatus)
            dv.RowFilter = "StatusType=8"
            dv.Sort = "BackColour"

            For Each drv As DataRowView In dv
                ' Rows with a null BackColour are skipped, because CInt would throw on DBNull.
                If Not drv.Row.IsNull("BackColour") Then

                    ' Any other value is ignored. If two rows share a value, the one visited last
                    ' sets the text.
                    Select Case CInt(drv("BackColour"))
                        Case 0
                            Outcome1ToolStripMenuItem.Text = drv("StatusValue").ToString
                            Outcome1ToolStripMenuItem.Tag = 0
                        Case 1
                            Outcome2ToolStripMenuItem.Text = drv("StatusValue").ToString
                            Outcome2ToolStripMenuItem.Tag = 1
                        Case 3
                            Outcome3ToolStripMenuItem.Text = drv("StatusValue").ToString
                            Outcome3ToolStripMenuItem.Tag = 3
                        Case 5
                            Outcome4ToolStripMenuItem.Text = drv("StatusValue").ToString
                            Outcome4ToolStripMenuItem.Tag = 5
                        Case 7
                            Outcome5ToolStripMenuItem.Text = drv("StatusValue").ToString
                            Outcome5ToolStripMenuItem.Tag = 7
                        Case 8
                            Outcome6ToolStripMenuItem.Text = drv("StatusValue").ToString
                            Outcome6ToolStripMenuItem.Tag = 8
                        Case 9
                            Outcome7ToolStripMenuItem.Text = drv("StatusValue").ToString
                            Outcome7ToolStripMenuItem.Tag = 9
                        Case 11
                            Outcome8ToolStripMenuItem.Text = drv("StatusValue").ToString
                            Outcome8ToolStripMenuItem.Tag = 11
                    End Select
                End If
            Next

            ' Attached last so that filling the grid and combo box during load does not run these
            ' handlers.
            AddHandler DataGridView1.CurrentCellDirtyStateChanged, AddressOf DataGridView1_CurrentCellDirtyStateChanged
            AddHandler ComboBox4.SelectedValueChanged, AddressOf ComboBox4_SelectedValueChanged
            AddHandler TextBox1.Validated, AddressOf TextBox1_Validated
        Catch ex As Exception

            ' Any failure shows the full exception text, and every setup step after the failing
            ' one is skipped, so the form can open partly configured.
            System.Windows.Forms.MessageBox.Show(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Runs after the name box passes validation; only an edit by the user (Modified is True) ticks
    ''' CheckBox5.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs)
        If TextBox1.Modified Then

            CheckBox5.Checked = True
        End If
    End Sub

End Class
