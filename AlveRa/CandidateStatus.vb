' Shows and edits one shortlist entry, linking a candidate to a vacancy, held as a single
' Candidateslist2 row exposed as dvCandidate. Load finds the row by its key, replaces Boolean
' nulls with False, resolves the vacancy and contact rows, and binds the controls to the row. Only
' after that does it attach the change handlers, so the initial fill writes no log entries.
' Ticking a status box writes the flag to the row, logs the event against both contact and
' vacancy, and can restamp future interviews. Interviews for the pair are listed newest first,
' with ListView1 rows sharing index positions with dvInterviews, which editing, deleting and the
' Word letters rely on.
Imports RSObjectModel
Imports RSFunctions2
Imports RSProperties2
Imports System.Drawing.Drawing2D
Public Class CandidateStatus
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Stores the shortlist key and the business component. Nothing is read from the data until the
	''' Load event, so Data must already hold Candidateslist2 when the form is shown.
	''' </summary>
	Public Sub New(ByRef Data As BusinessComponent, ByVal key As String)
		MyBase.New()

		InitializeComponent()

		If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
			Style(RSObjectModel.Application.UIStyle)
		End If

		Randomize()
        CandidateKey = key.ToString

        DataSource = Data
        DataSource.RegisterForClose(Me)
    End Sub

	''' <summary>
	''' Contact key of the candidate, read from the shortlist row and used for contact lookups,
	''' interview filters, log entries and SQL updates.
	''' </summary>
	Dim sContactId As String
	''' <summary>
	''' Vacancy key taken from the row's JobNumber column; it is paired with sContactId in every
	''' interview filter.
	''' </summary>
	Dim sVacancyId As String
	''' <summary>
	''' Starts empty so Button1_Click can tell that no client was found. It is set from the vacancy
	''' row, or from the shortlist row's ClientId column when the vacancy is not in the data set.
	''' </summary>
	Dim sClientId As String = ""

    ''' <summary>
    ''' Both defaults carry into captions, log text and new interview rows whenever the vacancy row
    ''' is not found.
    ''' </summary>
    Dim sJobTitle As String = "Not Known"
    Dim sCompany As String = "Not Known"

    Dim candidateName As String
    Dim CandidateKey As String

	Dim dr As DataRow
	Dim drRow As DataRow
    ''' <summary>
    ''' Column names of the contact row listed in ComboBox1, in this order.
    ''' </summary>
    Dim sTelNo() As String = {"DirectTel", "WorkTel", "MobileTel", "HomeTel"}
    Dim index As Integer
    Dim drVac As DataRow

	''' <summary>
	''' The one shortlist row being edited. Every binding and status write goes through this view,
	''' so Closing, Button3 and Button2 can commit or cancel it in one place.
	''' </summary>
	Dim dvCandidate As DataRowView
    Dim dvCandidateslist As DataView

	Dim DataSource As BusinessComponent
    Dim dsData As DataSet
	Dim bInterviewArranged As Boolean = False

	''' <summary>
	''' Interviews for this candidate and vacancy, newest first. After ListInterviews runs, its
	''' positions match the ListView1 rows.
	''' </summary>
	Dim dvInterviews As DataView

	Private Sub CandidateStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try
            ' Every step in this block must succeed for the form to be usable, so any failure
            ' shows the exception and closes the form.
            dsData = DataSource.GetDataSet()

            dvCandidateslist = New DataView(dsData.Tables("Candidateslist2"))
			' For example, key abc gives the filter ShortListId = 'abc'. When no row matches,
			' Item(0) throws and the Catch closes the form.
			dvCandidateslist.RowFilter = String.Format("ShortListId = '{0}'", CandidateKey)

			dvCandidate = dvCandidateslist.Item(0)

            ' Runs before any CType to Boolean or Checked binding below, because those would fail
            ' on DBNull.
            RemoveNulls()

			sContactId = CType(dvCandidate.Item("ContactId"), String)
			sVacancyId = CType(dvCandidate.Item("JobNumber"), String)

            candidateName = dvCandidate.Item("DisplayName")


            ' Rows.Find needs a primary key on Vacancies. A missing vacancy leaves drVac as
            ' Nothing and keeps the Not Known defaults.
            drVac = dsData.Tables("Vacancies").Rows.Find(sVacancyId)
            If drVac IsNot Nothing Then


                sClientId = drVac.Item("ContactId").ToString
                sJobTitle = drVac.Item("JobTitle").ToString
                sCompany = drVac.Item("Company").ToString

                Label1.Text = sCompany & " - " & sJobTitle

            ElseIf dsData.Tables("CandidatesList2").Columns.Contains("ClientId") Then
                ' The client comes from the shortlist row only when the vacancy row is absent and
                ' the table has that column; otherwise sClientId stays empty.
                sClientId = CType(dvCandidate.Item("ClientId"), String)
            End If


            GroupBox4.Text = "Position of " & sJobTitle & " at " & sCompany

		Catch ex As Exception
			MessageBox.Show(ex.ToString)
			Me.Close()
			Exit Sub
		End Try

		Try

            ' Tries the loaded Contacts table first and asks the component to fetch the contact
            ' only when it is not there. Without a contact row the form closes, because the phone
            ' list, diary subject and placement all read from this row.
            dr = dsData.Tables("Contacts").Rows.Find(sContactId)
            If dr Is Nothing Then

                dr = DataSource.FindContact(sContactId)

                If dr Is Nothing Then
                    MessageBox.Show("Candidate not found")
                    Me.Close()
                    Exit Sub
                End If
            End If


			'Employer
			TextBox3.Text = dr.Item("Company").ToString

			'job title
			TextBox4.Text = dr.Item("JobTitle").ToString


		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try

		Try

            Dim Key As String
            For Each Key In sTelNo
                ' Each entry is the column name, two spaces, then its value. An empty MobileTel,
                ' for example, shows as MobileTel followed by two spaces.
                ComboBox1.Items.Add(Key & "  " & dr.Item(Key).ToString)
            Next

            ' A start date is shown only for an accepted candidate with a stored date. Otherwise
            ' the quoted space in CustomFormat makes the picker show blank text.
            If Not dvCandidate.Row.IsNull("StartDate") And dvCandidate("Accepted") Then
                DateTimePicker3.Enabled = True
                DateTimePicker3.Text = CType(dvCandidate("StartDate"), String)
            Else
                DateTimePicker3.CustomFormat = "' '"

            End If

            ' Attached only after the initial Text assignment, so loading a stored start date does
            ' not run the handler, which writes to the database, the log and the diary.
            AddHandler DateTimePicker3.ValueChanged, AddressOf DateTimePicker3_ValueChanged


            If dvCandidate.Row.IsNull("DateCVSent") Then
                DateTimePicker2.CustomFormat = "' '"

            Else
                ' Setting Value can raise DateTimePicker2_ValueChanged, which is wired through
                ' Handles and ticks CheckBox4. CheckBox4's logging handler is not attached yet, so
                ' no log entry follows.
                DateTimePicker2.Value = CType(dvCandidate("DateCVSent"), Date)

            End If

            ' These assignments raise the RadioButton handlers through Handles, which write the
            ' same pair of flags back to the row.
            If CType(dvCandidate("Interested"), Boolean) Then
                RadioButton1.Checked = True
            End If

            If CType(dvCandidate("NotInterested"), Boolean) Then
                RadioButton2.Checked = True
            End If

            CheckBox5.DataBindings.Add(New Binding("Checked", dvCandidate, "Withdrawn"))

            If dsData.Tables("Candidateslist2").Columns.Contains("RejectedOffer") Then

                ' The Checked binding needs a non-null value, so a null is replaced with False
                ' before binding.
                If dvCandidate.Row.IsNull("RejectedOffer") Then
                    dvCandidate("RejectedOffer") = False
                End If

                CheckBox7.DataBindings.Add(New Binding("Checked", dvCandidate, "RejectedOffer"))
            End If

            ' An accepted candidate gets both the start date picker and the placement box
            ' CheckBox10 enabled.
            If CType(dvCandidate("Accepted"), Boolean) Then
                DateTimePicker3.Enabled = True
                CheckBox10.Enabled = True
            End If

            TextBox1.DataBindings.Add(New Binding("Text", dvCandidate, "DisplayName"))
            RichTextBox1.DataBindings.Add(New Binding("Text", dvCandidate, "Notes"))
            CheckBox1.DataBindings.Add(New Binding("Checked", dvCandidate, "ToBeArranged"))
            CheckBox2.DataBindings.Add(New Binding("Checked", dvCandidate, "CVReceived"))
            CheckBox3.DataBindings.Add(New Binding("Checked", dvCandidate, "CVRevised"))

            ' CVSent is set directly rather than bound, because the CheckBox4 handler also
            ' maintains DateCVSent and the picker format.
            If CType(dvCandidate("CVSent"), Boolean) Then
                CheckBox4.Checked = True
            End If

            CheckBox8.DataBindings.Add(New Binding("Checked", dvCandidate, "Accepted"))
            CheckBox9.DataBindings.Add(New Binding("Checked", dvCandidate, "Rejected"))
            CheckBox6.DataBindings.Add(New Binding("Checked", dvCandidate, "Offered"))
            TextBox2.DataBindings.Add(New Binding("Text", dvCandidate, "Username"))


            ' Attached after all bindings and initial values are in place, so loading itself
            ' creates no log entries or interview updates. CloseDown removes this same set.
            AddHandler CheckBox4.CheckedChanged, AddressOf CheckBox_CheckedChanged
            AddHandler CheckBox6.CheckedChanged, AddressOf CheckBox_CheckedChanged
            AddHandler CheckBox8.CheckedChanged, AddressOf CheckBox_CheckedChanged
            AddHandler CheckBox9.CheckedChanged, AddressOf CheckBox_CheckedChanged
            AddHandler CheckBox5.CheckedChanged, AddressOf CheckBox_CheckedChanged
            AddHandler CheckBox7.CheckedChanged, AddressOf CheckBox_CheckedChanged


            dvInterviews = New DataView(dsData.Tables("Interviews"))

            ' Sorting newest first makes Item(0) the latest interview, which Button4 and
            ' ListView1_DoubleClick copy into Interview1. CurrentRows leaves out deleted rows, so
            ' Count drops as soon as a row is deleted.
            dvInterviews.Sort = "InterviewDate DESC"
            dvInterviews.RowStateFilter = DataViewRowState.CurrentRows


			dvInterviews.RowFilter = String.Format("CandidateId ='{0}' AND VacancyId = '{1}'", dvCandidate("ContactId"), sVacancyId)


			ListInterviews()


		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try

	End Sub


	''' <summary>
	''' Detaches the handlers that Load attached with AddHandler and releases the component
	''' reference. Handlers wired through Handles stay connected.
	''' </summary>
	Public Sub CloseDown()

		RemoveHandler CheckBox4.CheckedChanged, AddressOf CheckBox_CheckedChanged
		RemoveHandler CheckBox6.CheckedChanged, AddressOf CheckBox_CheckedChanged
		RemoveHandler CheckBox8.CheckedChanged, AddressOf CheckBox_CheckedChanged
		RemoveHandler CheckBox9.CheckedChanged, AddressOf CheckBox_CheckedChanged
        RemoveHandler CheckBox5.CheckedChanged, AddressOf CheckBox_CheckedChanged
        RemoveHandler CheckBox7.CheckedChanged, AddressOf CheckBox_CheckedChanged

        RemoveHandler DateTimePicker3.ValueChanged, AddressOf DateTimePicker3_ValueChanged

		DataSource = Nothing
	End Sub

	''' <summary>
	''' Replaces DBNull with False in every Boolean column of the candidate row, so the CType
	''' conversions and Checked bindings in Load can read them. EndEdit commits after each column.
	''' </summary>
	Private Sub RemoveNulls()


		If dvCandidate Is Nothing Then Return

        Try
            For Each dc As DataColumn In dsData.Tables("Candidateslist2").Columns

                If dc.DataType Is GetType(Boolean) AndAlso dvCandidate.Row.IsNull(dc.ColumnName) Then
                    dvCandidate(dc.ColumnName) = False
                End If
                dvCandidate.EndEdit()


            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
	''' <summary>
	''' Created by Style and used by OnPaintBackground.
	''' </summary>
	Private fillBrush As LinearGradientBrush

	''' <summary>
	''' Any non-empty UIStyle value gives the same vertical gradient from Control to ControlLight.
	''' It is sized to the client rectangle at the moment Style runs, which is right after
	''' InitializeComponent.
	''' </summary>
	Private Sub Style(ByVal Style As String)

		fillBrush = New LinearGradientBrush(Me.ClientRectangle, SystemColors.Control, SystemColors.ControlLight, LinearGradientMode.Vertical)


	End Sub

	''' <summary>
	''' fillBrush is created only when UIStyle is set. Otherwise it stays Nothing, FillRectangle
	''' throws, and the Catch paints the default background.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)

		Dim g As Graphics = pevent.Graphics

		Try

			g.FillRectangle(fillBrush, 0, 0, ClientSize.Width, ClientSize.Height)

		Catch
			MyBase.OnPaintBackground(pevent)
		End Try
	End Sub


	''' <summary>
	''' Binding format converter. It leaves DBNull as it is and shows a date as a two-digit day
	''' followed by the full month name; a conversion error leaves the value unchanged.
	''' </summary>
	Private Sub FormatDate(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
		Try
			If e.Value Is System.DBNull.Value Then Exit Sub

			e.Value = CType(e.Value, Date).ToString("dd MMMM")

		Catch ex As Exception
		End Try
	End Sub
    ''' <summary>
    ''' Rebuilds ListView1 from dvInterviews in view order, so ListView1 row i always describes
    ''' dvInterviews(i). GetInterview, ListView1_DoubleClick and Letters depend on that alignment.
    ''' </summary>
    Private Sub ListInterviews()
        Dim drv As DataRowView

        Try
            ListView1.Items.Clear()

            ' Resetting the filter also undoes the narrower future-only filter that
            ' UpdateInterviews leaves behind.
            dvInterviews.RowFilter = String.Format("CandidateId ='{0}' AND VacancyId = '{1}'", dvCandidate("ContactId"), sVacancyId)

            If dvInterviews.Count = 0 Then Exit Sub

            Dim intindex As Integer = 0

            For Each drv In dvInterviews

                ' A null Notified is stored as False so the Boolean conversion below works; this
                ' edits the interview row itself.
                If drv.Row.IsNull("Notified") Then
                    drv("Notified") = False
                End If
                ' Notified interviews get image 0 in the first column; the others get no image.
                If CType(drv("Notified"), Boolean) Then
                    ListView1.Items.Add("", 0)
                Else
                    ListView1.Items.Add("")
                End If

                ' Shown as day, short month, year and 24-hour time. A null InterviewDate throws
                ' here, and the rest of the list is not filled.
                ListView1.Items(intindex).SubItems.Add(CType(drv.Item("InterviewDate"), Date).ToString("dd MMM yyyy HH:mm"))
                ListView1.Items.Item(intindex).SubItems.Add(drv.Item("Interviewer").ToString)

                intindex += 1

            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

	Private Sub MakeDiaryEntry(ByVal Type As Integer)

	End Sub

	''' <summary>
	''' Rounds a time down to the half-hour: minute 30 or more gives :30, anything less gives :00.
	''' For example, 10:47 becomes 10:30, 10:12 becomes 10:00, and seconds are dropped.
	''' </summary>
	Private Function HalfHour(ByVal IntTime As DateTime) As DateTime

		Try
			Dim mins As Integer

			If (60 - IntTime.Minute) <= 30 Then
				mins = 30
			Else
				mins = 0
			End If

			Return New DateTime(IntTime.Year, IntTime.Month, IntTime.Day, IntTime.Hour, mins, 0)

		Catch
		End Try
	End Function

    ''' <summary>
    ''' Writes the same subject twice: once with type 0 against the candidate contact, and once with
    ''' type 1 against the vacancy. Both are stamped with the current time.
    ''' </summary>
    Private Sub MakeLogEntry(ByVal subject As String, ByVal sText As String)

        DataSource.CreateLog(0, sContactId, subject, "", 1, DateTime.Now, "")
        DataSource.CreateLog(1, sVacancyId, subject, "", 1, DateTime.Now, "")

    End Sub

	''' <summary>
	''' Commits any pending edit to the candidate row and disposes the filtered list view. Errors
	''' are ignored so that closing always proceeds.
	''' </summary>
	Private Sub CandidateStatus_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

		Try

			dvCandidate.EndEdit()
			dvCandidateslist.Dispose()

		Catch

		End Try

	End Sub

	''' <summary>
	''' Commits the candidate row and closes; the Closing handler then runs EndEdit again.
	''' </summary>
	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


		Try


			dvCandidate.EndEdit()

			Me.Close()


		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try

	End Sub

	''' <summary>
	''' RejectChanges affects the whole Interviews table, not only this candidate's rows. CancelEdit
	''' only rolls back the candidate row's edit since its last EndEdit, so values already committed
	''' by the date pickers or RemoveNulls stay.
	''' </summary>
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

		Try

            dsData.Tables("Interviews").RejectChanges()
			dvCandidate.CancelEdit()

            Me.Close()

		Catch

		End Try

	End Sub

	''' <summary>
	''' Shared handler for the six status boxes, chosen by the sender's Name at run time. Each
	''' branch writes its flag to the candidate row and, when the box is ticked, logs the event.
	''' </summary>
	Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)


		Select Case sender.name

			Case CheckBox4.Name


				' Unticking clears the flag and the date and blanks the picker. Ticking stamps
				' today's date in both the row and the picker, then logs that the CV was sent.
				Select Case CheckBox4.CheckState

					Case CheckState.Unchecked

						dvCandidate("CVSent") = False
						dvCandidate("DateCVSent") = System.DBNull.Value
						DateTimePicker2.CustomFormat = "' '"

					Case CheckState.Checked

						DateTimePicker2.CustomFormat = "dd MMM yyyy"

                        dvCandidate("DateCVSent") = DateTime.Today

						' Setting Value raises DateTimePicker2_ValueChanged, which stores the same
						' date, commits the row and sets CheckBox4.Checked again, which is already
						' true.
						DateTimePicker2.Value = DateTime.Today
						dvCandidate("CVSent") = True

                        MakeLogEntry(candidateName + " CV sent to Client for position of " + sJobTitle + " at " + sCompany, "")

				End Select

			Case CheckBox6.Name

				If CheckBox6.Checked Then

                    MakeLogEntry(candidateName + " Offered position of " + sJobTitle + " at " + sCompany, "")


				End If

			Case CheckBox8.Name


				If CheckBox8.Checked Then

					DateTimePicker3.Enabled = True
					' The literal text prompts for a date until DateTimePicker3_ValueChanged
					' switches the format. That handler is what records the start date and the
					' diary entry.
					DateTimePicker3.CustomFormat = "'enter start date'"

					dvCandidate("Accepted") = True

                    MakeLogEntry(candidateName + " Accepted position of " + sJobTitle + " at " + sCompany, "")


				Else
					dvCandidate("Accepted") = False
					DateTimePicker3.CustomFormat = "''"
					DateTimePicker3.Enabled = False

					Exit Sub

				End If
			Case CheckBox9.Name


				If CheckBox9.Checked Then

					dvCandidate("Rejected") = True
                    ' Rejection clears any start date. The job ref is the vacancy row's first
                    ' column, or empty when the vacancy was not found.
                    dvCandidate("StartDate") = System.DBNull.Value
                    MakeLogEntry(candidateName + " Rejected for " + sJobTitle + " at " + sCompany + " - Job Ref " + If(drVac IsNot Nothing, drVac.Item(0).ToString, ""), "")

                    ' Marks this pair's interviews after today with the status Rejected.
                    UpdateInterviews("Rejected")

                Else
                    dvCandidate("Rejected") = False
				End If

            Case CheckBox5.Name

                If CheckBox5.Checked Then
                    dvCandidate("Withdrawn") = True

                    MakeLogEntry(candidateName + " Withdrawn from " + sJobTitle + " at " + sCompany, "")

                    UpdateInterviews("Withdrawn")

                Else
                    dvCandidate("Withdrawn") = False
                End If

            Case CheckBox7.Name

                If CheckBox7.Checked Then
                    dvCandidate("RejectedOffer") = True

                    MakeLogEntry(candidateName + " Rejected Offer for " + sJobTitle + " at " + sCompany, "")

                    ' An offer rejection stamps future interviews with the same Rejected status as
                    ' a candidate rejection.
                    UpdateInterviews("Rejected")
                Else
                    dvCandidate("RejectedOffer") = False
                End If

		End Select

	End Sub

	''' <summary>
	''' Narrows dvInterviews to future interviews to update them, then ListInterviews restores the
	''' full filter.
	''' </summary>
	Private Sub UpdateInterviews(ByVal action As String)
        Dim drvw As DataRowView

		' Compares InterviewDate with today's date at midnight, so an interview later today is
		' included along with all future ones. For example, one at 15:00 today passes the filter.
		dvInterviews.RowFilter = String.Format("CandidateId ='{0}' AND VacancyId = '{1}' AND InterviewDate > '{2}'", dvCandidate("ContactId"), sVacancyId, Date.Today.ToString("yyyy-MM-dd"))

		If dvInterviews.Count > 0 Then
			For Each drvw In dvInterviews
				drvw("Status") = action
				drvw.EndEdit()
			Next
		End If
		' Needed after the narrowed filter, because ListInterviews resets the filter and rebuilds
		' the list.
		ListInterviews()
	End Sub

	Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
		' Select Case 1 runs the first Case whose value is 1. So the first branch runs when
		' RadioButton1 is checked (Convert gives 1) and the Else when it is not, keeping
		' Interested and NotInterested opposite.
		Select Case 1

			Case Convert.ToInt32(RadioButton1.Checked)
				dvCandidate("Interested") = True
				dvCandidate("NotInterested") = False
			Case Else
				dvCandidate("Interested") = False
				dvCandidate("NotInterested") = True
		End Select
	End Sub

	Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
		' Mirrors RadioButton1's handler. When RadioButton1 becomes checked, RadioButton2's
		' uncheck event runs this Else branch with the same result.
		Select Case 1

			Case Convert.ToInt32(RadioButton2.Checked)
				dvCandidate("Interested") = False
				dvCandidate("NotInterested") = True
			Case Else
				dvCandidate("Interested") = True
				dvCandidate("NotInterested") = False
		End Select
	End Sub


	''' <summary>
	''' Any change of the sent date shows it, stores and commits it, and ticks CheckBox4. Ticking an
	''' unticked CheckBox4 also runs its handler, which sets the date to today and writes a CV-sent
	''' log entry.
	''' </summary>
	Private Sub DateTimePicker2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged

		Try


			DateTimePicker2.CustomFormat = "dd MMM yyyy"

			dvCandidate("DateCVSent") = DateTimePicker2.Value

			dvCandidate.EndEdit()


			CheckBox4.Checked = True

		Catch
		End Try

	End Sub

    ''' <summary>
    ''' Records the start date in the row and the database, writes a log entry, then adds a diary
    ''' entry on that date. After success, CheckBox10 is enabled for the placement step.
    ''' </summary>
    Private Sub DateTimePicker3_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim drNew As DataRow


        ' en-US is in force for the method body, which affects the DateTimePicker3.Value.ToString
        ' text in the log. The Finally block restores RRdata.currentCulture even on failure.
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        Try

            ' Detached while the method runs so that nothing done here re-enters it; the Finally
            ' block attaches it again.
            RemoveHandler DateTimePicker3.ValueChanged, AddressOf DateTimePicker3_ValueChanged

            DateTimePicker3.CustomFormat = "dd MMM yyyy"

            dvCandidate("StartDate") = DateTimePicker3.Value.Date


            dvCandidate.EndEdit()

            ' Writes directly to the database as well as to the row. The date is formatted
            ' yyyy-MM-dd with a midnight time, and a single quote in the id becomes two quotes
            ' inside the SQL literal.
            RRdata.DataSave.SQLNonQuery(String.Format("UPDATE Candidates SET StartDate = '{0}T00:00:00' where ContactId = '{1}'", DateTimePicker3.Value.Date.ToString("yyyy-MM-dd"), Replace(sContactId, "'", "''")))


            ' Reads drVac; when there is no vacancy row this throws, the diary entry is not
            ' created, and the Catch shows the exception.
            MakeLogEntry("Starting at " + drVac.Item("Company"), "Starting  at " + drVac.Item("Company") + " on " + DateTimePicker3.Value.ToString)

            ' The diary entry has a fixed 09:00 time and type 0, with a subject built from the
            ' contact's DisplayName and the vacancy company. It goes into DiaryTable of
            ' RRdata.dsDataSet1, not into dsData.
            drNew = RRdata.DiaryData.GetNewEntry()

            drNew.Item("ItemDate") = DateTimePicker3.Value.Date


            drNew.Item("Time") = "09:00"


            drNew.Item("Username") = RRdata.sLogInName

            drNew.Item("Type") = 0
            drNew.Item("Text") = ""
            drNew.Item("Subject") = dr.Item("DisplayName").ToString & " starting at " & drVac.Item("Company").ToString()

            drNew.Item("ContactId") = sContactId

            drNew.Item("TaskCompleted") = False

            drNew.EndEdit()

            RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(drNew)

            CheckBox10.Enabled = True


        Catch SE As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
            AddHandler DateTimePicker3.ValueChanged, AddressOf DateTimePicker3_ValueChanged
        End Try

    End Sub

	''' <summary>
	''' Creates an interview row pre-filled from the vacancy, candidate and client, opens
	''' NewInterview on it, and keeps the row only when the dialog returns OK.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


		Try

            Dim drNew As DataRow
            Dim drclient As DataRow

            ' A client is required because the interview row copies the client's name and address.
            ' It is looked up locally first, then through the component.
            If sClientId = "" Then
                MessageBox.Show("You must attach a Client to this Vacancy - drag Client into Client box above")
                Exit Sub
            End If

            drclient = dsData.Tables("Contacts").Rows.Find(sClientId)
            If drclient Is Nothing Then

                drclient = DataSource.FindContact(sClientId)

                If drclient Is Nothing Then
                    MessageBox.Show("You must attach a Client to this Vacancy - drag Client into Client box above")
                    Exit Sub
                End If
            End If

            drNew = DataSource.GetNewInterview()

            ' When GetNewInterview gives no row, the click does nothing.
            If drNew Is Nothing Then Exit Sub

            drNew.BeginEdit()

            drNew.Item("VacancyId") = sVacancyId
            drNew.Item("CandidateId") = sContactId

            drNew.Item("CandidateStatusRecord") = CandidateKey
            drNew.Item("ClientId") = sClientId

            drNew.Item("Company") = sCompany
            drNew.Item("Job") = sJobTitle

            drNew.Item("Username") = RRdata.sLogInName

            drNew.Item("InterviewDate") = DateTime.Now

            drNew.Item("ClientName") = drclient.Item("DisplayName").ToString
            ' The interviewer defaults to the client's display name.
            drNew.Item("Interviewer") = drNew.Item("ClientName").ToString

            drNew.Item("CandidateName") = dvCandidate.Item("DisplayName").ToString


            drNew.Item("Notified") = False

            drNew.Item("Address1") = drclient.Item("Address1").ToString
            drNew.Item("Address2") = drclient.Item("Address2").ToString
            drNew.Item("Address3") = drclient.Item("Address3").ToString

            ' City and Postcode are copied only when the Interviews table has a Postcode column.
            If dsData.Tables("Interviews").Columns.Contains("Postcode") Then
                drNew.Item("City") = drclient.Item("City").ToString
                drNew.Item("Postcode") = drclient.Item("Postcode").ToString
            End If


            ' Numbered after the interviews currently in the view; with two listed, the new one is
            ' 3. Deleted rows are not counted.
            drNew.Item("InterviewNo") = dvInterviews.Count + 1
            drNew.Item("Telephone") = ""
            drNew.Item("Station") = ""

            ' MapRef takes the Ref of the first Attachments row with AttachmentType 13, searched
            ' across the whole table.
            Dim drattach As DataRow() = dsData.Tables("Attachments").Select("AttachmentType = 13")

            If drattach.Length <> 0 Then
                drNew.Item("MapRef") = drattach(0).Item("Ref").ToString
            End If

            drNew.EndEdit()

            ' NewInterview receives the value of the new row's first column.
            Dim frm As New NewInterview(DataSource, drNew(0))
            frm.IsNewInterview = True

            If frm.ShowDialog() = DialogResult.OK Then


                ' On OK, the candidate row records the interview number and the date the dialog
                ' returns. A journal entry carrying the interview number is added, and the list is
                ' refreshed.
                dvCandidate("InterviewNumber") = drNew("InterviewNo").ToString
                dvCandidate("Interview1") = frm.InterviewDate
                bInterviewArranged = True
                MakeDiaryEntry(5)
                MakeDiaryEntry(0)

                Dim drJournal As DataRow = DataSource.AddJournalEntry(RRdata.JournalEvent.Interview, drNew(0), drNew("CandidateName"), drNew("Company"))

                drJournal("Value") = drNew("InterviewNo")

                drJournal.EndEdit()

                ListInterviews()

            Else
                ' On cancel, the unsaved row is removed again.
                drNew.Delete()
            End If

            frm.Dispose()

        Catch SE As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the chosen interview, then sets Interview1 to the newest remaining date and
    ''' InterviewNumber to the remaining count. For example, deleting one of three leaves 2; when
    ''' none remain, both fields are cleared.
    ''' </summary>
    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click


        Try
            ' GetInterview returns -1 when there is nothing to pick.
            Dim Selindex As Integer = GetInterview()
            If Selindex = -1 Then Exit Sub

            dvInterviews(Selindex).Delete()
            If dvInterviews.Count = 0 Then
                dvCandidate.Item("Interview1") = System.DBNull.Value
                dvCandidate.Item("InterviewNumber") = ""
            Else
                dvCandidate.Item("Interview1") = dvInterviews.Item(0)("InterviewDate")
                dvCandidate.Item("InterviewNumber") = dvInterviews.Count.ToString
            End If
            ListInterviews()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Opens the double-clicked interview for editing; the index fits dvInterviews because
    ''' ListInterviews builds rows in view order. Afterwards Interview1 is refreshed from the newest
    ''' interview.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Dim Selind As System.Windows.Forms.ListView.SelectedIndexCollection
        Dim selIndx As Integer
        Dim dvNewInterview As NewInterview

        Try
            Selind = ListView1.SelectedIndices
            If Selind.Count = 0 Then
                Exit Sub
            End If
            selIndx = Selind(0)

            dvNewInterview = New NewInterview(DataSource, dvInterviews(selIndx)(0))
            dvNewInterview.IsNewInterview = False
            dvNewInterview.ShowDialog()
            dvNewInterview.Dispose()
            ListInterviews()

            If dvInterviews.Count = 0 Then
                dvCandidate.Item("Interview1") = System.DBNull.Value

            Else
                dvCandidate.Item("Interview1") = dvInterviews.Item(0)("InterviewDate")

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Letters()


    End Sub
    ''' <summary>
    ''' Picks the interview to act on: -1 when there are none, 0 when there is one, otherwise the
    ''' first selected ListView1 row. With several interviews and none selected, it shows
    ''' ContextMenu1 next to Button6 and returns -1.
    ''' </summary>
    Private Function GetInterview() As Integer


        Try


            Select Case dvInterviews.Count
                Case 0
                    Return -1
                Case 1
                    Return 0
                Case Else
                    Dim Selind As System.Windows.Forms.ListView.SelectedIndexCollection

                    Selind = ListView1.SelectedIndices

                    If Selind.Count = 0 Then
                        ContextMenu1.Show(Button6, New System.Drawing.Point(10, 10))
                        Return -1
                    End If
                    Return Selind(0)

            End Select

        Catch
        End Try

    End Function
    ''' <summary>
    ''' Fills two Word templates for the chosen interview in one visible Word instance: first the
    ''' candidate letter from the contact row, then the client letter from the client row. It then
    ''' marks the interview as notified and logs it.
    ''' </summary>
    Private Sub Letters()

        Try

            Dim doc As Microsoft.Office.Interop.Word.Document
            Dim app As Microsoft.Office.Interop.Word.Application
            Dim sel As Microsoft.Office.Interop.Word.Selection
            Dim sFieldData As String = ""
            Dim drContact As DataRow
            Dim selIndx As Integer = GetInterview()

            If selIndx = -1 Then
                Exit Sub
            End If

            ' The template is copied to a temporary file, which is queued for deletion with the
            ' component. When the copy gives Nothing, the method ends without a letter.
            Dim letterList As String = RRdata.FileServer.ToTempFile("RecruitStudio\Templates\Interviews\CandidateInterview.doc")
            If letterList Is Nothing Then Exit Sub

            DataSource.AddToDeleteList(letterList)
            ' Late-bound Word instance. If the document fails to open, Word is quit and the
            ' exception is rethrown to the outer Catch.
            app = CType(CreateObject("Word.Application", ""), Microsoft.Office.Interop.Word.Application)

            With app
                Try
                    doc = app.Documents.Open(letterList)
                    doc.Select()
                Catch
                    CType(app, Microsoft.Office.Interop.Word._Application).Quit()
                    Throw
                End Try
                app.Visible = True
            End With


            drContact = dsData.Tables("Contacts").Rows.Find(sContactId)

            If drContact Is Nothing Then
                drContact = DataSource.FindContact(sContactId)
            End If


            ' Fields are copied into a list first, because typing over a selected field replaces
            ' it and would change doc.Fields while it is being enumerated.
            For Each fld As Microsoft.Office.Interop.Word.Field In doc.Fields.Cast(Of Microsoft.Office.Interop.Word.Field).ToList()
                fld.Select()
                sel = app.Selection

                If sel.Type = Microsoft.Office.Interop.Word.WdSelectionType.wdSelectionNormal Then

                    ' The field name is the selected text without its first and last character;
                    ' six characters of text give the inner four. Text shorter than three
                    ' characters gives an empty name that no Case matches.
                    If sel.Text.Length < 3 Then
                        sFieldData = ""
                    Else
                        sFieldData = sel.Text.Substring(1, sel.Text.Length - 2)
                    End If
                End If

                Select Case sFieldData

                    Case "Date"
                        sel.TypeText(Date.Today.ToString("dd MMM yyyy"))

                    Case "Ref"
                        sel.TypeText(dvCandidate("JobNumber"))

                    Case "Consultant"
                        sel.TypeText(RRdata.sLogInName)

                    Case "FirstName", "LastName", "Address1", "Address2", "Address3", "Postcode"

                        ' An empty contact value deletes the field plus one character before it,
                        ' so the letter keeps no blank gap.
                        If drContact(sFieldData).ToString <> "" Then
                            sel.TypeText(drContact(sFieldData).ToString)
                        Else
                            sel.Delete()
                            sel.TypeBackspace()
                        End If

                    Case "City"
                        If drContact("City").ToString <> "" Then
                            sel.TypeText(drContact("City").ToString)
                        Else
                            sel.Delete()
                            sel.TypeBackspace()
                        End If

                    Case "Interviewer", "Job", "Telephone", "Station", "Company"

                        ' In the candidate letter, an empty interview value only deletes the
                        ' field; no extra character is removed.
                        If dvInterviews.Item(selIndx)(sFieldData).ToString <> "" Then
                            sel.TypeText(dvInterviews.Item(selIndx)(sFieldData).ToString)
                        Else
                            sel.Delete()
                        End If


                    Case "InterviewTime"
                        sel.TypeText(CType(dvInterviews.Item(selIndx)("InterviewDate"), Date).ToString("HH.mm"))

                    Case "InterviewDate"
                        sel.TypeText(CType(dvInterviews.Item(selIndx)("InterviewDate"), Date).ToString("dd MMM yyyy"))

                    Case "InterviewAddress"

                        sel.TypeText(dvInterviews.Item(selIndx)("Address1").ToString & ", " & dvInterviews.Item(selIndx)("Address2").ToString)

                End Select
            Next

            ' The second letter opens in the same Word instance. Its document replaces doc, while
            ' the candidate letter stays open in Word.
            letterList = RRdata.FileServer.ToTempFile("RecruitStudio\Templates\Interviews\ClientInterview.doc")
            If letterList Is Nothing Then Exit Sub

            DataSource.AddToDeleteList(letterList)
            Dim drClient As DataRow

            With app
                doc = app.Documents.Open(letterList)
                doc.Select()
            End With

            drClient = dsData.Tables("Contacts").Rows.Find(sClientId)
            If drClient Is Nothing Then
                drClient = DataSource.FindContact(sClientId)
            End If

            For Each fld As Microsoft.Office.Interop.Word.Field In doc.Fields.Cast(Of Microsoft.Office.Interop.Word.Field).ToList()
                fld.Select()
                sel = app.Selection

                If sel.Type = Microsoft.Office.Interop.Word.WdSelectionType.wdSelectionNormal Then

                    If sel.Text.Length < 3 Then
                        sFieldData = ""
                    Else
                        sFieldData = sel.Text.Substring(1, sel.Text.Length - 2)
                    End If
                End If

                Select Case sFieldData
                    Case "Date"
                        sel.TypeText(Date.Today.ToString("dd MMM yyyy"))

                    Case "Ref"
                        sel.TypeText(dvCandidate("JobNumber"))

                    Case "Consultant"
                        sel.TypeText(RRdata.sLogInName)

                    ' The client letter adds Title to the contact fields, and further down fills
                    ' DisplayName with the candidate's name.
                    Case "FirstName", "LastName", "Address1", "Address2", "Address3", "Postcode", "Title"
                        If drClient(sFieldData).ToString <> "" Then
                            sel.TypeText(drClient(sFieldData).ToString)
                        Else
                            sel.Delete()
                            sel.TypeBackspace()
                        End If

                    Case "City"
                        If drClient("City").ToString <> "" Then
                            sel.TypeText(drClient("City").ToString)
                        Else
                            sel.Delete()
                            sel.TypeBackspace()
                        End If

                    ' Here interview values are typed even when they are empty.
                    Case "Interviewer", "Job", "Telephone", "Station", "Company"
                        sel.TypeText(dvInterviews.Item(selIndx)(sFieldData).ToString)

                    Case "InterviewTime"
                        sel.TypeText(CType(dvInterviews.Item(selIndx)("InterviewDate"), Date).ToString("HH.mm"))

                    Case "InterviewDate"
                        sel.TypeText(CType(dvInterviews.Item(selIndx)("InterviewDate"), Date).ToString("dd MMM yyyy"))

                    Case "InterviewAddress"

                        sel.TypeText(dvInterviews.Item(selIndx)("Address1").ToString & ", " & dvInterviews.Item(selIndx)("Address2").ToString)

                    Case "DisplayName"
                        sel.TypeText(dvCandidate("DisplayName").ToString)

                End Select

            Next

            ' Marking the interview as notified shows image 0 against it once ListInterviews
            ' rebuilds the list.
            dvInterviews.Item(selIndx)("Notified") = True


            ListInterviews()


            ' The log date uses the all-numeric dd MM yyyy format.
            MakeLogEntry("Letter sent re interview at  " & drClient.Item("Company").ToString & " on " & CType(dvInterviews.Item(selIndx)("InterviewDate"), Date).ToString("dd MM yyyy"), "")


        Catch SE As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Unticking does nothing. Ticking adds a placement row for the candidate to the Placements
    ''' table and marks the contact and the candidate as placed in the database.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        Dim dt As DataTable
        Dim dtcheck As DataTable

        If CheckBox10.Checked Then
            dt = dsData.Tables("Placements")
            ' Existing placements for the contact are checked in the database. When some exist and
            ' the user answers No, the empty first branch skips everything.
            dtcheck = RRdata.DataServer.SQLQuery(String.Format("SELECT PlacementId FROM Placements WHERE ContactId = '{0}'", Replace(sContactId, "'", "''")))
            If dtcheck.Rows.Count > 0 AndAlso MessageBox.Show(dvCandidate("DisplayName") + " is already in the Placements list - Add again ?", "Candidate Placed", MessageBoxButtons.YesNo) = DialogResult.No Then
            Else
                dtcheck.Dispose()
                Dim drClient As DataRow = DataSource.FindContact(sClientId)

                Dim drPlacement As DataRow = dt.NewRow

                ' Column 0 gets a fresh key from the application factory.
                drPlacement(0) = RSObjectModel.Application.Factory.GetStringKey

                drPlacement("RegDate") = Date.Now
                drPlacement("CandFirstName") = dr.Item("FirstName")
                drPlacement("CandLastName") = dr.Item("LastName")
                drPlacement("DisplayName") = dr.Item("DisplayName")
                drPlacement("ContactId") = sContactId
                drPlacement("Username") = RSObjectModel.Application.LoginName
                drPlacement("DatePlaced") = DateTime.Today

                drPlacement("VacancyId") = sVacancyId
                drPlacement("ClientId") = sClientId
                drPlacement("ClientName") = drVac.Item("DisplayName").ToString

                ' Position, company, rebate period, job type and benefits all come from the
                ' vacancy row.
                drPlacement("Position") = drVac.Item("JobTitle")
                drPlacement("Company") = drVac.Item("Company")
                drPlacement("DatePlaced") = DateTime.Today
                drPlacement("StartDate") = DateTimePicker3.Value.Date

                drPlacement("RebatePeriod") = drVac.Item("RebatePeriod")
                drPlacement("JobType") = drVac.Item("PermanentJob")

                ' Benefits longer than 100 characters keep their first 99, so 150 characters
                ' become 99; values up to 100 characters are copied whole.
                If drVac.Item("Benefits").ToString.Length > 100 Then
                    drPlacement("Benefits") = drVac.Item("Benefits").ToString.Substring(0, 99)
                Else
                    drPlacement("Benefits") = drVac.Item("Benefits").ToString
                End If

                ' Work address fields are filled only when the client can be found, with the three
                ' address lines cut to 50 characters.
                If drClient IsNot Nothing Then
                    drPlacement("WorkAddress1") = StringLimit(drClient.Item("Address1").ToString, 50)
                    drPlacement("WorkAddress2") = StringLimit(drClient.Item("Address2").ToString, 50)
                    drPlacement("WorkAddress3") = StringLimit(drClient.Item("Address3").ToString, 50)

                    drPlacement("City") = drClient.Item("City").ToString

                    drPlacement("Postcode") = drClient.Item("Postcode").ToString
                    drPlacement("WorkTel") = drClient.Item("WorkTel").ToString
                End If

                drPlacement.EndEdit()

                dt.Rows.Add(drPlacement)

                ' The status message and both database updates run after the row is added locally;
                ' each statement doubles any quote in the id.
                RSObjectModel.Application.ShowStatus(Me, dr.Item("DisplayName") + " added to Placements list")
                RRdata.DataSave.SQLNonQuery(String.Format("Update Contacts Set ContactStatus = 'Placed' Where ContactId = '{0}'", Replace(sContactId, "'", "''")))
                RRdata.DataSave.SQLNonQuery(String.Format("Update Candidates Set Placed = 1 Where ContactId = '{0}'", Replace(sContactId, "'", "''")))
            End If
        End If

    End Sub


    ''' <summary>
    ''' Returns at most len characters from the start of str; a 60-character address with len 50
    ''' keeps its first 50. Shorter strings come back unchanged.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String

        If str.Length > len Then
            Return str.Substring(0, len)
        End If
        Return str
    End Function

End Class
