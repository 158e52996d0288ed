' Tracks the candidates shortlisted for one vacancy in the active document and carries each
' candidate through status ticks, offers, interviews, placement, contracts and e-mails. The
' constructor binds to the document's BusinessComponent and DataSet. Setting JobNumber loads the
' vacancy row that most methods read. GetData then builds dtShortlist, a server-side join kept
' beside the DataSet's CandidatesList2 table, so status changes usually write both copies. The
' class also writes logs, journal and diary entries, raises events for the host form, drives Excel
' and Word through COM to produce summaries, and opens the Emailer2 form with recipients and
' attachments. Close detaches the event handler and disposes the tables.
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports RSObjectModel
Imports System.Text

Public Class ListController

	''' <summary>
	''' Business component of the active document; it supplies contacts, vacancies, attachments,
	''' logs, journal entries and the DataSet used below.
	''' </summary>
	Private Datasource As BusinessComponent
	''' <summary>
	''' DataSet returned by the business component. Its tables (CandidatesList2, Offers, Interviews,
	''' Placements, Attachments) are looked up by name, and several methods first check
	''' Tables.Contains before touching an optional one.
	''' </summary>
	Private dsData As DataSet
	''' <summary>
	''' Result of the GetData query, a shortlist joined with contact columns. It is separate from
	''' the CandidatesList2 table, so flags changed on one must also be set on the other. It stays
	''' Nothing until GetData succeeds.
	''' </summary>
	Private dtShortlist As DataTable
	''' <summary>
	''' Set only by SendInterviewEmail, so OnEmailerReady can be attached to that emailer; the other
	''' e-mail methods use local Emailer2 variables.
	''' </summary>
	Private emailer As Emailer2
	Private doc As RSObjectModel.Document
	Private jobId As String
	''' <summary>
	''' Vacancy row found by the JobNumber setter. If no vacancy has that key it is Nothing, and
	''' methods that index it throw; most of them catch and show the exception.
	''' </summary>
	Private drVacancy As DataRow
	''' <summary>
	''' Shortlist entry the current operation works on. StatusClick and CurrentListId set it;
	''' RecordOffer, UpdateOffer and SendInterviewEmail read it.
	''' </summary>
	Private currentShortListId As String
	Private contactId As String
	''' <summary>
	''' StatusClick's index picks a column from this array. For example, index 2 reads and writes
	''' "Offered", index 7 "CVSent" and index 8 "DateCVSent".
	''' </summary>
	Private status() As String = {"Interested", "NotInterested", "Offered", "Accepted", "Withdrawn", "Rejected", "RejectedOffer", "CVSent", "DateCVSent", "ToBeArranged", "Notes", "StartDate", "OnHold", "IsSource"}
	''' <summary>
	''' Query template whose {0} takes the escaped job number. GetData strips ",OnHold", ",IsSource"
	''' and ",ReplacementNeeded" from it when CandidatesList2 lacks those columns, so those three
	''' names must stay written with a leading comma and no space.
	''' </summary>
	Private getList As String = "SELECT Contacts.ContactId, CandidatesList2.ShortListId, CandidatesList2.ClientName, ClientId, CandidatesList2.Position, Contacts.FirstName, Contacts.LastName,  Contacts.Company, Contacts.JobTitle, Contacts.ContactStatus, candidatesList2.DateCVSent, 
                                Contacts.Username, Interested, NotInterested, CVSent, ToBeArranged, Accepted, Rejected, Offered, Withdrawn, RejectedOffer, Notes, StartDate, Contacts.DisplayName,OnHold,IsSource,ReplacementNeeded, Contacts.CandidateRef, Contacts.Type, Contacts.Email, 
                                CandidatesList2.RegDate, Contacts.Location, Contacts.MobileTel, Contacts.LastMailShot, Contacts.CurrentSalary
                                FROM Contacts, CandidatesList2 WHERE Contacts.ContactId = CandidatesList2.ContactId AND (CandidatesList2.JobNumber = '{0}') Order by Interested"
	''' <summary>
	''' CandidatesList2 table of the DataSet. The Excel and Word summaries read it; it is not
	''' filtered by job number here.
	''' </summary>
	Private CandL2 As DataTable

	''' <summary>
	''' DirectCast throws unless the active document's DataObject is a BusinessComponent, so a
	''' controller can only be built while such a document is active.
	''' </summary>
	Public Sub New()
		Datasource = DirectCast(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
		dsData = Datasource.GetDataSet
		CandL2 = dsData.Tables("CandidatesList2")
		' Lets the business component push a contact into this shortlist; Close removes the
		' handler again.
		AddHandler Datasource.OnAddCandidateToShortlist, New BusinessComponent.OnAddCandidateToShortlistEventHandler(AddressOf AddCandidateFromLongList)
	End Sub
	''' <summary>
	''' NewInterviewSet carries the new interview's key after NewInterview's dialog returns OK;
	''' JobAccepted is raised by StatusClick for index 3 and at the end of Placed; CloseVacancy and
	''' PlacedByUs are raised by Placed when the placement dialog asks to close the vacancy.
	''' </summary>
	Public Event NewInterviewSet(ByVal Id As String)
	Public Event JobAccepted(ByVal shortlistId As String)
	Public Event CloseVacancy()
	Public Event PlacedByUs()

	''' <summary>
	''' Set this before calling methods that read the vacancy row, since the setter is what loads
	''' drVacancy.
	''' </summary>
	Public Property JobNumber() As String
		Get
			Return jobId
		End Get
		Set(ByVal value As String)
			jobId = value
			' Rows.Find needs a primary key on the vacancies table and returns Nothing when the
			' job number is not there.
			drVacancy = Datasource.VacanciesTable.Rows.Find(jobId)
		End Set
	End Property

	Public ReadOnly Property Shortlist() As DataTable
		Get
			Return dtShortlist
		End Get
	End Property

	''' <summary>
	''' Plain accessor for currentShortListId. Callers set it before UpdateOffer or
	''' SendInterviewEmail, which build their lookups from it.
	''' </summary>
	Public Property CurrentListId() As String
		Get
			Return currentShortListId
		End Get
		Set(ByVal value As String)
			currentShortListId = value
		End Set
	End Property

	''' <summary>
	''' Doubles every single quote so the value can sit inside a '...' SQL literal, for example
	''' O'Neil becomes O''Neil. Nothing gives an empty string, and a DBNull value also yields an
	''' empty string through ToString.
	''' </summary>
	Private Function SqlEscape(ByVal value As Object) As String
		If value Is Nothing Then
			Return ""
		End If
		Return value.ToString.Replace("'", "''")
	End Function

	''' <summary>
	''' Loads the shortlist for one job from the server into dtShortlist; FindRecord, the e-mail
	''' methods and ShortListItems depend on it having run.
	''' </summary>
	Public Sub GetData(ByVal jobNumber As String)
		Try
			Dim getNotes As New StringBuilder
			getNotes.Append(getList)

			' The column checks use the local CandidatesList2 schema. Example: without OnHold,
			' "DisplayName,OnHold,IsSource" becomes "DisplayName,IsSource", so the query never
			' names a missing column.
			If Not dsData.Tables("CandidatesList2").Columns.Contains("OnHold") Then
				getNotes.Replace(",OnHold", "")
			End If
			If Not dsData.Tables("CandidatesList2").Columns.Contains("IsSource") Then
				getNotes.Replace(",IsSource", "")
			End If
			If Not dsData.Tables("CandidatesList2").Columns.Contains("ReplacementNeeded") Then
				getNotes.Replace(",ReplacementNeeded", "")
			End If

			' The job number is escaped before it is placed in the quoted {0} literal of the
			' template.
			dtShortlist = RRdata.DataServer.SQLQuery(String.Format(getNotes.ToString, SqlEscape(jobNumber)))
			' Marks every loaded row Unchanged, so later edits show up as modifications rather
			' than as new rows.
			dtShortlist.AcceptChanges()
			' Clears ReadOnly on every column so the code below can assign to any field of the
			' joined result, including the contact columns.
			For Each dc As DataColumn In dtShortlist.Columns
				dc.ReadOnly = False
			Next

		Catch ex As Exception
			' On failure the error is only shown, and dtShortlist keeps whatever it held before
			' the call.
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	Public Sub UpdateDataSet()
	End Sub


	''' <summary>
	''' Reacts to a status checkbox. It reads the stored flag from CandidatesList2 to decide which
	''' branch runs. When the flag is set, the index-specific case writes the checkbox value into
	''' the dtShortlist row and then logs, records an offer, or updates it. When the flag is clear,
	''' only indexes 7 and 2 do extra work. It returns False when no CandidatesList2 row has the
	''' key, or for index 7 when the flag is set; every other path, including a caught exception,
	''' ends at Return True.
	''' </summary>
	Public Function StatusClick(ByVal shortListId As String, ByVal Id As String, ByVal index As Integer, _
				   ByVal checked As Boolean) As Boolean
		Try
			Dim dr As DataRow
			' Rows.Find works on the primary key of CandidatesList2, which must be the shortlist
			' id.
			dr = dsData.Tables("CandidatesList2").Rows.Find(shortListId)

			If dr Is Nothing Then
				Return False
			End If
			currentShortListId = shortListId
			' FindContact's result is indexed directly, so an unknown contact throws here; the
			' Catch below shows the error and the function returns True.
			Dim name As String = Datasource.FindContact(Id)("DisplayName").ToString
			' CBool on a DBNull flag throws and lands in the same Catch, so this check assumes the
			' flag column holds a Boolean.
			If CBool(dr(status(index))) Then 'Unclicking
				Select Case index
					' Indexes 8 to 12 match no action here and fall through to Return True.
					Case 8, 9, 10, 11, 12 ' CVSent etc

					Case 0 'Interested
						' FindRecord searches dtShortlist. If it returns Nothing, the assignment
						' below throws and is caught.
						Dim dr2 As DataRow = FindRecord("ShortListId", shortListId)
						dr2("Interested") = checked
						dr2.EndEdit()
						Return True

					Case 1 'NotInterested
						Dim dr2 As DataRow = FindRecord("ShortListId", shortListId)
						dr2("NotInterested") = checked
						dr2.EndEdit()
						' Handled the same way as Withdrawn, through GetWithdrawnNotes, after the
						' flag is written.
						GetWithdrawnNotes()
						Return True
					Case 2 'Offered
						Dim dr2 As DataRow = FindRecord("ShortListId", shortListId)
						dr2("Offered") = checked
						dr2.EndEdit()
						' The status log is written before RecordOffer, because RecordOffer opens
						' a modal offer dialog and can return early.
						StatusChangeLog(Id, name, "Offered")
						RecordOffer(Id)

					Case 3 'Accepted
						' Accepted changes no flag here. It sets the matching offer's status, logs
						' the change, and leaves the rest to JobAccepted handlers.
						UpdateOffer(Id, "Offer Accepted")
						StatusChangeLog(Id, name, "Accepted")
						RaiseEvent JobAccepted(shortListId)
					Case 4 'Withdrawn
						' The column name is spelt "ShortListid" here. DataRow lookup by name
						' ignores case when only one column matches, so it resolves to
						' ShortListId.
						Dim dr2 As DataRow = FindRecord("ShortListid", shortListId)
						dr2("Withdrawn") = checked
						dr2.EndEdit()
						GetWithdrawnNotes()
						UpdateOffer(Id, "Withdrawn")
						StatusChangeLog(Id, name, "Withdrawn")

					Case 5 'Rejected
						Dim dr2 As DataRow = FindRecord("ShortListId", shortListId)
						dr2("Rejected") = checked
						dr2.EndEdit()
						GetRejectNotes()
						StatusChangeLog(Id, name, "Rejected")


					' RejectedOffer writes the flag, shares GetRejectNotes with Rejected, and also
					' stamps the offer's status.
					Case 6 'RejectedOffer
						Dim dr2 As DataRow = FindRecord("ShortListid", shortListId)
						dr2("RejectedOffer") = checked
						dr2.EndEdit()
						GetRejectNotes()
						UpdateOffer(Id, "Rejected Offer")
						StatusChangeLog(Id, name, "Rejected Offer")

					Case 7 'CVSent

						Return False
				End Select
			Else
				' With the CVSent flag clear, the stored send date is blanked in CandidatesList2.
				If index = 7 Then ' Changing cvSent -  clear date
					dr("DateCVSent") = DBNull.Value
					dr.EndEdit()
				End If
				' With the Offered flag clear and an Offers table present, any offer linked
				' through OfferId is removed. The DataSet row is marked deleted, the database row
				' is deleted by a direct SQL statement, and OfferId is then emptied so later
				' lookups find no offer.
				If index = 2 And dsData.Tables.Contains("Offers") Then 'unticking offer
					If Not String.IsNullOrEmpty(dr("OfferId").ToString) Then
						Dim drOffer As DataRow
						drOffer = dsData.Tables("Offers").Rows.Find(dr("OfferId").ToString)
						If drOffer IsNot Nothing Then
							drOffer.Delete()
						End If
						' Runs whether or not the offer was in the DataSet, so an offer known only
						' to the database is also removed.
						RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete from Offers Where OfferId='{0}'", SqlEscape(dr("OfferId"))))
						dr("OfferId") = ""   ' now has no offer id 
						dr.EndEdit()
					End If
				End If
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
		' Reached by cases 2 to 6, by the clear-flag branch and after any caught exception.
		Return True
	End Function

	''' <summary>
	''' Marks one candidate's CV as sent, in CandidatesList2 and in dtShortlist, then writes the
	''' optional journal entry, two logs and the optional check dialog. There is no Try here, so a
	''' failure propagates to the caller; EmailCVsToClient calls this inside its own Try.
	''' </summary>
	Public Sub CVSent(ByVal shortlistId As String, ByVal contactId As String, ByVal dateSent As Date)
		'Update CandidatesList2, CandidatesList

		Dim dr As DataRow
		' Nothing is done at all when the shortlist id is missing from CandidatesList2.
		dr = dsData.Tables("CandidatesList2").Rows.Find(shortlistId)
		If dr IsNot Nothing Then
			dr("DateCVSent") = dateSent
			dr("CVSent") = True
			dr.EndEdit()

			' The dtShortlist copy is updated as well so grids bound to it show the new date;
			' FindRecord returning Nothing makes the next line throw.
			Dim drc As DataRow
			drc = FindRecord("ShortListId", shortlistId)
			drc("DateCVSent") = dateSent
			drc("CVSent") = True
			drc.EndEdit()

			' Journal entry 27 is written only when this setting is on. Its Type field holds the
			' vacancy's job number, and its value is fixed at 0.
			If CType(RSObjectModel.Application.Settings, AlveRa.Settings).Journal27OnCVSentTicked Then
				Dim drJnl As DataRow = Datasource.AddJournalEntry(27, contactId, dr("ClientName").ToString, "")
				drJnl("Text") = "CV Sent ex RS"
				drJnl("Value") = 0 'Vacancy value
				drJnl("Type") = drVacancy("JobNumber").ToString
				drJnl.EndEdit()
			End If

			'candidate log
			Datasource.CreateLog(1, JobNumber, dr("DisplayName") + ": CV Sent on " + DateTime.Today.ToString("dd MM yyyy"), "", 1, DateTime.Now, "")
			'vacancy  log
			Datasource.CreateLog(0, dr("ContactId").ToString(), "CV Sent to " + dr("ClientName").ToString + " at " + dr("Company").ToString, "", 1, DateTime.Now, "")


			' Only the presence of a settings row with Id 218 matters; none of its values are
			' read. If such a row exists, the dialog opens modally and is disposed afterwards.
			Dim settingsRows As DataRow() = RRdata.dtSettings.Select()
			If settingsRows.Count(Function(p) p("Id") = 218) > 0 Then ' back door hire check
				Dim s As New BackDoorHireCheck(dr("ContactId").ToString, dr("DisplayName").ToString, dr("ClientName").ToString, dr("Company").ToString)
				s.ShowDialog()
				s.Dispose()
			End If
		End If
	End Sub

	Private Sub GetRejectNotes()

	End Sub

	Private Sub GetWithdrawnNotes()

	End Sub
	''' <summary>
	''' Sets OfferStatus on the offer matching candidate Id and CurrentListId. It looks in the
	''' DataSet first and falls back to the server. With no Offers table, or no matching offer
	''' anywhere, it does nothing.
	''' </summary>
	Private Sub UpdateOffer(ByVal Id As String, ByVal status As String)
		Try
			If Not dsData.Tables.Contains("Offers") Then
				Exit Sub
			End If
			' Only the first matching row is updated when several offers share the same candidate
			' and shortlist ids.
			Dim drRows As DataRow() = dsData.Tables("Offers").Select(String.Format("CandidateId='{0}' AND ShortlistId ='{1}'", Id, CurrentListId))

			If drRows.Length > 0 Then
				drRows(0)("OfferStatus") = status
				drRows(0).EndEdit()
			Else ' not on dataset - look on database
				' The wait cursor is reset in Finally, which also runs on the Exit Sub below.
				Cursor.Current = Cursors.WaitCursor
				Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SelectFromTable("Offers", String.Format("CandidateId = '{0}' AND ShortlistId ='{1}'", SqlEscape(Id), SqlEscape(CurrentListId)))
				If dt IsNot Nothing Then
					If dt.Rows.Count = 0 Then : Exit Sub : End If
					' preserveChanges True keeps local edits on rows that already exist, and
					' MissingSchemaAction.Ignore drops server columns that the Offers table does
					' not define. The merged row is then found by its OfferId key.
					dsData.Merge(dt, True, MissingSchemaAction.Ignore)
					Dim dr As DataRow = dsData.Tables("Offers").Rows.Find(dt.Rows(0)("OfferId").ToString)
					dr("OfferStatus") = status
					dr.EndEdit()
				End If
			End If

		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		Finally
			Cursor.Current = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Adds a new Offers row for candidate Id on currentShortListId, then opens OfferDetails.
	''' Cancel deletes the row and empties OfferId on the shortlist entry; any other result stores
	''' the new key in OfferId. Nothing happens without an Offers table or a matching
	''' CandidatesList2 row.
	''' </summary>
	Private Sub RecordOffer(ByVal Id As String)
		If Not dsData.Tables.Contains("Offers") Then
			Exit Sub
		End If
		Dim dr As DataRow
		dr = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)
		If dr Is Nothing Then
			Exit Sub
		End If
		' Columns 0, 1 and 2 are filled by position: the new key from the factory, the candidate
		' id and the shortlist id. The other columns get neutral defaults such as 0 salary and
		' empty text.
		Dim drow As DataRow = dsData.Tables("Offers").NewRow
		drow(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey()
		drow(1) = Id
		drow(2) = currentShortListId
		drow("Position") = dr("Position").ToString
		drow("Username") = RSObjectModel.Application.LoginName
		drow("DateOffered") = DateTime.Now
		drow("SalaryOffered") = 0
		drow("Currency") = ""
		drow("Benefits") = ""
		drow("OfferStatus") = "Offered"
		drow("Notes") = ""
		dsData.Tables("Offers").Rows.Add(drow)
		' The row is already in the Offers table when the dialog opens. Because it is still Added,
		' Delete on Cancel removes it outright instead of leaving a deleted row.
		Dim f As New OfferDetails(currentShortListId)
		Dim d As DialogResult = f.ShowDialog
		f.Dispose()
		If d = DialogResult.Cancel Then
			drow.Delete()
			dr("OfferId") = ""
			dr.EndEdit()
		Else
			dr("OfferId") = drow(0).ToString
		End If
	End Sub

	''' <summary>
	''' Linear scan of dtShortlist that returns the first non-deleted row whose column text equals
	''' value, compared ordinally and with case mattering. It returns Nothing when nothing matches,
	''' or when dtShortlist or the column is missing, after showing the error.
	''' </summary>
	Private Function FindRecord(ByVal colName As String, ByVal value As String) As DataRow
		Try
			For Each dr As DataRow In dtShortlist.Rows
				' Deleted rows are skipped because reading their current values throws.
				If dr.RowState <> DataRowState.Deleted Then
					If String.Equals(dr(colName).ToString, value) Then
						Return dr
					End If
				End If
			Next
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
		Return Nothing
	End Function

	''' <summary>
	''' Writes three log entries for a status change. The first and third use code 0 and go to the
	''' candidate and to the vacancy's client contact. The second uses code 1 and goes to the
	''' vacancy key in column 0.
	''' </summary>
	Private Sub StatusChangeLog(ByVal Id As String, ByVal name As String, ByVal subject As String) ' new status
		Try
			' Example: name "Ann Lee" with subject "Offered" gives "Ann Lee Offered for <JobTitle>
			' at <Company>", using the vacancy row's values.
			Dim desc As String = name + " " + subject + " for " + drVacancy("JobTitle").ToString + " at " + drVacancy("Company").ToString
			Datasource.CreateLog(0, Id, desc, "", 1, DateTime.Now, "")

			Datasource.CreateLog(1, drVacancy(0), name + " " + subject, "", 1, DateTime.Now, "")

			Datasource.CreateLog(0, drVacancy("ContactId").ToString, desc, "", 1, DateTime.Now, "")
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub


	''' <summary>
	''' Builds and opens an interview confirmation. Templates whose extension starts with ".doc" go
	''' to SendWordInterviewEmail. Other templates are read as text, their placeholders are filled
	''' from the interview, client and candidate rows, and the result goes into an Emailer2 form
	''' addressed to the client or to the candidate. The interview is then flagged as Notified.
	''' </summary>
	Public Sub SendInterviewEmail(ByVal recipientType As Integer, ByVal interviewId As String, ByVal templateFile As String)
		Dim drInterview As DataRow
		drInterview = dsData.Tables("Interviews").Rows.Find(interviewId)
		If drInterview Is Nothing Then
			Return
		End If

		Dim drClient, drCandidate As DataRow
		' A client id on the interview is required. The candidate is taken from the business
		' component's active contact, not from the interview's CandidateId.
		If Not drInterview("ClientId").ToString = "" Then
			drClient = Datasource.FindContact(drInterview("ClientId"))
			drCandidate = Datasource.FindContact(Datasource.ActiveContact)
		Else
			MessageBox.Show("There is no client for this Interview")
			Exit Sub
		End If
		If drClient Is Nothing Or drCandidate Is Nothing Then
			MessageBox.Show("Client/Candidate not found")
			Exit Sub
		End If
		' The StartsWith test is case-sensitive, so ".doc", ".docx" and ".docm" match but ".DOC"
		' does not.
		If Path.GetExtension(templateFile).StartsWith(".doc") Then
			Dim iv As SendWordInterviewEmail = New SendWordInterviewEmail(recipientType, drClient, drCandidate, drInterview, interviewId, templateFile)
			iv.ShowEmail()
			Return
		End If
		Dim body As New StringBuilder
		' A template name without an extension is looked up as a .txt file under
		' Templates\Interviews.
		If Path.GetExtension(templateFile) = "" Then : templateFile &= ".txt" : End If
		Dim str As String = RRdata.DataFiles.GetFileAsString("Templates\Interviews\" & templateFile)
		If String.IsNullOrEmpty(str) Then
			MessageBox.Show("Template file not found")
			Exit Sub
		End If
		body.Append(str)
		Dim rType As Integer
		' The recipient type starts from the file name: a name containing {CandidateName} means
		' the client (1), anything else the candidate (2). Markers in the body override this, with
		' {Candidate} checked before {Client}.
		If templateFile.Contains("{CandidateName}") Then
			rType = 1 'client
		Else
			rType = 2
		End If
		If body.ToString.Contains("{Candidate}") Then
			rType = 2
			' Replacing with Nothing removes the marker. For candidate mails, {Map} becomes a maps
			' query built from the GoogleMapRef setting and the client's postcode, with spaces
			' written as %20, or "Not available" when there is no postcode.
			body.Replace("{Candidate}", Nothing)
			If Not String.IsNullOrEmpty(drClient("Postcode").ToString) Then
				body.Replace("{Map}", "http://maps." & CType(RSObjectModel.Application.Settings, AlveRa.Settings).GoogleMapRef & "/maps?q=" + drClient("Postcode").ToString.Replace(" ", "%20"))
			Else
				body.Replace("{Map}", "Not available")
			End If
		ElseIf body.ToString.Contains("{Client}") Then
			rType = 1
			body.Replace("{Client}", Nothing)
		End If
		body.Replace("{ClientJobTitle}", drClient("JobTitle").ToString)

		body.Replace("{CandidateFirstName}", drCandidate("FirstName").ToString)
		body.Replace("{ClientDisplayName}", drClient("DisplayName").ToString)
		body.Replace("{ClientFirstName}", drClient("FirstName").ToString)
		body.Replace("{ClientMobileTel}", drClient("MobileTel").ToString)
		body.Replace("{ClientWorkTel}", drClient("WorkTel").ToString)
		body.Replace("{ClientTitle}", drClient("Title").ToString)

		body.Replace("{Company}", drClient("Company").ToString)
		' Date and time follow fixed patterns. DayOfWeek.ToString yields the English day name
		' whatever the current culture is.
		body.Replace("{InterviewDate}", CDate(drInterview("InterviewDate")).ToString("dd MMM yyyy"))
		body.Replace("{InterviewTime}", CDate(drInterview("InterviewDate")).ToShortTimeString)

		body.Replace("{Day}", CDate(drInterview("InterviewDate")).DayOfWeek.ToString)
		body.Replace("{ClientWebSite}", drClient("WebSite").ToString)
		body.Replace("{ClientFirstName}", drClient("FirstName").ToString)
		body.Replace("{CandidateRef}", drCandidate("CandidateRef").ToString)
		body.Replace("{CandidateName}", drCandidate("DisplayName").ToString)


		body.Replace("{Address1}", drInterview("Address1").ToString)
		body.Replace("{Address2}", drInterview("Address2").ToString)
		body.Replace("{Address3}", drInterview("Address3").ToString)
		body.Replace("{Consultant}", RRdata.sLogInName)
		' {City} and {Postcode} are filled only when the Interviews table has a City column;
		' otherwise those markers stay in the text unchanged.
		If dsData.Tables("Interviews").Columns.Contains("City") Then
			body.Replace("{City}", drInterview("City").ToString)
			body.Replace("{Postcode}", drInterview("Postcode").ToString)
		End If
		body.Replace("{ClientTitle}", drClient("Title").ToString)
		body.Replace("{CandidateTitle}", drCandidate("Title").ToString)
		body.Replace("{Station}", drInterview("Station").ToString)
		' The interviewer's mobile defaults to the client's. When the table has InterviewerId and
		' it is set, the number is read from that contact on the server.
		Dim interViewerMob As String = drClient("MobileTel").ToString ' default
		If dsData.Tables("Interviews").Columns.Contains("InterviewerId") Then
			body.Replace("{Interviewer}", drInterview("Interviewer").ToString)
			If Not String.IsNullOrEmpty(drInterview("InterviewerId").ToString) Then
				interViewerMob = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", drInterview("InterviewerId").ToString, "MobileTel").ToString
			End If
		End If
		body.Replace("{InterviewerMobileTel}", interViewerMob)
		body.Replace("{Position}", drInterview("Job").ToString)
		body.Replace("{Notes}", drInterview("Notes").ToString)

		' ShowForm returns the e-mailer form. The handler attached next runs once, when the form
		' reports ready.
		emailer = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
		emailer.Salutation = False
		AddHandler emailer.EmailerReady, AddressOf OnEmailerReady
		emailer.SetCallingDoc(RSObjectModel.Application.ActiveDocument)

		' Only a lower-cased ".htm" extension is sent as HTML; ".html" and ".txt" go through
		' AddBody as plain text.
		If Path.GetExtension(templateFile).ToLower = ".htm" Then
			emailer.AddHTMLBody(body.ToString)
		Else
			emailer.AddBody(body.ToString)
		End If

		' The shortlist row comes from currentShortListId, so CurrentListId must already point at
		' this interview's shortlist entry for the client branch.
		Dim drSList As DataRow = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)

		' For the client, the subject names the candidate and the first CV attachment of type 21
		' or 40 is copied to a temp file and attached. For the candidate, the subject names the
		' company and the vacancy is added as a log recipient.
		Select Case rType
			Case 1 'Client
				emailer.Recipient(drSList("ClientId").ToString)
				emailer.MailSubject("Interview Confirmation - " + drInterview("CandidateName").ToString + " - " + CDate(drInterview("InterviewDate")).DayOfWeek.ToString + " " + CDate(drInterview("InterviewDate")).ToString("d MMM, HH:mm"))
				emailer.LogSubject("Email notification of interview of " + drInterview("CandidateName") + " for position of " + drInterview("Job").ToString)
				'attach cv
				Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Attachments", String.Format("(AttachmentType = 21 OR AttachmentType = 40) AND Id = '{0}'", SqlEscape(drInterview("CandidateId"))))
				If dt.Rows.Count > 0 Then
					' GetTempFile returns Nothing when the file server cannot supply the file, in
					' which case no CV is attached.
					Dim tempfile As String = GetTempFile(dt.Rows(0)("Ref"))
					If tempfile IsNot Nothing Then
						emailer.AddLocalAttachment(tempfile)
						Datasource.AddToDeleteList(tempfile)
					End If
				End If
				dt.Dispose()
			Case 2 'Candidate
				emailer.Recipient(drInterview("CandidateId").ToString)
				emailer.MailSubject("Interview Confirmation - " + drClient("Company").ToString + " - " + CDate(drInterview("InterviewDate")).DayOfWeek.ToString + " " + CDate(drInterview("InterviewDate")).ToString("d MMM, HH:mm"))
				emailer.LogSubject("Email notification of interview of " + drInterview("CandidateName").ToString + " at " + drClient("Company") + " for position of " + drInterview("Job").ToString)
				emailer.LogRecipient(drInterview("VacancyId").ToString, "Vacancy")

		End Select
		' Notified is set once the e-mailer has been prepared, whether or not the mail is later
		' sent.
		drInterview("Notified") = True
		drInterview.EndEdit()
	End Sub

	''' <summary>
	''' Runs once: it removes its own handler, then turns PerPerson off so the single interview mail
	''' is not split per recipient.
	''' </summary>
	Private Sub OnEmailerReady(ByVal emailer As Emailer2)
		RemoveHandler emailer.EmailerReady, AddressOf OnEmailerReady
		emailer.PerPerson = False ' for 1 interview
	End Sub

	''' <summary>
	''' Copies a stored file to a temp path through the file server and registers the path for
	''' deletion. It returns Nothing when no copy is made.
	''' </summary>
	Private Function GetTempFile(ByVal FileName As String) As String

		Dim filepath As String = RRdata.FileServer.ToTempFile(FileName)
		If filepath Is Nothing Then
			Return Nothing
		End If
		Datasource.AddToDeleteList(filepath)
		Return filepath
	End Function

	''' <summary>
	''' Event handler for the business component. It refuses a contact already present in
	''' dtShortlist, matched by ContactId, and names that candidate in a message.
	''' </summary>
	Public Sub AddCandidateFromLongList(ByVal Id As String)
		Dim dr As DataRow = FindRecord("ContactId", Id)
		If dr IsNot Nothing Then
			MessageBox.Show(String.Format("Candidate {0} is already in the shortlist", dr("DisplayName")))
			Return
		End If
		AddCandidate(Id)
	End Sub

	''' <summary>
	''' Adds one contact to this vacancy's shortlist and books a call-back. It returns False for an
	''' unknown contact, or for an embargoed one when the Embargoed column exists and holds True. It
	''' still returns True if ShortListItems fails, because that result is not checked.
	''' </summary>
	Public Function AddCandidate(ByVal Id As String) As Boolean
		Dim dr As DataRow = Datasource.FindContact(Id)
		If dr Is Nothing Then : Return False : End If
		If Datasource.ContactsTable.Columns.Contains("Embargoed") AndAlso Not dr.IsNull("Embargoed") AndAlso CBool(dr("Embargoed")) Then
			MessageBox.Show("This candidate Is embargoed - remove the embargo if you want To Continue")
			Return False
		End If
		' ShortListItems needs jobId, drVacancy and dtShortlist to be loaded already.
		ShortListItems(Id)
		CreateCallBack(dr("DisplayName").ToString, Id)
		Return True
	End Function

	''' <summary>
	''' Inserts a call-back diary entry for the shortlisted contact at 10:30 on today plus a gap of
	''' days. The gap comes from the settings row with Id 155. Without that row no entry is made.
	''' </summary>
	Private Sub CreateCallBack(ByVal name As String, ByVal Id As String)
		Try
			Cursor.Current = Cursors.WaitCursor
			' A null IntValue1 is replaced by 300 in the in-memory settings row before use.
			Dim drows As DataRow() = RRdata.dtSettings.Select("Id=155") 'diary callBack gap
			If drows.Length > 0 Then
				If drows(0).IsNull("IntValue1") Then
					drows(0)("IntValue1") = 300
				End If
				Dim gap As Integer = CInt(drows(0)("IntValue1"))
				' A target day of Friday, Saturday or Sunday moves 3 days on. Example: on a Monday
				' with gap 4 the target is Friday, so gap becomes 7 and the call-back falls on the
				' next Monday; a Saturday target lands on Tuesday.
				If DateTime.Today.AddDays(gap).DayOfWeek = DayOfWeek.Friday Or
					DateTime.Today.AddDays(gap).DayOfWeek = DayOfWeek.Saturday Or
					DateTime.Today.AddDays(gap).DayOfWeek = DayOfWeek.Sunday Then
					gap += 3
				End If
				Dim subject As String = name & " was shortlisted on " & DateTime.Today.ToString("dd MMM yyyy")
				Dim task As String = "Shortlisted for role of " & drVacancy("JobTitle").ToString & " at " & drVacancy("Company").ToString & " on " & DateTime.Today.ToString("dd MMM yyyy") & Environment.NewLine &
					 "Where is he/she working now ?"
				' Dates are written as yyyy-MM-dd. The text values are escaped, while the key and
				' the dates are inserted as produced.
				Dim sql As String = "Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Subject,Text, Type, TaskCompleted, ContactId, Username, Icon, Descriptor, RegDate) Values  ('{0}', '{1}', '10:30','{2}', '{3}', 3, 'false', '{4}', '{5}',3,'Call Back','{6}')"
				RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sql, RSObjectModel.Application.Factory.GetStringKey,
																	DateTime.Today.AddDays(gap).ToString("yyyy-MM-dd"), SqlEscape(subject), SqlEscape(task), SqlEscape(Id), SqlEscape(RSObjectModel.Application.LoginName), DateTime.Now.ToString("yyyy-MM-dd")))

				' The status bar shows the same adjusted date that was stored.
				RSObjectModel.Application.ShowStatus(Me, "Call back created on " & DateTime.Today.AddDays(gap).ToString("dd MMM yyyy"))
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		Finally
			Cursor.Current = Cursors.Default
		End Try
	End Sub


	''' <summary>
	''' Creates the CandidatesList2 row for a contact, inserts its base fields through
	''' AddNewRecordToDB, adds a matching row to dtShortlist, and writes a log and a journal entry.
	''' It returns the new row, or Nothing if the contact is unknown or anything throws.
	''' </summary>
	Private Function ShortListItems(ByVal Id As String) As DataRow

		Try
			' Declared as Object, so the indexing below is late-bound on whatever FindContact
			' returns; dr(0) is taken as the contact id.
			Dim dr As Object = Datasource.FindContact(Id)
			If dr Is Nothing Then
				Return Nothing
			End If
			Dim drow As DataRow = dsData.Tables("CandidatesList2").NewRow
			drow("ShortListId") = RSObjectModel.Application.Factory.GetStringKey()
			drow("ContactId") = dr(0)
			drow("DisplayName") = dr("DisplayName").ToString
			drow("RegDate") = DateTime.Today.Date
			drow("JobNumber") = jobId

			Dim dt As DataTable = dsData.Tables("CandidatesList2")
			' After AcceptChanges and SetModified the row counts as an existing, changed record
			' rather than a new one. The SQL insert below creates the database row, and the
			' defaults that follow are changes to it.
			dt.Rows.Add(drow)
			drow.AcceptChanges()
			drow.SetModified()
			drow("Interested") = False
			drow("NotInterested") = False
			drow("CVReceived") = False
			drow("CVRevised") = False
			drow("CVSent") = False
			drow("DateCVSent") = DBNull.Value
			drow("Rejected") = False
			drow("Offered") = False
			drow("Interview1") = DBNull.Value
			drow("ToBeArranged") = False
			drow("Accepted") = False
			drow("Withdrawn") = False
			drow("RejectedOffer") = False
			drow("UserId") = RRdata.userId
			drow("InterviewNumber") = ""
			drow("StartDate") = DBNull.Value
			drow("Notes") = ""
			drow("LastUpdate") = DateTime.Now
			' Client, position, company, client name and company id are copied from the vacancy
			' only where the columns exist. CompanyId needs the column in both tables.
			If dt.Columns.Contains("ClientId") Then
				drow("ClientId") = drVacancy("ContactId")
			End If
			If dt.Columns.Contains("Position") Then
				drow("Position") = drVacancy("JobTitle").ToString
			End If
			If dt.Columns.Contains("Company") Then
				drow("Company") = drVacancy("Company").ToString
			End If
			If dt.Columns.Contains("ClientName") Then
				drow("ClientName") = drVacancy("DisplayName").ToString
			End If
			If Datasource.VacanciesTable.Columns.Contains("CompanyId") And dt.Columns.Contains("CompanyId") Then
				drow("CompanyId") = drVacancy("CompanyId").ToString
			End If
			drow("Username") = RSObjectModel.Application.LoginName

			drow.EndEdit()

			' If the direct insert fails, the row is turned back to Added, so it is still pending
			' insertion with its current values.
			If Not AddNewRecordToDB(drow) Then
				MessageBox.Show("Error In saving New shortlisted candidate")
				drow.AcceptChanges()
				drow.SetAdded()
			End If

			' The dtShortlist row copies every column that CandidatesList2 also has, then fills
			' the joined contact columns from the contact row. Username is taken from the vacancy,
			' not from the login.
			Dim dr2 As DataRow = dtShortlist.NewRow
			For Each col As DataColumn In dtShortlist.Columns
				If dt.Columns.Contains(col.ColumnName) Then
					dr2(col) = drow(col.ColumnName)
				End If
			Next
			dr2("FirstName") = dr("FirstName").ToString
			dr2("LastName") = dr("LastName").ToString
			dr2("Company") = dr("Company").ToString
			dr2("JobTitle") = dr("JobTitle").ToString
			dr2("ContactStatus") = dr("ContactStatus").ToString
			dr2("Username") = drVacancy("Username").ToString
			' A CandidateRef that is not an integer, including an empty one, is stored as 0.
			Dim ref As Integer = 0
			Integer.TryParse((dr("CandidateRef")).ToString, ref)
			dr2("CandidateRef") = ref
			dr2("Type") = dr("Type").ToString
			dr2("Location") = dr("Location").ToString
			dr2.EndEdit()

			dtShortlist.Rows.Add(dr2)

			' Logging and the ToShortlist journal entry come after both rows exist; the journal
			' text is company/title/job number.
			MakeLogEntry(Id, dr("DisplayName"))
			Dim drJournal As DataRow = RRdata.DiaryData.AddJournalEntry(RRdata.JournalEvent.ToShortlist, 1)
			drJournal("Text") = drVacancy("Company").ToString + "/" + drVacancy("JobTitle").ToString + "/" + jobId
			drJournal("EntityId") = Id
			drJournal("Name") = dr("DisplayName").ToString
			drJournal.EndEdit()

			Return drow
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
		Return Nothing
	End Function
	''' <summary>
	''' Inserts the new shortlist row's key and five fields with a direct SQL statement and returns
	''' the save layer's result. DisplayName and UserName use N'' literals so Unicode text is kept;
	''' RegDate is written as yyyy-MM-dd.
	''' </summary>
	Private Function AddNewRecordToDB(ByRef dr As DataRow) As Boolean
		' Placeholder {0} takes dr(0), the ShortListId column, since that is the first column the
		' row was filled with.
		Dim sql As String = "Insert Into CandidatesList2 (ShortListId, JobNumber, contactId, DisplayName, UserName, RegDate) Values('{0}','{1}','{2}',N'{3}',N'{4}','{5}')"
		Return RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sql, {SqlEscape(dr(0)), SqlEscape(dr("JobNumber")), SqlEscape(dr("ContactId")), dr("DisplayName").ToString.Replace("'", "''"),
						SqlEscape(dr("UserName")), (CDate(dr("RegDate"))).ToString("yyyy-MM-dd")}))
	End Function

	''' <summary>
	''' Copies the candidates of another vacancy's shortlist, where Id is that job number, into this
	''' one through AddCandidate. Each copy gets the embargo check, a new shortlist row and a
	''' call-back.
	''' </summary>
	Public Sub AddFromVacancy(ByVal Id As String)

		Dim sql As String = "Select ContactId From CandidatesList2 Where JobNumber = '{0}'"
		Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, SqlEscape(Id)))
		If dt Is Nothing Then
			Return
		End If
		If dt.Rows.Count = 0 Then : Exit Sub : End If

		' Contacts already in dtShortlist are skipped. Each added candidate is also put into
		' dtShortlist, so a contact listed twice in the source is added only once.
		For Each dr As DataRow In dt.Rows
			' check candidate Exists in list
			If FindRecord("ContactId", dr(0).ToString) Is Nothing Then
				AddCandidate(dr(0))
			End If

		Next
	End Sub


	''' <summary>
	''' Writes two logs: code 0 against the contact with the vacancy company and job details, and
	''' code 1 against the job number with the candidate's name.
	''' </summary>
	Private Sub MakeLogEntry(ByVal ContactId As String, ByVal name As String)
		Try
			'vacancy log
			Datasource.CreateLog(0, ContactId, "Added to candidates list for vacancy at " + drVacancy("Company").ToString, "Position of " + drVacancy("JobTitle").ToString + " Vacancy ref " + jobId, 1, DateTime.Now, "")
			'candidate log
			Datasource.CreateLog(1, jobId, name & " added to candidates list", "", 1, DateTime.Now, "")
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Prepares a new interview row from the vacancy's client and the candidate's shortlist entry,
	''' then opens the NewInterview form. OK copies the interview number and date back to
	''' CandidatesList2, adds a journal entry and raises NewInterviewSet. Cancel deletes the row;
	''' any other result leaves it.
	''' </summary>
	Public Sub NewInterview(ByVal ContactId As String)
		Try
			' The vacancy must have a client contact; without one the user is told how to attach
			' it and nothing is created.
			Dim drClient As DataRow = Datasource.FindContact(drVacancy("ContactId").ToString)
			If drClient Is Nothing Then
				MessageBox.Show("You must attach a Client to this Vacancy - drag Client into Client box above")
				Exit Sub
			End If
			Dim drCandidateStatus As DataRow
			' The candidate must be in dtShortlist, because its ShortlistId links the interview to
			' the shortlist entry.
			drCandidateStatus = FindRecord("ContactId", ContactId)
			If drCandidateStatus Is Nothing Then Exit Sub ' shouldnt happen

			' GetNewInterview supplies the row, and its column 0 is the key later given to the
			' form and to the event.
			Dim drNewInterview As DataRow = Datasource.GetNewInterview
			If drNewInterview Is Nothing Then
				Exit Sub
			End If

			drNewInterview.BeginEdit()
			drNewInterview("VacancyId") = drVacancy("JobNumber")
			drNewInterview("CandidateId") = ContactId
			drNewInterview("CandidateStatusRecord") = drCandidateStatus("ShortlistId")
			drNewInterview("ClientId") = drClient(0)
			drNewInterview("Company") = drClient("Company").ToString
			' StringLimit cuts text to the lengths used here: 100 for job, candidate name and map
			' ref, 50 for interviewer, 25 for telephone.
			drNewInterview("Job") = StringLimit(drVacancy("JobTitle").ToString, 100)
			drNewInterview("InterviewDate") = DateTime.Now
			drNewInterview("ClientName") = drClient("DisplayName").ToString
			drNewInterview("Interviewer") = StringLimit(drClient("DisplayName").ToString, 50)
			drNewInterview("CandidateName") = StringLimit(drCandidateStatus("DisplayName").ToString, 100)
			drNewInterview("Address1") = drClient("Address1").ToString
			drNewInterview("Address2") = drClient("Address2").ToString
			drNewInterview("Address3") = drClient("Address3").ToString

			If dsData.Tables("Interviews").Columns.Contains("Postcode") Then
				drNewInterview("City") = drClient("City").ToString
				drNewInterview("Postcode") = drClient("Postcode").ToString
			End If

			' InterviewNo is one more than the number of Interviews rows the filter matches for
			' this candidate and shortlist entry; for example, a count of 2 gives 3.
			Dim dv As New DataView(dsData.Tables("Interviews"))
			dv.RowFilter = String.Format("CandidateId = '{0}' AND CandidateStatusRecord = '{1}'", ContactId, drCandidateStatus("ShortListId"))
			drNewInterview("InterviewNo") = dv.Count + 1
			dv.Dispose()
			drNewInterview("Telephone") = StringLimit(drClient("WorkTel").ToString, 25)
			drNewInterview("Station") = ""
			' MapRef comes from the first type 13 attachment in the document's Attachments table,
			' if there is one.
			Dim attdr As DataRow() = dsData.Tables("Attachments").Select("AttachmentType = 13")
			If attdr.Length <> 0 Then
				drNewInterview("MapRef") = StringLimit(attdr(0)("Ref").ToString, 100)
			End If
			drNewInterview.EndEdit()

			Dim frm As New NewInterview(Datasource, CStr(drNewInterview(0)))
			frm.IsNewInterview = True
			Dim res As DialogResult = frm.ShowDialog
			' The CandidatesList2 row is looked up again by key; if it has gone, the method exits
			' before the journal entry and the event.
			If res = DialogResult.OK Then
				Dim dr As DataRow = dsData.Tables("CandidatesList2").Rows.Find(drCandidateStatus("ShortListId"))
				If dr Is Nothing Then Exit Sub
				dr("InterviewNumber") = drNewInterview("InterviewNo").ToString
				dr("Interview1") = frm.InterviewDate
				dr("ToBeArranged") = False
				dr.EndEdit()

				Dim drJournal As DataRow = Datasource.AddJournalEntry(RRdata.JournalEvent.Interview, drNewInterview(0), drNewInterview("CandidateName"), drNewInterview("Company"))
				drJournal("Value") = drNewInterview("InterviewNo")
				RaiseEvent NewInterviewSet(drNewInterview(0))
			ElseIf res = DialogResult.Cancel Then
				drNewInterview.Delete()
			End If
			frm.Dispose()


		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub


	''' <summary>
	''' Opens a new Excel workbook listing every non-deleted CandidatesList2 row with company,
	''' location, notes and a shortlist status word. The status words are chosen from the user's
	''' language before the thread switches to en-US for the automation, and the original culture is
	''' restored in Finally.
	''' </summary>
	Public Sub ShortSummary()
		' results are orderedBy interested desc
		Dim thCurrent As Thread = Thread.CurrentThread
		Dim originalCulture As CultureInfo = thCurrent.CurrentCulture
		Dim CVSent As String = "in process"
		Dim Yes As String = "yes"
		Dim No As String = "no"
		Try
			' Only German and French get translated status words; every other language uses the
			' English defaults.
			Select Case originalCulture.TwoLetterISOLanguageName.ToLower
				Case "de"
					CVSent = "in Bearbeitung"
					Yes = "ja"
					No = "nein"
				Case "fr"
					CVSent = "en cours"
					Yes = "oui"
					No = "non"
			End Select
			thCurrent.CurrentCulture = New CultureInfo("en-US")

			Dim m As Object = System.Reflection.Missing.Value
			Dim ex As excel.Application = CreateObject("Excel.Application")
			Dim Sheet As excel.Worksheet = CType(ex.Workbooks.Add(m).Sheets("sheet1"), excel.Worksheet)
			Sheet.Name = "Candidates Summary"
			ex.DisplayAlerts = False
			ex.Visible = True
			' The title goes in B2; headers are on row 4 and candidates start on row 6, one row
			' per candidate.
			Sheet.Cells(2, 2) = drVacancy("Company") + "  -  " + drVacancy("JobTitle").ToString
			Sheet.Range("b2", "c2").Font.Bold = True
			Sheet.Cells(4, 2) = ("Company")
			Sheet.Range("b2").EntireColumn.ColumnWidth = 25
			Sheet.Cells(4, 3) = ("Location")
			Sheet.Range("c2").EntireColumn.ColumnWidth = 30
			Sheet.Cells(4, 4) = ("Comment/Status")
			Sheet.Cells(4, 5) = ("Shortlist")
			Sheet.Range("e4").EntireColumn.ColumnWidth = 15
			Sheet.Range("b4", "e4").Font.Bold = True
			With CType(Sheet.Range("d4").EntireColumn, excel.Range)
				.ColumnWidth = 75
				.HorizontalAlignment = excel.XlHAlign.xlHAlignJustify
			End With

			''''''''''' list ''''''''''''''
			Dim i As Integer = 0
			UpdateDataSet()
			For Each dr As DataRow In CandL2.Rows
				If dr.RowState <> DataRowState.Deleted Then
					' Null flags are set to False first so the CBool and Or tests below do not
					' fail on DBNull. The rows themselves are changed by this.
					If dr.IsNull("Offered") Then : dr("Offered") = False : End If
					If dr.IsNull("Withdrawn") Then : dr("Withdrawn") = False : End If
					If dr.IsNull("Rejected") Then : dr("Rejected") = False : End If
					If dr.IsNull("RejectedOffer") Then : dr("RejectedOffer") = False : End If
					dr.EndEdit()
					' Company and location are read from the server's Contacts table per row, not
					' from the DataSet.
					Sheet.Cells(6 + i, 2) = RRdata.DataServer.GetItem("Contacts", dr("ContactId").ToString, "Company").ToString
					Sheet.Cells(6 + i, 3) = RRdata.DataServer.GetItem("Contacts", dr("ContactId").ToString, "Location").ToString
					' When CandidatesList2 has a NotesId column the note text comes from the Notes
					' table on the server; otherwise the row's own Notes field is used.
					If CandL2.Columns.Contains("NotesId") Then
						Cursor.Current = Cursors.WaitCursor
						Sheet.Cells(6 + i, 4) = RRdata.DataServer.GetItem("Notes", dr("NotesId").ToString, "Text")
					Else
						Sheet.Cells(6 + i, 4) = dr("Notes").ToString.Trim
					End If

					' Negative outcomes win. "in process" is the default, Offered gives yes, and
					' any of Withdrawn, Rejected or RejectedOffer gives no; so Offered plus
					' Rejected shows no.
					Dim status As String = CVSent
					If CBool(dr("Offered")) Then
						status = Yes
					End If
					If CBool(dr("Withdrawn") Or dr("Rejected") Or dr("RejectedOffer")) Then
						status = No
					End If
					Sheet.Cells(6 + i, 5) = status
					CType((Sheet.Cells(6 + i, 3)), excel.Range).Justify()
					i += 1
				End If
			Next


		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		Finally
			thCurrent.CurrentCulture = originalCulture
			Cursor.Current = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Fills a Word copy of SummaryTemplate.doc by walking its fields in order. Each field's text,
	''' minus its first and last characters, names the value to type. All fields read the current
	''' candidate row, and a "shortlist" field moves on to the next row, so the template repeats a
	''' block of fields per candidate with "shortlist" last.
	''' </summary>
	Public Sub WordSummary()

		Dim i As Integer = 0
		Dim SqlData As String
		Dim odr As DataRow
		Dim template As String = "SummaryTemplate.doc"
		Dim drContact As DataRow
		Dim location, company As String
		Dim CVSent As String = "in process"
		Dim Yes As String = "yes"
		Dim No As String = "no"
		Dim value As String

		Dim thCurrent As Thread = Thread.CurrentThread
		Dim originalCulture As CultureInfo = thCurrent.CurrentCulture
		' The template is copied to a temp file and registered for deletion, so the shared
		' template is not opened directly.
		Dim templatePath As String = RSObjectModel.Application.FileServer.ToTempFile("Templates\Letters\" & template)
		If templatePath Is Nothing Then
			MessageBox.Show("Template file not found")
			Return
		End If
		Datasource.AddToDeleteList(templatePath)

		' Only German and French get translated status words, as in ShortSummary. The thread
		' culture is not changed here.
		Select Case originalCulture.TwoLetterISOLanguageName.ToLower
			Case "de"
				CVSent = "in Bearbeitung"
				Yes = "ja"
				No = "nein"
			Case "fr"
				CVSent = "en cours"
				Yes = "oui"
				No = "non"
		End Select

		Dim app As Microsoft.Office.Interop.Word.Application = CreateObject("Word.Application")

		Dim doc As Microsoft.Office.Interop.Word.Document
		Try
			' If the document cannot be opened, Word is quit and the exception is passed on to the
			' caller.
			doc = app.Documents.Open(templatePath)
			doc.Select()
		Catch
			CType(app, Microsoft.Office.Interop.Word._Application).Quit()
			Throw
		End Try

		Dim selection As Microsoft.Office.Interop.Word.Selection

		app.Visible = True
		Try

			UpdateDataSet()
			' A template without fields returns at once, leaving Word open and visible on the
			' unchanged copy.
			If doc.Fields.Count = 0 Then : Return : End If
			Cursor.Current = Cursors.WaitCursor
			' ToList takes a snapshot of the fields first, since typing over a field changes
			' doc.Fields while the loop runs.
			For Each item As Microsoft.Office.Interop.Word.Field In doc.Fields.Cast(Of Microsoft.Office.Interop.Word.Field).ToList()
				item.Select()
				selection = app.Selection
				' Fields whose selection is not a normal text selection are left alone.
				If selection.Type <> Microsoft.Office.Interop.Word.WdSelectionType.wdSelectionNormal Then : Continue For : End If
				' Text shorter than 3 characters gives an empty name that matches no case, so the
				' field stays as it is; a 10-character selection gives an 8-character name.
				If selection.Text.Length < 3 Then
					SqlData = ""
				Else
					SqlData = selection.Text.Substring(1, selection.Text.Length - 2)
					' Deleted rows are skipped. When the rows run out, each remaining field is
					' deleted together with the character before it.
					Do While i < CandL2.Rows.Count AndAlso CandL2.Rows(i).RowState = DataRowState.Deleted
						i += 1
					Loop
					If i > CandL2.Rows.Count - 1 Then
						selection.Delete()
						selection.TypeBackspace()
						Continue For
					End If
					odr = CandL2.Rows(i)
					If odr.IsNull("Offered") Then : odr("Offered") = False : End If
					If odr.IsNull("Withdrawn") Then : odr("Withdrawn") = False : End If
					If odr.IsNull("Rejected") Then : odr("Rejected") = False : End If
					If odr.IsNull("RejectedOffer") Then : odr("RejectedOffer") = False : End If
					odr.EndEdit()

					' FindContact returning Nothing makes the contact-based cases throw; the Catch
					' ends the fill with a message.
					drContact = Datasource.FindContact(odr("ContactId"))

					' Names are compared in lower case. An empty value deletes the field and the
					' character before it instead of leaving a blank.
					Select Case SqlData.ToLower
						Case "candidate"
							If odr("DisplayName").ToString = "" Then
								selection.Delete()
								selection.TypeBackspace()
							Else
								selection.TypeText(odr("DisplayName").ToString)
							End If

						Case "clientcompany"
							If drVacancy("Company").ToString = "" Then
								selection.Delete()
								selection.TypeBackspace()
							Else
								selection.TypeText(drVacancy("Company").ToString)
							End If
						Case "position"
							If drVacancy("JobTitle").ToString = "" Then
								selection.Delete()
								selection.TypeBackspace()
							Else
								selection.TypeText(drVacancy("JobTitle").ToString)
							End If
						Case "jobtitle"

							If drContact("JobTitle").ToString = "" Then
								selection.Delete()
								selection.TypeBackspace()
							Else
								selection.TypeText(drContact("JobTitle").ToString)
							End If
						Case "company"
							company = drContact("Company").ToString
							If company = "" Then
								selection.Delete()
								selection.TypeBackspace()
							Else
								selection.TypeText(company)
							End If
						Case "location"
							location = drContact("Location").ToString
							If location = "" Then
								selection.Delete()
								selection.TypeBackspace()
							Else
								selection.TypeText(location)
							End If
						Case "status"
							Dim notes As String = ""
							If CandL2.Columns.Contains("NotesId") Then
								notes = RRdata.DataServer.GetItem("Notes", odr("NotesId").ToString, "Text")
							Else
								notes = odr("Notes").ToString.Trim
							End If
							If String.IsNullOrEmpty(notes) Then
								selection.Delete()
								selection.TypeBackspace()
							Else
								selection.TypeText(notes.Trim)
							End If
						' Same status rule as ShortSummary. Advancing i here is what moves the
						' following fields to the next candidate.
						Case "shortlist"
							value = CVSent
							If CBool(odr("Offered")) Then
								value = Yes
							End If
							If CBool(odr("Withdrawn") Or odr("Rejected") Or odr("RejectedOffer")) Then
								value = No
							End If
							selection.TypeText(value)
							i += 1

					End Select
				End If

			Next
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		Finally
			Cursor.Current = Cursors.Default
		End Try
	End Sub


	''' <summary>
	''' Opens a new Excel workbook with one row per non-deleted CandidatesList2 entry whose contact
	''' is found, covering 15 columns of contact details, notes and a decision. The thread runs
	''' under en-US during automation and the original culture is restored in Finally.
	''' </summary>
	Public Sub FullSummary()

		Dim thCurrent As Thread = Thread.CurrentThread
		Dim originalCulture As CultureInfo = thCurrent.CurrentCulture
		Try

			thCurrent.CurrentCulture = New CultureInfo("en-US")
			Dim m As Object = System.Reflection.Missing.Value
			Dim ex As excel.Application = CreateObject("Excel.Application")
			Dim Sheet As excel.Worksheet = CType(ex.Workbooks.Add(m).Sheets("sheet1"), excel.Worksheet)
			Sheet.Name = "Candidates Summary"
			ex.DisplayAlerts = False
			ex.Visible = True
			Sheet.Cells(2, 2) = drVacancy("Company") + "  -  " + drVacancy("JobTitle").ToString
			Sheet.Range("b2", "c2").Font.Bold = True
			Sheet.Cells(4, 2) = ("Candidate")
			Sheet.Cells(4, 3) = ("Job Title")
			Sheet.Cells(4, 4) = ("Employer")
			Sheet.Cells(4, 5) = ("Location")
			Sheet.Cells(4, 6) = ("Candidate No")
			Sheet.Cells(4, 7) = ("Source")
			Sheet.Cells(4, 8) = ("HomeTel")
			Sheet.Cells(4, 9) = ("Mobile")
			Sheet.Cells(4, 10) = ("EMail")
			Sheet.Cells(4, 11) = ("Status")
			Sheet.Cells(4, 12) = ("Notes")
			Sheet.Cells(4, 13) = ("Decision")
			Sheet.Cells(4, 14) = ("First Name")
			Sheet.Cells(4, 15) = ("Last Name")
			Sheet.Cells(4, 16) = ("Department")

			Sheet.Range("b2").EntireColumn.ColumnWidth = 15
			Sheet.Range("c2").EntireColumn.ColumnWidth = 15
			Sheet.Range("d4").EntireColumn.ColumnWidth = 15
			Sheet.Range("e4").EntireColumn.ColumnWidth = 15
			Sheet.Range("f4").EntireColumn.ColumnWidth = 15
			Sheet.Range("g4").EntireColumn.ColumnWidth = 15
			Sheet.Range("h4").EntireColumn.ColumnWidth = 15
			Sheet.Range("i4").EntireColumn.ColumnWidth = 15
			Sheet.Range("j4").EntireColumn.ColumnWidth = 15
			Sheet.Range("k4").EntireColumn.ColumnWidth = 15
			Sheet.Range("l4").EntireColumn.ColumnWidth = 15
			Sheet.Range("m4").EntireColumn.ColumnWidth = 15
			Sheet.Range("n4").EntireColumn.ColumnWidth = 15
			Sheet.Range("o4").EntireColumn.ColumnWidth = 15
			Sheet.Range("p4").EntireColumn.ColumnWidth = 15
			Sheet.Range("b4", "p2").Font.Bold = True

			''''''''''' list ''''''''''''''
			Dim drContact As DataRow
			Dim i As Integer = 0

			UpdateDataSet()

			' Rows whose contact is not found are skipped without using up a sheet row.
			For Each drSource As DataRow In CandL2.Rows
				If drSource.RowState <> DataRowState.Deleted Then
					drContact = Datasource.FindContact(drSource("ContactId"))
					If drContact Is Nothing Then : Continue For : End If
					If drSource.IsNull("Offered") Then : drSource("Offered") = False : End If
					If drSource.IsNull("Withdrawn") Then : drSource("Withdrawn") = False : End If
					If drSource.IsNull("Rejected") Then : drSource("Rejected") = False : End If
					If drSource.IsNull("RejectedOffer") Then : drSource("RejectedOffer") = False : End If
					If drSource.IsNull("Accepted") Then : drSource("Accepted") = False : End If
					If drSource.IsNull("NotInterested") Then : drSource("NotInterested") = False : End If
					drSource.EndEdit()

					Sheet.Cells(6 + i, 2) = drContact("DisplayName").ToString
					Sheet.Cells(6 + i, 3) = drContact("JobTitle").ToString
					Sheet.Cells(6 + i, 4) = drContact("Company").ToString
					Sheet.Cells(6 + i, 5) = drContact("Location").ToString
					' The eight-digit format pads the candidate number, so 123 shows as 00000123.
					' A null CandidateRef is set to 0 on the contact row; a non-numeric one makes
					' CInt throw, which ends the report.
					Sheet.Cells(6 + i, 6).NumberFormat = "00000000"
					If drContact.IsNull("CandidateRef") Then : drContact("CandidateRef") = 0 : End If
					Sheet.Cells(6 + i, 6) = CInt(drContact("CandidateRef").ToString)
					Sheet.Cells(6 + i, 7) = drContact("ContactSource").ToString
					Sheet.Cells(6 + i, 8) = drContact("HomeTel").ToString
					Sheet.Cells(6 + i, 9) = drContact("MobileTel").ToString
					Sheet.Cells(6 + i, 10) = drContact("Email").ToString
					Sheet.Cells(6 + i, 11) = drContact("ContactStatus").ToString
					If CandL2.Columns.Contains("NotesId") Then
						Cursor.Current = Cursors.WaitCursor
						Sheet.Cells(6 + i, 12) = RRdata.DataServer.GetItem("Notes", drSource("NotesId").ToString, "Text")
					Else
						Sheet.Cells(6 + i, 12) = drSource("Notes").ToString
					End If

					Sheet.Cells(6 + i, 14) = drContact("FirstName").ToString
					Sheet.Cells(6 + i, 15) = drContact("LastName").ToString
					Sheet.Cells(6 + i, 16) = drContact("Department").ToString

					' Decision order: any of NotInterested, Withdrawn, Rejected or RejectedOffer
					' gives Reject; otherwise Accepted; otherwise Offered; otherwise None.
					Sheet.Cells(6 + i, 13) = "None"
					If CBool(drSource("NotInterested") Or drSource("Withdrawn") Or drSource("Rejected") Or drSource("RejectedOffer")) Then
						Sheet.Cells(6 + i, 13) = "Reject"
					Else
						If CBool(drSource("Accepted")) Then
							Sheet.Cells(6 + i, 13) = "Accepted"
						Else
							If CBool(drSource("Offered")) Then
								Sheet.Cells(6 + i, 13) = "Offered"
							End If
						End If
					End If
					i += 1
				End If
			Next


		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		Finally
			thCurrent.CurrentCulture = originalCulture
			Cursor.Current = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Opens a new Excel sheet of presented candidates with number, employer, position, CV date,
	''' client decision, up to four interview dates and comments. The thread runs under en-US during
	''' automation and the original culture is restored in Finally.
	''' </summary>
	Public Sub CandidatesPresented()
		Dim thCurrent As Thread = Thread.CurrentThread
		Dim originalCulture As CultureInfo = thCurrent.CurrentCulture
		Try

			thCurrent.CurrentCulture = New CultureInfo("en-US")
			Dim m As Object = System.Reflection.Missing.Value
			Dim ex As excel.Application = CreateObject("Excel.Application")
			Dim Sheet As excel.Worksheet = CType(ex.Workbooks.Add(m).Sheets("sheet1"), excel.Worksheet)
			Sheet.Name = "Candidates Presented"
			ex.DisplayAlerts = False
			ex.Visible = True

			' Row 1 carries today's date in F1, the vacancy title is in B2, and data starts on row
			' 6.
			Sheet.Cells(2, 2) = drVacancy("Company") + "  -  " + drVacancy("JobTitle").ToString
			Sheet.Cells(1, 6) = "Candidates Presented - " & DateTime.Today.ToString("dd MMM yyyy")
			Sheet.Range("b2", "f2").Font.Bold = True
			Sheet.Range("b1").EntireRow.Font.Bold = True
			Sheet.Cells(4, 2) = ("Candidate No")
			Sheet.Cells(4, 3) = ("Employer")
			Sheet.Cells(4, 4) = ("Job Title")
			Sheet.Cells(4, 5) = ("Date CV Sent")
			Sheet.Cells(4, 6) = ("Client Decision")
			Sheet.Cells(4, 7) = ("Interview1")
			Sheet.Cells(4, 8) = ("Interview2")
			Sheet.Cells(4, 9) = ("Interview3")
			Sheet.Cells(4, 10) = ("Interview4")
			Sheet.Cells(4, 11) = ("Comments")
			Sheet.Range("b2").EntireColumn.ColumnWidth = 15
			Sheet.Range("c2").EntireColumn.ColumnWidth = 15
			Sheet.Range("d4").EntireColumn.ColumnWidth = 15
			Sheet.Range("e4").EntireColumn.ColumnWidth = 15
			Sheet.Range("f4").EntireColumn.ColumnWidth = 20
			Sheet.Range("g4").EntireColumn.ColumnWidth = 15
			Sheet.Range("h4").EntireColumn.ColumnWidth = 15
			Sheet.Range("i4").EntireColumn.ColumnWidth = 15
			Sheet.Range("j4").EntireColumn.ColumnWidth = 15
			Sheet.Range("k4").EntireColumn.ColumnWidth = 50
			Sheet.Range("b4", "k2").Font.Bold = True

			Sheet.Columns("G:J").AutoFit
			Sheet.Range("C:J").HorizontalAlignment = Microsoft.Office.Interop.Word.XlHAlign.xlHAlignLeft
			Sheet.Range("B:B").HorizontalAlignment = Microsoft.Office.Interop.Word.XlHAlign.xlHAlignCenter

			''''''''''' list ''''''''''''''
			Dim drContact As DataRow
			Dim i As Integer = 0
			' Null flags, including OnHold, are set to False before the decision tests; rows
			' without a contact are skipped.
			For Each drSource As DataRow In CandL2.Rows
				If drSource.RowState <> DataRowState.Deleted Then
					drContact = Datasource.FindContact(drSource("ContactId"))
					If drContact Is Nothing Then : Continue For : End If
					If drSource.IsNull("Offered") Then : drSource("Offered") = False : End If
					If drSource.IsNull("Withdrawn") Then : drSource("Withdrawn") = False : End If
					If drSource.IsNull("Rejected") Then : drSource("Rejected") = False : End If
					If drSource.IsNull("RejectedOffer") Then : drSource("RejectedOffer") = False : End If
					If drSource.IsNull("Accepted") Then : drSource("Accepted") = False : End If
					If drSource.IsNull("NotInterested") Then : drSource("NotInterested") = False : End If
					If drSource.IsNull("OnHold") Then : drSource("OnHold") = False : End If
					drSource.EndEdit()

					Sheet.Cells(6 + i, 2).NumberFormat = "00000000"
					If drContact.IsNull("CandidateRef") Then : drContact("CandidateRef") = 0 : End If
					Sheet.Cells(6 + i, 2) = CInt(drContact("CandidateRef").ToString)
					Sheet.Cells(6 + i, 3) = drContact("Company").ToString
					Sheet.Cells(6 + i, 4) = drSource("Position").ToString
					If Not drSource.IsNull("DateCVSent") Then
						Sheet.Cells(6 + i, 5) = CDate(drSource("DateCVSent")).ToString("dd MMM yyyy")
					End If
					' Client decision: any of NotInterested, Withdrawn or RejectedOffer gives
					' Withdrawn; otherwise Rejected; otherwise OnHold gives "Selected for
					' Interview"; otherwise the cell stays empty.
					If CBool(drSource("NotInterested") Or drSource("Withdrawn") Or drSource("RejectedOffer")) Then
						Sheet.Cells(6 + i, 6) = "Withdrawn"
					Else
						If CBool(drSource("Rejected")) Then
							Sheet.Cells(6 + i, 6) = "Rejected"
						Else
							If CBool(drSource("OnHold")) Then
								Sheet.Cells(6 + i, 6) = "Selected for Interview"
							End If
						End If
					End If

					'Interviews
					Dim drInterview As DataRow()
					' All interviews for the contact in the DataSet are taken, whatever their
					' vacancy. InterviewNo 1 to 4 fill columns G to J, and other numbers are
					' ignored.
					drInterview = dsData.Tables("Interviews").Select(String.Format("CandidateId='{0}'", drContact("ContactId").ToString))
					If drInterview.Length > 0 Then
						For Each dr As DataRow In drInterview
							Select Case CInt(dr("InterviewNo"))
								Case 1
									Sheet.Cells(6 + i, 7) = CDate(dr("InterviewDate")).ToString("dd MMM yyyy")
								Case 2
									Sheet.Cells(6 + i, 8) = CDate(dr("InterviewDate")).ToString("dd MMM yyyy")
								Case 3
									Sheet.Cells(6 + i, 9) = CDate(dr("InterviewDate")).ToString("dd MMM yyyy")
								Case 4
									Sheet.Cells(6 + i, 10) = CDate(dr("InterviewDate")).ToString("dd MMM yyyy")
							End Select
						Next
					End If

					' Comments come from the Notes table when NotesId exists, else from the row's
					' Notes field.
					If CandL2.Columns.Contains("NotesId") Then
						Cursor.Current = Cursors.WaitCursor
						Sheet.Cells(6 + i, 11) = RRdata.DataServer.GetItem("Notes", drSource("NotesId").ToString, "Text")
					Else
						Sheet.Cells(6 + i, 11) = drSource("Notes").ToString
					End If
					i += 1
				End If
			Next


		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		Finally
			thCurrent.CurrentCulture = originalCulture
			Cursor.Current = Cursors.Default
		End Try
	End Sub
	'''''''''' EMAILER     ''''''''''''''''

	Public Sub EmailCVsToClient(ByVal shortlistIds As List(Of String))
		' Sends chosen CVs to the vacancy's client. The client must have an e-mail address. The
		' SelectPublicCV dialog fills PublicCVsSelected, and each chosen CV becomes an attachment
		' and a logged candidate recipient before CVSent marks it sent. Cancel or an empty choice
		' stops before the e-mailer opens.
		Try

			' A missing client contact makes the next line throw; the Catch shows the error.
			Dim drContact As DataRow = Datasource.FindContact(drVacancy("ContactId").ToString)
			If drContact("Email").ToString = "" Then
				MessageBox.Show("Client has no email address")
				Exit Sub
			End If

			Dim emailAttachment As DataRow = Nothing

			' The dialog writes its choices into this list; it is read after the dialog closes.
			Dim PublicCVsSelected As List(Of PublicCVRef) = New List(Of PublicCVRef)
			Dim selectCVsDlg As New SelectPublicCV(shortlistIds, dtShortlist, PublicCVsSelected)
			Dim res As DialogResult = selectCVsDlg.ShowDialog
			selectCVsDlg.Dispose()
			If res = Windows.Forms.DialogResult.Cancel Then : Return : End If
			If PublicCVsSelected.Count = 0 Then : Return : End If

			' The e-mailer is shown before attachments are added; recipient, subject and log
			' details are set first.
			Dim emailer As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)

			emailer.SetCallingDoc(Me.doc)
			emailer.MailSubject("CVs of Shortlisted Candidates for position of " + drVacancy("JobTitle").ToString + "  Our Ref: " + drVacancy(0).ToString)

			emailer.LogRecipient(jobId, "Vacancy")
			emailer.LogSubject("Sent CV of shortlisted candidates for position of " + drVacancy("JobTitle").ToString + " at " + drVacancy("Company").ToString + ". Client: " + drVacancy("DisplayName").ToString)
			emailer.Recipient(drContact(0).ToString, drContact("Email").ToString)

			Dim NumOfEmails As Integer = 0
			For Each pubcvClist As PublicCVRef In PublicCVsSelected
				NumOfEmails += 1
				emailer.AddAttachment(pubcvClist.FileRef, pubcvClist.ContactId, 27, jobId)
				emailer.LogRecipient(pubcvClist.ContactId, "Candidate")
				emailer.VacancyRef = jobId
				' CC recipients come from the type 5 attachments and are added again on every pass
				' of the loop, once per selected CV.
				Dim drCopy As DataRow() = Datasource.AttachmentsTable.Select("AttachmentType=5")
				If drCopy.Length > 0 Then
					For Each dr As DataRow In drCopy
						emailer.RecipObj.AddRecipient(dr("Ref").ToString, dr("Text").ToString).CCItem = True
					Next
				End If
				Dim dr2 As DataRow
				dr2 = dsData.Tables("CandidatesList2").Rows.Find(pubcvClist.ShortListId)
				' A missing CandidatesList2 row ends the whole method, so later CVs are attached
				' but not marked as sent.
				If dr2 Is Nothing Then Exit Sub
				' Today plus 12 hours stamps the send date at noon.
				CVSent(dr2("ShortListId").ToString, dr2("ContactId").ToString, DateTime.Today.AddHours(12))
			Next
			If NumOfEmails = 1 And CType(RSObjectModel.Application.Settings, Settings).SpecialSubjectInEmail And emailAttachment IsNot Nothing Then
				emailer.MailSubject(emailAttachment("DisplayName").ToString + " | " + emailAttachment("Email").ToString + " | " + drVacancy(0).ToString.Substring(0, 6))
			End If

		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Opens the e-mailer addressed to the contacts of the given shortlist ids, with the vacancy
	''' logged and an empty subject. Several ids turn the salutation off; a single id turns BCC on.
	''' Ids not found in dtShortlist are skipped.
	''' </summary>
	Public Sub EMailCandidates(ByVal ShortlistIds As ArrayList)
		Try
			Dim emailer As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
			emailer.SetCallingDoc(Me.doc)
			emailer.LogRecipient(jobId, "Vacancy")
			emailer.MailSubject("")
			If ShortlistIds.Count > 1 Then
				emailer.Salutation = False
			Else
				emailer.UseBCC = True

			End If
			Dim dr As DataRow
			For Each s As String In ShortlistIds
				dr = FindRecord("ShortListId", s)
				If dr IsNot Nothing Then
					emailer.Recipient(dr("ContactId"))
				End If
			Next

		Catch ex As Net.Sockets.SocketException
			MessageBox.Show("Data Service not available")
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Opens the e-mailer with the job spec file attached and each found shortlist contact as a
	''' recipient, adding a JobSpecSent journal entry for each. An empty file name only shows a
	''' message.
	''' </summary>
	Public Sub EmailJobSpec(ByVal ShortlistIds As ArrayList, ByVal fileName As String)
		Try
			If String.IsNullOrEmpty(fileName) Then
				MessageBox.Show("Job Spec file not found")

				Return
			End If
			Dim emailer As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
			emailer.SetCallingDoc(Me.doc)
			emailer.MailSubject("Job Spec for position of " + drVacancy("JobTitle") + "  Our Ref: " + jobId)
			emailer.LogRecipient(jobId, "Vacancy")
			emailer.AddAttachment(fileName, "", -1, "")

			Dim dr As DataRow
			For Each s As String In ShortlistIds
				dr = FindRecord("ShortListId", s)
				If dr IsNot Nothing Then
					emailer.Recipient(dr("ContactId").ToString)
					Datasource.AddJournalEntry(RRdata.JournalEvent.JobSpecSent, dr(0), dr("DisplayName"), jobId)
				End If
			Next
			' PerPerson depends on the count of ids passed in, including any that were not found.
			If ShortlistIds.Count > 1 Then
				emailer.PerPerson = True
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Opens the e-mailer addressed to the vacancy's client, with the type 5 attachments' contacts
	''' as CC recipients. A client without e-mail stops with a message.
	''' </summary>
	Public Sub EmailClient()
		Try
			If Datasource.FindContact(drVacancy("ContactId"))("Email").ToString = "" Then
				MessageBox.Show("Client has no email address")
				Exit Sub
			End If
			Dim emailer As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
			emailer.SetCallingDoc(Me.doc)
			emailer.Recipient(drVacancy("ContactId").ToString)
			emailer.LogSubject("EMail to Client")
			emailer.LogRecipient(jobId, "Vacancy")
			Dim drCopy As DataRow() = Datasource.AttachmentsTable.Select("AttachmentType=5")
			If drCopy.Length > 0 Then
				For Each dr As DataRow In drCopy
					emailer.RecipObj.AddRecipient(dr("Ref").ToString, dr("Text").ToString).CCItem = True
				Next
			End If

		Catch ex As Net.Sockets.SocketException
			MessageBox.Show("Data Service not available")
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub


	''' <summary>
	''' Sends shortlisted candidates' CVs to the contacts linked by type 5 attachments. A contact
	''' qualifies when it exists, its column 1 is not 2, and it has an e-mail address. Without any
	''' such contact the method returns before opening the e-mailer.
	''' </summary>
	Public Sub EmailAttachedClients(ByVal shortlistIds As ArrayList)
		Try
			Dim drCopy As DataRow() = Datasource.AttachmentsTable.Select("AttachmentType=5")  ' and type is vac card
			If drCopy.Length = 0 Then
				Return
			End If
			Dim drClients As New ArrayList
			For Each dr As DataRow In drCopy
				Dim dc As DataRow = Datasource.ContactsTable.Rows.Find(dr("Ref").ToString)
				If dc IsNot Nothing AndAlso dc(1) <> 2 AndAlso Not String.IsNullOrEmpty(dc("Email").ToString) Then
					drClients.Add(dc)
				End If
			Next
			If drClients.Count = 0 Then
				Return
			End If
			Dim emailer As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
			emailer.SetCallingDoc(Me.doc)
			emailer.LogSubject("CVs EMailed to Attached Client")
			emailer.LogRecipient(jobId, "Vacancy")
			Dim drDr As DataRow
			For Each drDr In drClients
				emailer.Recipient(drDr(0).ToString)
			Next

			Dim dt As DataTable

			For Each s As String In shortlistIds
				Dim dr As DataRow = FindRecord("ShortListId", s)
				If dr IsNot Nothing Then
					' The first stored CV of type 21 or 40 for each candidate is used, fetched per
					' candidate from the server.
					dt = RRdata.DataServer.SelectFromTable("Attachments", String.Format("(AttachmentType = 21 OR AttachmentType = 40) AND Id = '{0}'", SqlEscape(dr("ContactId"))))
					If dt.Rows.Count > 0 Then
						Dim dv As DataView = New DataView(dt)

						' A CV is attached only if its file exists. The sent flag is then set on
						' the dtShortlist row and the CandidatesList2 row.
						If RRdata.DataFiles.FileExists(dv(0)("Ref")) Then
							emailer.AddAttachment(dv(0)("Ref").ToString, dr("ContactId").ToString, 27, jobId)
							emailer.LogRecipient(dr("ContactId").ToString, "Candidate")
							emailer.VacancyRef = jobId
							Dim dr2 As DataRow = dsData.Tables("CandidatesList2").Rows.Find(dr("ShortListId"))
							' As in EmailCVsToClient, a missing CandidatesList2 row ends the
							' method with the remaining candidates unprocessed.
							If dr2 Is Nothing Then Exit Sub
							dr2("CVSent") = True
							dr2("DateCVSent") = DateTime.Today
							dr2.EndEdit()
							dr("CVSent") = True
							dr("DateCVSent") = DateTime.Today
							Datasource.CreateLog(1, drVacancy(0), "CV of " + dr("DisplayName").ToString + " sent to Attached Client(s)", "", 0, DateTime.Now, "")
							dr.EndEdit()
						End If
						dv.Dispose()
					End If
					dt.Dispose()
				End If
			Next
		Catch ex As Net.Sockets.SocketException
			MessageBox.Show("Data Service not available")
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Cuts a string to at most len characters, for example "ABCDEF" with 4 gives "ABCD". A Nothing
	''' string throws.
	''' </summary>
	Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String
		If str.Length > len Then
			Return str.Substring(0, len)
		Else
			Return str
		End If
	End Function


	''' <summary>
	''' Runs the placement dialog for one shortlist entry. OK stores the start date and may add a
	''' placement row and close the vacancy. JobAccepted is raised afterwards whatever the dialog
	''' returned.
	''' </summary>
	Public Sub Placed(ByVal ShortListId As String)
		' The candidate's company is read before the dialog, so the placement records the employer
		' held before being placed.
		Dim formerCompany As String = ""
		Try
			Dim drShort As DataRow = FindRecord("ShortListId", ShortListId)
			If drShort Is Nothing Then Return
			Dim drCompany As DataRow = Datasource.FindContact(drShort("ContactId").ToString)
			If drCompany IsNot Nothing Then
				formerCompany = drCompany("Company").ToString
			End If
			Dim plac As New Placed(drShort("ContactId").ToString, jobId)
			If Not drShort.IsNull("StartDate") Then
				plac.StartDate = CDate(drShort("StartDate"))
			End If

			If plac.ShowDialog() = DialogResult.OK Then
				drShort("StartDate") = plac.StartDate
				drShort.EndEdit()
				If plac.AddToPlacements Then

					AddToPlacements(ShortListId, plac.BillableSalary, plac.Currency, formerCompany)

				End If

				' Closing raises PlacedByUs and CloseVacancy, then sets the vacancy's Status to 1
				' in the database. ProgressStage gets the start date text only when that column
				' exists.
				If plac.SetClosed Then
					RaiseEvent PlacedByUs()
					RaiseEvent CloseVacancy()

					If Datasource.VacanciesTable.Columns.Contains("ProgressStage") Then
						RRdata.DataSave.SQLNonQuery(String.Format("Update Vacancies Set Status = 1, ProgressStage= '{1}' Where JobNumber = '{0}'", SqlEscape(drVacancy(0)), plac.StartDate.ToString("dd MMM yyyy")))
					Else
						RRdata.DataSave.SQLNonQuery(String.Format("Update Vacancies Set Status = 1 Where JobNumber = '{0}'", SqlEscape(drVacancy(0))))
					End If

				End If

			End If
			plac.Dispose()
			RaiseEvent JobAccepted(ShortListId)

		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Builds a Placements row from the shortlist entry, the vacancy and the client contact, then
	''' marks the candidate as placed in the database and writes a Placement journal entry. If the
	''' server already holds a placement for the contact, the user can decline and nothing is added.
	''' </summary>
	Private Sub AddToPlacements(ByVal shortlistId As String, ByVal startSalary As Integer, currency As String, ByVal formerCompany As String)
		Try
			Dim drShortlist As DataRow = FindRecord("ShortListId", shortlistId)
			If drShortlist Is Nothing Then Return

			Dim dtPlacements As DataTable = dsData.Tables("Placements")
			Dim dt As DataTable = RRdata.DataServer.SQLQuery(String.Format("SELECT PlacementId FROM Placements WHERE ContactId = '{0}'", SqlEscape(drShortlist("ContactId"))))
			If dt.Rows.Count > 0 Then
				If MessageBox.Show(drShortlist("DisplayName") + " is already in the Placements list - Add again ?", "Candidate Placed", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

			End If
			dt.Dispose()

			' Work address fields are filled from this client contact only when it is found.
			Dim drCompany As DataRow = Datasource.FindContact(drShortlist("ClientId").ToString)
			Dim dr2 As DataRow = dtPlacements.NewRow
			dr2(0) = RSObjectModel.Application.Factory.GetStringKey()
			dr2("CandFirstName") = drShortlist("FirstName").ToString
			dr2("CandLastName") = drShortlist("LastName").ToString
			dr2("DisplayName") = drShortlist("DisplayName").ToString
			dr2("ContactId") = drShortlist("ContactId").ToString
			dr2("Username") = RSObjectModel.Application.LoginName
			dr2("DatePlaced") = DateTime.Today
			dr2("RegDate") = DateTime.Today
			dr2("ClientId") = drShortlist("ClientId").ToString
			dr2("ClientName") = drShortlist("ClientName").ToString ' hr
			dr2("Position") = drShortlist("Position").ToString
			dr2("Company") = drVacancy("Company").ToString
			dr2("Location") = drVacancy("Location").ToString
			dr2("Discipline") = drVacancy("Discipline").ToString
			dr2("CandidateProvider") = ""

			dr2("InvoiceTotal") = 0.0 ' invoicing

			If Not drShortlist.IsNull("StartDate") Then
				dr2("StartDate") = CDate(drShortlist("StartDate"))
			End If
			dr2("Salary") = startSalary
			dr2("Currency2") = currency
			If dsData.Tables("Placements").Columns.Contains("FormerCompany") Then
				dr2("FormerCompany") = formerCompany
			End If
			' Optional placement columns (FormerCompany, CandidateSource, NotesId, Sector) are
			' filled only when the table has them.
			If dsData.Tables("Placements").Columns.Contains("CandidateSource") Then 'new contact source of candidate not from shortlist
				dr2("CandidateSource") = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", drShortlist("ContactId").ToString, ("ContactSource"))
			End If
			If dsData.Tables("Placements").Columns.Contains("NotesId") Then
				Dim drList As DataRow = dsData.Tables("CandidatesList2").Rows.Find(shortlistId)
				If drList IsNot Nothing Then
					dr2("NotesId") = drList("NotesId")
				End If
			End If

			If drVacancy IsNot Nothing Then
				dr2("VacancyId") = jobId
				dr2("Fee") = drVacancy("Fee").ToString
				dr2("RebatePeriod") = drVacancy("RebatePeriod")
				dr2("JobType") = drVacancy("PermanentJob")
				' Benefits longer than 100 characters are cut to their first 99, so a
				' 150-character text is stored as 99 characters.
				If drVacancy("Benefits").ToString.Length > 100 Then
					dr2("Benefits") = drVacancy("Benefits").ToString.Substring(0, 99)
				Else

					dr2("Benefits") = drVacancy("Benefits").ToString
				End If
				If dtPlacements.Columns.Contains("Sector") Then
					dr2("Sector") = drVacancy("Sector").ToString
				End If
			End If

			If drCompany IsNot Nothing Then 'get client info from client record( work address)
				dr2("WorkAddress1") = drCompany("Address1").ToString
				dr2("WorkAddress2") = drCompany("Address2").ToString
				dr2("WorkAddress3") = drCompany("Address3").ToString
				dr2("City") = drCompany("City").ToString
				dr2("Postcode") = drCompany("Postcode").ToString
				dr2("WorkTel") = drCompany("WorkTel").ToString
			End If
			dr2.EndEdit()

			dtPlacements.Rows.Add(dr2)
			RSObjectModel.Application.ShowStatus(Me, drShortlist("DisplayName") + " added to Placements list")
			'update candidates table placed
			RRdata.DataSave.SQLNonQuery(String.Format("Update Candidates Set Placed = 1 Where ContactId = '{0}'", SqlEscape(drShortlist("ContactId"))))
			' The journal entry uses the new placement key from column 0, after the database flag
			' has been set.
			Datasource.AddJournalEntry(RRdata.JournalEvent.Placement, dr2(0), dr2("DisplayName").ToString, dr2("Company").ToString)
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	''' <summary>
	''' Shows OfferDetails for a shortlist entry whose OfferId points at an offer. The offer is
	''' looked up in the DataSet first, then loaded from the server and merged. If it is found in
	''' neither place, no dialog opens.
	''' </summary>
	Public Sub ShowOfferedRecord(ByVal Id As String)
		Try
			Dim dr As DataRow = dsData.Tables("CandidatesList2").Rows.Find(Id)
			If dr Is Nothing Then : Exit Sub : End If
			Dim drOffer As DataRow = dsData.Tables("Offers").Rows.Find(dr("OfferId").ToString)
			If drOffer Is Nothing Then
				Cursor.Current = Cursors.WaitCursor
				Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SelectFromTable("Offers", String.Format("OfferId = '{0}'", SqlEscape(dr("OfferId"))))
				If dt IsNot Nothing Then
					dsData.Merge(dt, True, MissingSchemaAction.Ignore)
					drOffer = dsData.Tables("Offers").Rows.Find(dr("OfferId").ToString)
				End If
			End If
			If drOffer IsNot Nothing Then

				Dim o As New OfferDetails(Id)
				o.ShowDialog()
				o.Dispose()
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		Finally
			Cursor.Current = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' dr supplies Company, JobTitle, CompanyId and, in column 0, the vacancy id for the Contract2
	''' dialog. Unless the dialog is cancelled, a log entry is written for the candidate and one for
	''' the vacancy.
	''' </summary>
	Public Sub CreateContract(ByRef dr As DataRow, ByVal shortlistId As String)
		Dim f As New Contract2("") With {.Company = dr("Company").ToString, .Job = dr("JobTitle").ToString, .CompanyId = dr("CompanyId").ToString, .VacancyId = dr(0).ToString}
		Dim result As DialogResult = f.ShowDialog
		f.Dispose()
		If result = DialogResult.Cancel Then : Exit Sub : End If

		Dim dr2 As DataRow = dsData.Tables("CandidatesList2").Rows.Find(shortlistId)
		If dr2 IsNot Nothing Then
			Datasource.CreateLog(0, dr2("ContactId").ToString, dr2("DisplayName").ToString + " contracted to " + dr("Company").ToString + " as " + dr("JobTitle").ToString, "", 1, DateTime.Now, "")
			Datasource.CreateLog(1, drVacancy(0), dr2("DisplayName").ToString + " Contracted", "", 1, DateTime.Now, "")
		End If
	End Sub
	''' <summary>
	''' The handler is removed before Datasource is cleared, because RemoveHandler needs the
	''' component's reference.
	''' </summary>
	Public Sub Close()
		RemoveHandler Datasource.OnAddCandidateToShortlist, AddressOf AddCandidateFromLongList
		Datasource = Nothing
		dsData.Dispose()
		dtShortlist.Dispose()
	End Sub

End Class
