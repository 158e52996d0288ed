' Loads and shows one contact record in a form. The Load handler sets up controls once, using
' settings and checks on which columns and tables exist. OnOpenContact is the main path: it finds
' the contact row and fills its nulls, creates bindings on the first call, moves BindingSource1 to
' the contact, then refreshes the candidate, gender, hot-list, address, company and status
' displays. The telephone properties and ParseSalary write edits back into the contact row. Calls
' share the fields drContact, sContactId, dtCandidates, index and bAlreadySetup.
Imports system.text.regularexpressions
Imports Microsoft.VisualBasic.FileIO
Imports DrameNo.CallbackHelper
Partial Public Class DalroNor
	Inherits System.Windows.Forms.Form

	Private WithEvents BindingSource1 As System.Windows.Forms.BindingSource
	Protected WithEvents TextBox10 As System.Windows.Forms.TextBox
	Protected WithEvents TextBox12 As System.Windows.Forms.TextBox
	Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
	Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
	Friend WithEvents LinkLabel19 As System.Windows.Forms.LinkLabel
	Protected WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
	Friend WithEvents Button2 As System.Windows.Forms.Button

	''' <summary>
	''' drContact is the row OnOpenContact last found. The telephone setters, SetGender and
	''' DisableOnStatus read or write it, so a contact must have been opened before they are used.
	''' </summary>
	Private drContact As DataRow, dvContacts As DataRowView
	''' <summary>
	''' True when SectorInstances was already in the dataset at first setup. When it is False, every
	''' later open merges that contact's sector rows from the server instead.
	''' </summary>
	Private includesSectorInstances As Boolean
	Private ReadOnly Property Settings As Settings
		Get
			Return CType(RSObjectModel.Application.Settings, Settings)
		End Get
	End Property

    ''' <summary>
    ''' sContactId is set only after BindingSource1 has been positioned on the contact. ParseSalary
    ''' uses it to find the row to update.
    ''' </summary>
    Private drCandidate As DataRow, dtCandidates As DataTable, sContactId As String

	Private WithEvents CheckBox4Binding1 As System.Windows.Forms.Binding
	Private WithEvents CheckBox5Binding1 As System.Windows.Forms.Binding
	Private WithEvents ListBox2 As System.Windows.Forms.ListBox
	''' <summary>
	''' Position of the open contact in BindingSource1, or -1 when Find did not locate it.
	''' </summary>
	Private index As Integer
	''' <summary>
	''' Maximum length of the Contacts.Segment column, read from the schema in Load. It stays 0 if
	''' the query returns no row.
	''' </summary>
	Dim segmentLength As Integer
	Public Event ContactNameChanged As ContactNameChangedEventHandler
	Public Event ShowMap As ShowMapEventHandler

	Private Sub DalroNor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim dv As DataView = Nothing
		Try


			Style("Office")

			If Datasource.ParentObject.Name = "Contact2" Then
				LinkLabel8.Visible = False
			End If

			' SectorChanged is subscribed here and is also called directly at the end of
			' OnOpenContact.
			AddHandler Datasource.OnSectorChanged, AddressOf SectorChanged

			useOutlookDirect = Settings.OutlookDirect

			If Not Datasource.ContactsTable.Columns.Contains("StarRating") Then
				MenuItem18.Enabled = False
				Label2.visible = False
			End If

			' This visibility is overwritten a few steps below, so the final state is
			' ApplyTeamRules together with Administrator or DBAdmin.
			If Settings.IsDBAdmin And Settings.ApplyTeamRules Then
				LinkLabel24.Visible = True
			Else
				LinkLabel24.Visible = False
			End If

            dtCandidates = ds.Tables("Candidates")

            ' CV-added notifications are handled only when the alternative candidate contact
            ' setting is off.
            If Not Settings.CandidateAltContact Then
				AddHandler Datasource.OnCVAdded, AddressOf OnCVAdded
			End If

            ' Calculate Segment Length
            Dim sql As String = "Select Character_Maximum_Length FROM information_schema.Columns Where Table_Name = 'Contacts' AND Column_Name = 'Segment'"
            ' CHARACTER_MAXIMUM_LENGTH is the declared character size, so a Segment column of
            ' nvarchar(50) gives 50.
            Dim dt As DataTable = RRdata.DataServer.SQLQuery(sql)

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    segmentLength = dt.Rows(0).Item(0)
                End If
                dt.Dispose()
            End If

            If ds.Tables("Contacts").Columns.Contains("CurrentSalary") Then
				hasCurrentSalary = True
			End If

			LinkLabel24.visible = False
			If Settings.ApplyTeamRules AndAlso (Settings.IsAdministrator() Or Settings.IsDBAdmin()) Then
				LinkLabel24.visible = True
			End If

			LinkLabel19.Enabled = True
			Dim locations As DataView = menuSource.Locations()
			Dim locationSource As New AutoCompleteStringCollection
			' Locations are trimmed before they are added, so padded values still match what the
			' user types in TextBox12.
			For Each dr As DataRowView In locations
				locationSource.Add(dr.Item("Location").ToString.Trim)
			Next
			locations.Dispose()

			TextBox12.AutoCompleteMode = AutoCompleteMode.SuggestAppend
			TextBox12.AutoCompleteSource = AutoCompleteSource.CustomSource
			TextBox12.AutoCompleteCustomSource = locationSource

			If ds.Tables.Contains("MarketMap") Then

				LinkLabel25.visible = True

			End If


			If Settings.IsSPS Then

				' Click-to-dial is turned on when at least one service row has ServiceType 48.
				If dtServices.Select.Where(Function(p) p.Item("ServiceType") = 48).Count > 0 Then
					spsClickToDial = True
				End If
			End If

			If Settings.IsCoreCompany Then
				Dim seniorities As New AutoCompleteStringCollection
				' Seniority suggestions are the Types rows with TypeIdentifier 1, sorted by
				' TypeValue.
				Dim sdv As DataView = New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types"))
				sdv.RowFilter = "TypeIdentifier = 1"
				sdv.Sort = "TypeValue ASC"

				For Each dr As DataRowView In sdv
					seniorities.Add(dr.Item("TypeValue").ToString)
				Next
				sdv.Dispose()

				TextBox10.AutoCompleteMode = AutoCompleteMode.SuggestAppend
				TextBox10.AutoCompleteSource = AutoCompleteSource.CustomSource
				TextBox10.AutoCompleteCustomSource = seniorities
			End If

			If Not Datasource.ContactsTable.Columns.Contains("Gender") Then
				RadioButton5.Visible = False
			End If
            Panel1.BackColor = Color.FromArgb(239, 239, 239)
        Catch ex As Exception
            ' Any failure shows the exception and skips the remaining setup steps.
            MessageBox.Show("DalroNor " + ex.ToString)
        Finally
			If Not dv Is Nothing Then
				dv.Dispose()
			End If
		End Try

	End Sub

	''' <summary>
	''' Stores the RemoveSpaces result as DirectTel and the text as entered in JobCategory.
	''' ClearNulls copies DirectTel back into JobCategory when JobCategory is empty, so JobCategory
	''' holds the display form of the direct line. EndEdit commits the edit to the row.
	''' </summary>
	Public WriteOnly Property DirectTel() As String
		Set(ByVal Value As String)
			drContact.Item("DirectTel") = RemoveSpaces(Value)
			drContact.Item("JobCategory") = Value
			drContact.EndEdit()
		End Set
	End Property

	''' <summary>
	''' Same pattern as DirectTel, with TelTemplate keeping the text as entered.
	''' </summary>
	Public WriteOnly Property WorkTel() As String
		Set(ByVal Value As String)
			drContact.Item("WorkTel") = RemoveSpaces(Value)
			drContact.Item("TelTemplate") = Value
			drContact.EndEdit()
		End Set
	End Property

	Public WriteOnly Property MobileTel() As String
		Set(ByVal Value As String)
			drContact.Item("MobileTel") = RemoveSpaces(Value)
			drContact.Item("MobileTelTemplate") = Value
			drContact.EndEdit()
		End Set
	End Property

	Public WriteOnly Property HomeTel() As String
		Set(ByVal Value As String)
			drContact.Item("HomeTel") = RemoveSpaces(Value)
			drContact.Item("HomeTelTemplate") = Value
			drContact.EndEdit()
		End Set
	End Property

	''' <summary>
	''' Subscribed by OnOpenContact. ResetBindings(False) makes the controls re-read their values
	''' without a schema change, and then the tree panel and address are redrawn.
	''' </summary>
	Private Sub OnContactRefreshed(ByVal Id As String)

		BindingSource1.ResetBindings(False)

		' Need to repaint tree panel as summary data may have changed
		ShowTreePanel(Id)
		SetAddress()

	End Sub

	''' <summary>
	''' Checks only the direct children of Panel1 and compares exact types, so a LinkLabel takes the
	''' second branch even though it derives from Label. The text comparison is case-sensitive and
	''' the method stops at the first match, so only one control is renamed per call.
	''' </summary>
	Private Sub ChangeLabels(ByVal label1 As String, ByVal label2 As String)

		For Each tControl As Control In Panel1.Controls
			If tControl.GetType() Is GetType(Label) Then
				If String.Equals(DirectCast(tControl, Label).Text, label1) Then
					DirectCast(tControl, Label).Text = label2
					Exit Sub
				End If

			ElseIf tControl.GetType() Is GetType(LinkLabel) Then
				If String.Equals(DirectCast(tControl, LinkLabel).Text, label1) Then
					DirectCast(tControl, LinkLabel).Text = label2
					Exit Sub
				End If
			ElseIf tControl.GetType() Is GetType(CheckBox) Then
				If String.Equals(DirectCast(tControl, CheckBox).Text, label1) Then
					DirectCast(tControl, CheckBox).Text = label2
					Exit Sub
				End If
			End If
		Next

	End Sub

	Private Sub ShowItem(ByVal Id As String)

		' Silently ignores ids that are not in the local Contacts table.
		If Datasource.ContactsTable.Rows.Find(Id) Is Nothing Then
			Exit Sub
		End If

		OnOpenContact(Id)

	End Sub

	Private Sub OnOpenContact(ByVal Id As String)

		Try

            ' Returning here happens before any handler is detached, so handlers stay attached for
            ' an empty id.
            If String.IsNullOrEmpty(Id) Then
                Return
            End If

			' The three radio buttons share one handler. It is detached so that the programmatic
			' Checked changes further down do not run it.
			RemoveHandler RadioButton4.CheckedChanged, AddressOf RadioButton4_CheckedChanged
            RemoveHandler RadioButton2.CheckedChanged, AddressOf RadioButton4_CheckedChanged
            RemoveHandler RadioButton5.CheckedChanged, AddressOf RadioButton4_CheckedChanged

			drContact = Datasource.ContactsTable.Rows.Find(Id)

			If drContact Is Nothing Then
				Exit Sub
			End If

			dtCandidates = ds.Tables("Candidates")

			' The state is captured before ClearNulls and binding edits touch the row. Near the
			' end, an Unchanged row gets AcceptChanges, so just opening a contact does not leave
			' it marked as modified.
			Dim vContactState As DataRowState = drContact.RowState
			Enabled = True

			ClearNulls(id)

			If BindingSource1.Count > 0 Then
				' Commits pending edits to the previously shown contact before switching.
				BindingSource1.EndEdit()
			End If

			If Not bAlreadySetup Then

				includesSectorInstances = True
				Try
					If Not ds.Tables.Contains("SectorInstances") Then
						includesSectorInstances = False
                        ' Quotes are doubled for the SQL literal, so O'Neil becomes O''Neil. Only
                        ' this contact's sector rows are loaded.
                        Dim dtSec As DataTable = RRdata.DataServer.SQLQuery("SectorInstances", String.Format("Select * from SectorInstances Where ObjectId = '{0}'", Replace(Id, "'", "''")))
                        ds.Tables.Add(dtSec)
                    End If
				Catch ex As Exception
					MessageBox.Show("Your database is out of date. Please contact Example Support on 01632 960000 to update")
				End Try


				If BindingSource1.Count > 0 Then
					' Parks the position before Bindings() attaches the controls for the first
					' time.
					BindingSource1.Position = -1
				End If

				Bindings()

				bAlreadySetup = True

			Else
				ClearBackgrounds()

				' CheckBox3's handler stays detached until its Checked value has been set for this
				' contact below.
				RemoveHandler CheckBox3.CheckedChanged, AddressOf CheckBox3_CheckedChanged

				If Not includesSectorInstances Then
					' preserveChanges True keeps local edits, and MissingSchemaAction.Ignore drops
					' columns that the existing table does not have.
					ds.Merge(RRdata.DataServer.SQLQuery("SectorInstances", String.Format("Select * from SectorInstances Where ObjectId = '{0}'", Replace(Id, "'", "''"))), True, MissingSchemaAction.Ignore)
				End If

			End If

			' Find searches the BindingSource1 list, so a contact that is in the table but not in
			' that list returns -1.
			index = BindingSource1.Find("ContactId", Id.ToString)
			If index = -1 Then
				Exit Sub
			End If

			If BindingSource1(index).Row.RowState = DataRowState.Deleted Then
				Exit Sub
			End If

			If BindingSource1.IsBindingSuspended Then
				If Datasource.ContactsTable.Rows.Count > 0 Then
					' When binding is suspended, nulls in the table's first row are filled before
					' binding resumes.
					ClearNulls(Datasource.ContactsTable.Rows(0).Item(0).ToString)
				End If
				BindingSource1.ResumeBinding()
			End If

			BindingSource1.Position = index
			sContactId = Id
            dvContacts = CType(BindingSource1.Item(index), DataRowView)

            Dim sql As String = "Select * From Candidates where ContactId='{0}'"

            Try
                ' Candidate contacts show the extra fields and set descriptor 2. A candidate row
                ' missing from dtCandidates is fetched and merged under the name Candidates, so
                ' BindingSource3.Find can locate it.
                If CInt(BindingSource1(index)("Descriptor")) = RRModule.Candidates Then
                    TextBox21.Visible = True
                    Label6.Visible = True
                    LinkLabel40.Visible = False
                    descriptor = 2
                    ShowStars()

                    drCandidate = dtCandidates.Rows.Find(Id)

                    If drCandidate Is Nothing Then
                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                        Dim dt As DataTable = RRdata.DataServer.SQLQuery(String.Format(sql, Replace(Id, "'", "''")))
                        dt.TableName = "Candidates"

                        ' If candidate cant be found, get it from the server
                        ds.Merge(dt)

                        dt.Dispose()

                    End If

                    BindingSource3.ResumeBinding()

                    Dim candIndex As Integer = BindingSource3.Find("ContactId", Id)
                    BindingSource3.Position = candIndex

                    Label2.visible = True

                    ' Settings rows with Id 171 and IntValue1 1 rename controls: the text in
                    ' StrValue1 is replaced by StrValue2 through ChangeLabels.
                    Dim drsettings As DataRow() = RRdata.dtSettings.Select("Id=171 AND IntValue1=1")
                    If drsettings.Length > 0 Then
                        For Each drsetting As DataRow In drsettings
                            ChangeLabels(drsetting("StrValue1").ToString, drsetting("StrValue2").ToString)
                        Next
                    End If
                Else
                    ' For non-candidates, BindingSource3 is parked at -1 and suspended so the
                    ' candidate controls are not bound to any row. The candidate branch resumes
                    ' it.
                    descriptor = 1
                    TextBox21.Visible = False
                    Label6.Visible = False
                    BindingSource3.Position = -1
                    BindingSource3.SuspendBinding()
                    Label2.visible = False
                End If

                ' All three are cleared first, so a blank or unknown gender leaves none checked
                ' rather than the previous contact's choice.
                RadioButton4.Checked = False
				RadioButton2.Checked = False
				RadioButton5.Checked = False

				SetGender()

				AddHandler RadioButton4.CheckedChanged, AddressOf RadioButton4_CheckedChanged
				AddHandler RadioButton2.CheckedChanged, AddressOf RadioButton4_CheckedChanged
				AddHandler RadioButton5.CheckedChanged, AddressOf RadioButton4_CheckedChanged

				' Removing before adding keeps a single subscription across repeated opens.
				RemoveHandler Datasource.OnContactRefreshed, AddressOf OnContactRefreshed
				AddHandler Datasource.OnContactRefreshed, AddressOf OnContactRefreshed

			Catch ex As Exception
				MessageBox.Show(ex.ToString)
			Finally
				' Resets the wait cursor that was set during the candidate fetch.
				System.Windows.Forms.Cursor.Current = Cursors.Default
			End Try

			If HotListCheck() Then
				CheckBox3.Checked = True
			Else
				CheckBox3.Checked = False
			End If

			AddHandler CheckBox3.CheckedChanged, AddressOf CheckBox3_CheckedChanged

			If isPartForm Then

				' Create the SgmtInstances Table
				Dim dt As DataTable = RRdata.DataServer.SelectFromTable("SgmtInstances", String.Format("ObjectId = '{0}'", Replace(Id, "'", "''")))

				If Not dt Is Nothing Then
					' AcceptChanges before merging means the segment rows enter the dataset as
					' Unchanged and are not treated as new inserts.
					dt.AcceptChanges()
					ds.Merge(dt)
					dt.Dispose()
				End If

			End If

			SetAddress()
			SetContact()
			SetBackGround()

			ShowTreePanel(Id)

			SectorChanged(Id, BindingSource1.Current("Sector").ToString)

			NextCall()
			SetTrafficLights()

			If vContactState = DataRowState.Unchanged Then
				drContact.AcceptChanges()
			End If

			UserControl(Panel1)
            ' A CV date more than a year old turns TextBox15 red. For example, 400 days ago is
            ' earlier than Now minus 365 days, which gives red, while 30 days ago gives black. A
            ' null date leaves the colour as it was.
            If Datasource.ContactsTable.Columns.Contains("DateCVAdded") And Not Settings.CandidateAltContact Then
                If Not BindingSource1.Current("DateCVAdded") Is DBNull.Value Then
                    If CDate(BindingSource1.Current("DateCVAdded")).Date < DateTime.Now.AddDays(-365) Then
                        TextBox15.ForeColor = Color.Red
                    Else
                        TextBox15.ForeColor = Color.Black
                    End If
                End If
            End If

            If Not String.IsNullOrEmpty(BindingSource1.Current("CompanyId").ToString) Then

                ' Uses the local Companies row when there is one. Otherwise only the CompanyStatus
                ' field is fetched from the server.
                Dim drTarget As DataRow = ds.Tables("Companies").Rows.Find(BindingSource1.Current("CompanyId").ToString)
                If Not drTarget Is Nothing Then
                    TextBox19.Text = drTarget.Item("CompanyStatus").ToString
                Else
                    ' If target cant be found, get target from the server
                    TextBox19.Text = RRdata.DataServer.GetItem("Companies", BindingSource1.Current("CompanyId").ToString, "CompanyStatus")

                End If

            End If

            If Not String.IsNullOrEmpty(TextBox3.Text.Trim) Then
                If String.IsNullOrEmpty(BindingSource1.Current("CompanyId").ToString) Then
                    Button2.BackColor = Color.Red
                End If
            End If

            DisableOnStatus()
			ShowPhoto()

		Catch ex As Exception

			MessageBox.Show(ex.ToString)

		End Try

	End Sub

    ''' <summary>
    ''' Set the Gender on Candidate Contact Details Tab
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetGender()
        ' COES-130
        If Datasource.ContactsTable.Columns.Contains("Gender") Then
            ' The Gender column takes precedence and is matched case-insensitively. Any other
            ' value leaves the buttons as OnOpenContact cleared them. Without that column,
            ' IsMaleGender picks male or female, and null picks neither.
            Select Case BindingSource1.Current("Gender").ToString.ToLower
                Case "male"
                    RadioButton4.Checked = True
                Case "female"
                    RadioButton2.Checked = True
                Case "other"
                    RadioButton5.Checked = True
            End Select
        ElseIf Not drContact.IsNull("IsMaleGender") Then

            If drContact.Item("IsMaleGender") Then
                RadioButton4.Checked = True
            Else
                RadioButton2.Checked = True
            End If
        End If
    End Sub

	Private Sub DisableOnStatus()

		If CInt(BindingSource1.Current("Descriptor")) = RRModule.Candidates Then

			' Settings rows with Id 203 map a contact status (StrValue1) to a field to lock
			' (StrValue2). Only "jobtitle" is handled, and it disables TextBox2 and LinkLabel2.
			' Both controls are re-enabled first, so a lock from the previous contact does not
			' carry over when such rows exist. For example, status "Archived" with StrValue2
			' "JobTitle" disables them.
			Dim drsettings As DataRow() = RRdata.dtSettings.Select("Id=203")
			If drsettings.Length > 0 Then

				TextBox2.Enabled = True
				LinkLabel2.Enabled = True

				For Each drsetting As DataRow In drsettings
					If String.Equals(drContact.Item("ContactStatus").ToString.ToLower, drsetting.Item("StrValue1").ToString.ToLower) Then
						Dim sValue = drsetting.Item("StrValue2").ToString.ToLower
						Select Case sValue
							Case "jobtitle"
								TextBox2.Enabled = False
								LinkLabel2.Enabled = False
						End Select
					End If
				Next
			End If
		End If

	End Sub

	Private Function StripTelNumber(ByVal telNo As String) As String

		' Null or empty input returns an empty string.
		If String.IsNullOrEmpty(telNo) Then
			Return ""
		End If
        ' Keeps digits only, so "(01) 234-56" gives "0123456".
        Return New String(telNo.Trim().Where(Function(c) Char.IsDigit(c)).ToArray())

    End Function

    ''' <summary>
    ''' Parse handler for a binding. Empty text becomes 0, and CInt then converts it, so "45000"
    ''' gives 45000 and non-numeric text raises a conversion error. When the CurrentSalary column
    ''' exists, the value is also written straight into the contact row found by sContactId.
    ''' </summary>
    Private Sub ParseSalary(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
		' IF going TO update a contacts current salary THEN always append either ""(STRING) or 0(NUMERIC) to the TEXT in  _
		'the thisbox SO that NEXT time the contact record window is opened salary fields CONTAIN these empty characters TO stop them showing _ nulls.
		' Reference: Currentsalary field in datacase and textbox20 on datagrid
		If String.IsNullOrEmpty(e.Value.ToString) Then
			e.Value = 0
		End If

		e.Value = CInt(e.Value)

		If hasCurrentSalary Then
			Dim CurrSalRow = ds.Tables("Contacts").Rows.Find(sContactId)
			If Not CurrSalRow Is Nothing Then
				CurrSalRow.Item("CurrentSalary") = e.Value
				CurrSalRow.EndEdit()
			End If
		End If

	End Sub

	Private Sub CreateSectorInstancesTable(ByVal Id As String)

		' Does nothing when the table already exists, which matches the first-setup load in
		' OnOpenContact.
		If Not ds.Tables.Contains("SectorInstances") Then
            Dim dt As DataTable = RRdata.DataServer.SQLQuery("SectorInstances", String.Format("Select * from SectorInstances Where ObjectId = '{0}'", Replace(Id, "'", "''")))
            ds.Tables.Add(dt)
        End If

	End Sub

	Public Sub Suspend()
		OnClear()
	End Sub

    Public Sub RemoveMapButton()
        LinkLabel26.Visible = False
    End Sub

    ''' <summary>
    ''' Fills nulls according to column type: Boolean becomes False, Integer 0 and String "". The
    ''' three named columns are skipped, so SetGender can still tell when IsMaleGender is unset.
    ''' </summary>
    Private Sub ClearNulls(ByVal Id As String)
		' Empty or null fields were not set to false (qv DD2010-04).
		Dim col As DataColumn
		' This local row shadows the drContact field, so the field is not changed here.
		Dim drContact As DataRow
        Try
            drContact = Datasource.ContactsTable.Rows.Find(Id)
            If Id Is Nothing Then Exit Sub
            If drContact.RowState = DataRowState.Deleted Then Exit Sub

            For Each col In Datasource.ContactsTable.Columns

                If Not (col.ColumnName = "IsMaleGender" Or col.ColumnName = "Check1" Or col.ColumnName = "IsHomeAddress") Then


                    If col.DataType Is GetType(Boolean) Then
                        If drContact.IsNull(col.ColumnName) Then
                            drContact.Item(col.ColumnName) = False
                        End If
                    ElseIf col.DataType Is GetType(Integer) Then
                        If drContact.IsNull(col.ColumnName) Then
                            drContact.Item(col.ColumnName) = 0
                        End If
                        If Object.Equals(drContact.Item(col.ColumnName), "StarRating") Then
                            drContact.Item(col.ColumnName) = -1
                        End If
                    ElseIf col.DataType Is GetType(String) Then
                        If drContact.IsNull(col.ColumnName) Then
                            drContact.Item(col.ColumnName) = ""
                        End If
                    End If

                    ' CV-538 Drop last fallback upon main number fields
                    If String.IsNullOrEmpty(drContact.Item("MobileTelTemplate").ToString.Trim) Then
                        drContact.Item("MobileTelTemplate") = drContact.Item("MobileTel").ToString
                    End If

                    If String.IsNullOrEmpty(drContact.Item("TelTemplate").ToString.Trim) Then
                        drContact.Item("TelTemplate") = drContact.Item("WorkTel").ToString
                    End If

                    If String.IsNullOrEmpty(drContact.Item("HomeTelTemplate").ToString.Trim) Then
                        drContact.Item("HomeTelTemplate") = drContact.Item("HomeTel").ToString
                    End If

                    If String.IsNullOrEmpty(drContact.Item("JobCategory").ToString.Trim) Then
                        drContact.Item("JobCategory") = drContact.Item("DirectTel").ToString
                    End If

                    drContact.EndEdit()

                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
	End Sub

End Class
