''' <summary>
''' Keeps one table of contact index rows that every search method clears and refills, and that
''' callers read through the DataTable property. The property returns the same instance every time,
''' so a bound view follows each search. Most searches follow the same steps: show a wait cursor,
''' clear the table, leave early on empty input, merge the rows from a query or index lookup, accept
''' changes, then call ApplyRestrictions to drop rows this user may not see. Errors are shown in a
''' message box, and the cursor is reset in Finally. SearchCandidates raises QuickSearchComplete
''' when done, and ShowShortList first opens form 6 through Form1.
''' </summary>
Public Class ContactsModel

	Private dtContacts As DataTable
	''' <summary>
	''' {0} is the login name and {1} the descriptor; only HotLists rows of Type 0 are joined. When
	''' team rules are off, callers strip ", AccessList" from this text before formatting it.
	''' </summary>
	Private hotListQuery As String = "SELECT Distinct ContactId, Descriptor, DisplayName, Contacts.Type, Contacts.UserName, LastName, Company, JobTitle, Postcode, AccessList, Location FROM Contacts INNER JOIN HotLists ON Contacts.ContactId = HotLists.ObjectId WHERE (HotLists.Type = 0 AND HotLists.Username = N'{0}' AND Descriptor = {1})"

	Public Event QuickSearchComplete()

	Public Sub New()
		' Clone copies only the index table's columns and keys, so the table starts empty with a
		' matching schema.
		dtContacts = RRdata.dtContactsIndex.Clone
	End Sub

	Public ReadOnly Property DataTable As DataTable
		Get
			Return dtContacts
		End Get
	End Property

	Public Sub GetLastName(value As String, descriptor As Integer)
		Dim dt As DataTable
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			' Clearing comes before the empty check, so an empty value leaves an empty result list
			' rather than the previous search.
			dtContacts.Clear()
			If String.IsNullOrEmpty(value) Then Exit Sub
			If RSObjectModel.Application.Settings.IsExpressDatabase Then
				' Quotes are doubled only on this branch; the other branch passes the value to
				' ContactsByName as typed.
				dt = RRdata.WinSearch.ContactsByName(value.Replace("'", "''"), descriptor)
				'some of the express ds databases dont have a postcode column. For now, just hardcode the postcode to empty string.
				For Each dr As DataRow In dt.Rows
					dr("Postcode") = String.Empty
				Next
				' The fetched table is given dtContacts' name so that Merge pairs its rows with
				' dtContacts.
				dt.TableName = dtContacts.TableName
				dtContacts.Merge(dt)
				dt.Dispose()
			Else
				dtContacts.Merge(RRdata.WinSearch.ContactsByName(value, descriptor))
			End If

			ApplyRestrictions()

		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' All contacts with the type of 'Hot List'
	''' </summary>
	Public Sub GetHotList(descriptor As Integer)
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			dtContacts.Clear()
			Dim query As String
			If RSObjectModel.Application.Settings.ApplyTeamRules Then
				query = hotListQuery
			Else
				query = hotListQuery.Replace(", AccessList", "")
			End If
			' A missing login name becomes "" before its quotes are doubled. For descriptor 1 and
			' login O'Hara, the filter reads HotLists.Username = N'O''Hara' AND Descriptor = 1.
			dtContacts.Merge(RRdata.DataServer.SQLQuery(String.Format(query, {If(RSObjectModel.Application.LoginName, "").Replace("'", "''"), descriptor.ToString})))
			' AcceptChanges marks the merged rows Unchanged, so the list holds no pending edits.
			dtContacts.AcceptChanges()

			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default

		End Try
	End Sub

	Public Sub GetAllHotLists(descriptor As Integer)
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			dtContacts.Clear()
			Dim query As String
			If RSObjectModel.Application.Settings.ApplyTeamRules Then
				query = hotListQuery
			Else
				query = hotListQuery.Replace(", AccessList", "")
			End If
			' The user clause is replaced by Username Like '%' before formatting, so {0} no longer
			' appears and every user's hot list rows of that descriptor are fetched.
			dtContacts.Merge(RRdata.DataServer.SQLQuery(String.Format(query.Replace("Username = N'{0}'", "Username Like '%'"), {RSObjectModel.Application.LoginName, descriptor.ToString})))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
		End Try
	End Sub

	Public Sub GetDateSelection(field As String, start As DateTime, endDate As DateTime, descriptor As Integer)
		' The thread culture is switched to en-US for this search and restored to
		' RRdata.currentCulture in Finally, even when the query throws.
		System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			' Both bounds cover whole days, from 00:00:00 on the start date to 23:59:00 on the end
			' date, with dates written as yyyy-MM-dd.
			Dim selectionQuery As String = "{0} >= '{1}T00:00:00' AND {0} <= '{2}T23:59:00' AND Descriptor = {3}"
			dtContacts.Clear()
			dtContacts.Merge(RRdata.DataServer.GetContactsIndex(String.Format(selectionQuery, field, start.ToString("yyyy-MM-dd"), endDate.ToString("yyyy-MM-dd"), descriptor.ToString())))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
			System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
		End Try
	End Sub

	Public Sub GetSelection(field As String, value As String, descriptor As Integer)
		Dim baseQuery As String = "Select ContactId, Descriptor, DisplayName, Type, LastName, Username, Company, JobTitle, Postcode, Restricted, Email,AccessList, Location From Contacts Where "
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			' The AccessList column is asked for only when the table has one, so the query's
			' columns match dtContacts' schema.
			If Not dtContacts.Columns.Contains("AccessList") Then
				baseQuery = baseQuery.Replace(",AccessList", "")
			End If
			' This is a prefix match on the chosen column. For field LastName, value O'Neil and
			' descriptor 1, it gives " LastName LIKE N'O''Neil%' AND Descriptor = 1".
			Dim query As String = " {0} LIKE N'{1}%' AND Descriptor = {2}"
			dtContacts.Clear()
			If String.IsNullOrEmpty(value) Then Exit Sub
			dtContacts.Merge(RRdata.DataServer.SQLQuery(String.Format(baseQuery & query, field, value.Replace("'", "''"), descriptor.ToString())))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
		End Try
	End Sub

	Public Sub GetMobileTel(field As String, value As String, descriptor As Integer)
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			Dim query As String = "{0} LIKE '%{1}%' AND Descriptor = {2}"
			dtContacts.Clear()
			If String.IsNullOrEmpty(value) Then Exit Sub
			Dim tel As String
			' Spaces are removed before matching anywhere in the column, so "07700 900 123" is
			' searched as '%07700900123%'.
			tel = RemoveSpaces(value)
			dtContacts.Merge(RRdata.DataServer.GetContactsIndex(String.Format(query, field, tel.Replace("'", "''"), descriptor.ToString())))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
		End Try
	End Sub

	Private Function RemoveSpaces(str As String) As String
		Try

			' Input that is empty after trimming gives "", and any other input has every space
			' removed; tabs and other whitespace are kept.
			If String.IsNullOrEmpty(str.Trim()) Then Return ""
			Return str.Replace(" ", "")

		Catch ex As Exception
			MessageBox.Show("Explorer " & ex.ToString)
			Return str
		Finally

		End Try
	End Function

	Public Sub GetCandidateRef(value As String)
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			' The descriptor is fixed at 2 here rather than passed in.
			Dim query As String = "CandidateRef = {0} AND Descriptor = 2"
			dtContacts.Clear()
			If String.IsNullOrEmpty(value) Then Exit Sub
			Dim candidateRef As Long
			' Input that is not a whole number leaves the table empty. " 1234 " is trimmed, parsed
			' and written with the invariant culture, giving "CandidateRef = 1234 AND Descriptor =
			' 2".
			If Not Long.TryParse(value.Trim(), candidateRef) Then Exit Sub
			dtContacts.Merge(RRdata.DataServer.GetContactsIndex(String.Format(query, candidateRef.ToString(System.Globalization.CultureInfo.InvariantCulture))))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch ex As Exception
			MessageBox.Show(ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
		End Try
	End Sub

	Public Sub GetEMail(selectionItem As String, value As String, descriptor As Integer)
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor

			' The placeholders are out of order: {2} is the column to search (selectionItem), {0}
			' the value and {1} the descriptor.
			Dim query As String = "{2} LIKE '%{0}%' AND Descriptor = {1}"
			dtContacts.Clear()
			If String.IsNullOrEmpty(value) Then Exit Sub
			dtContacts.Merge(RRdata.DataServer.GetContactsIndex(String.Format(query, value.Replace("'", "''"), descriptor.ToString(), selectionItem)))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
		End Try
	End Sub

	Public Sub GetNameByContains(value As String, descriptor As Integer)
		Dim baseQuery As String = "Select ContactId, Descriptor, DisplayName, Type, LastName, Username, Company, JobTitle, Postcode, Restricted, Email,AccessList, Location From Contacts Where "
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor

			' Unlike GetSelection, this matches the value anywhere in DisplayName, so "ann" also
			' finds "Joanne".
			Dim query As String = " DisplayName LIKE N'%{0}%' AND Descriptor = {1}"
			dtContacts.Clear()
			If Not dtContacts.Columns.Contains("AccessList") Then
				baseQuery = baseQuery.Replace(",AccessList", "")
			End If
			If String.IsNullOrEmpty(value) Then Exit Sub
			dtContacts.Merge(RRdata.DataServer.SQLQuery(String.Format(baseQuery & query, value.Replace("'", "''"), descriptor.ToString())))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
		End Try
	End Sub

	Public Sub GetLastNameByContains(value As String, descriptor As Integer)
		Dim baseQuery As String = "Select ContactId, Descriptor, DisplayName, Type, LastName, Username, Company, JobTitle, Postcode, Restricted, Email,AccessList, Location From Contacts Where "
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			Dim query As String = " LastName LIKE N'%{0}%' AND Descriptor = {1}"
			dtContacts.Clear()
			If Not dtContacts.Columns.Contains("AccessList") Then
				baseQuery = baseQuery.Replace(",AccessList", "")
			End If
			If String.IsNullOrEmpty(value) Then Exit Sub
			dtContacts.Merge(RRdata.DataServer.SQLQuery(String.Format(baseQuery & query, value.Replace("'", "''"), descriptor.ToString())))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
		End Try
	End Sub

	Public Sub SSUpdated()
		' Finds contacts with a log item whose subject starts with 'CV updated from sharp'. The
		' DATEADD/DATEDIFF pair gives midnight three days before today, so the log date must be on
		' or after that.
		Dim sqlQuery As String = "SELECT ContactId, Descriptor, DisplayName, JobTitle, Company, LastName,Email, Restricted FROM Contacts INNER JOIN " +
								 "  LogItems ON Contacts.ContactId = LogItems.ItemId" + vbCrLf +
								 "                                       WHERE (LogItems.Subject LIKE 'CV updated from sharp%') AND (LogItems.LogDate >= DATEADD(dd, DATEDIFF(dd, 0, GETDATE()) - 3, 0))"
		Try
			System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
			dtContacts.Clear()
			dtContacts.Merge(RRdata.DataServer.SQLQuery(sqlQuery))
			dtContacts.AcceptChanges()
			ApplyRestrictions()
		Catch Ex As Exception
			MessageBox.Show(Ex.ToString())
		Finally
			System.Windows.Forms.Cursor.Current() = Cursors.Default
		End Try
	End Sub

	Private Sub ApplyRestrictions()
		Try
			If Not RSObjectModel.Application.Settings.AllowRestrictedAccess Then

				' Select returns an array rather than a live view, so rows can be removed while
				' looping over it.
				Dim foundRows() As DataRow = dtContacts.Select("Restricted = 'True'")
				If foundRows.Length > 0 Then
					For Each dr In foundRows
						dtContacts.Rows.Remove(dr)
					Next
				End If
			End If
			If RSObjectModel.Application.Settings.ApplyTeamRules Then
				' Rows are gathered first and removed afterwards, because removing from
				' dtContacts.Rows inside its own For Each would change the collection being
				' enumerated.
				Dim removeList As New List(Of DataRow)
				For Each [dRow] As DataRow In dtContacts.Rows
					' This reads the AccessList column, which the queries above include only when
					' team rules are on.
					If RRdata.TeamAccessRules.AllowAccess(dRow("AccessList").ToString) = False Then removeList.Add(dRow)
				Next
				If removeList.Count > 0 Then
					For Each [dRow] As DataRow In removeList
						dtContacts.Rows.Remove(dRow)
					Next
				End If
			End If
			'only personal views, not teamviews
			If RRdata.PersonalViewsOnly Then
				Dim user = RSObjectModel.Application.LoginName.Trim
				Dim removeList As New List(Of DataRow)
				For Each [dRow] As DataRow In dtContacts.Rows
					' The match is exact and case-sensitive after trimming, so only rows whose
					' UserName equals the login name survive.
					If Not dRow("UserName").ToString.Trim.Equals(user) Then removeList.Add(dRow)
				Next
				If removeList.Count > 0 Then
					For Each [dRow] As DataRow In removeList
						dtContacts.Rows.Remove(dRow)
					Next
				End If
			End If
			'apply locations filter
			If RSObjectModel.Application.Settings.AllowedLocations IsNot Nothing And dtContacts.Columns.Contains("Location") Then
				Dim removeList As New List(Of DataRow)
				Dim ls As List(Of String) = RSObjectModel.Application.Settings.AllowedLocations
				For Each [dRow] As DataRow In dtContacts.Rows
					If Not ls.Contains(dRow("Location").ToString.ToLower) Then removeList.Add(dRow)
				Next
				If removeList.Count > 0 Then
					For Each [dRow] As DataRow In removeList
						dtContacts.Rows.Remove(dRow)
					Next
				End If
			End If
		Catch e As Exception
			MessageBox.Show(e.ToString)
		End Try
	End Sub

	Public Sub SearchCandidates(jobtitle As String, location As String, salary As String)

		' Unlike the other searches, this one shows no wait cursor, has no Try and does not accept
		' changes after merging.
		dtContacts.Clear()
		Dim sWhere As String
		Dim sBase As String = "Select Distinct Contacts.ContactId, Contacts.Descriptor, Contacts.DisplayName, Contacts.Type, Contacts.Username, Contacts.LastName, Contacts.Company, Contacts.JobTitle, Contacts.Postcode From "
		If RSObjectModel.Application.Settings.HasRestricted Then
			sBase = "Select Distinct Contacts.ContactId, Contacts.Descriptor, Contacts.DisplayName, Contacts.Type, Contacts.Username, Contacts.LastName, Contacts.Company, Contacts.JobTitle, Contacts.Postcode, Contacts.Restricted From "
		End If
		sWhere = "Candidates INNER JOIN Contacts ON Candidates.ContactId = Contacts.ContactId WHERE (Candidates.Placed=0) AND "
		' With no salary, at least one of job title or location is needed. If both are empty, the
		' method exits with the table cleared and QuickSearchComplete is not raised.
		If salary = "" Then
			If jobtitle <> "" And location <> "" Then
				sWhere = sWhere & String.Format("(JobTitle LIKE '{0}%') AND (Location LIKE '{1}%')", jobtitle.Replace("'", "''"), location.Replace("'", "''"))
			ElseIf jobtitle <> "" And location = "" Then
				sWhere = sWhere & String.Format("(JobTitle LIKE '{0}%')", jobtitle.Replace("'", "''"))
			ElseIf jobtitle = "" And location <> "" Then
				sWhere = sWhere & String.Format("(Location LIKE '{0}%')", location.Replace("'", "''"))
			Else
				Exit Sub
			End If
		Else
			Dim salaryValue As Decimal
			' The salary is parsed in the current culture and then written with the invariant one.
			' With salary "30000" and no job title or location, the clause is
			' "(Candidates.SalaryWanted <= 30000) AND (Candidates.SalaryWanted<>0)".
			If Not Decimal.TryParse(salary, salaryValue) Then Exit Sub
			salary = salaryValue.ToString(System.Globalization.CultureInfo.InvariantCulture)
			If jobtitle <> "" And location <> "" Then
				sWhere = sWhere & String.Format("(Contacts.JobTitle LIKE '{0}%') AND (Contacts.Location LIKE '{1}%') AND (Candidates.SalaryWanted <= {2})", jobtitle.Replace("'", "''"), location.Replace("'", "''"), salary)
			ElseIf jobtitle <> "" And location = "" Then
				sWhere = sWhere & String.Format("(Contacts.JobTitle LIKE '{0}%') AND (Candidates.SalaryWanted <= {1})", jobtitle.Replace("'", "''"), salary)
			ElseIf jobtitle = "" And location <> "" Then
				sWhere = sWhere & String.Format("(Contacts.Location LIKE '{0}%') AND (Candidates.SalaryWanted <= {1})", location.Replace("'", "''"), salary)
			Else
				sWhere = sWhere & String.Format("(Candidates.SalaryWanted <= {0})", salary)
			End If
			sWhere = sWhere & " AND (Candidates.SalaryWanted<>0)"
		End If

		' Inserts ", Contacts.Location" before " From ", and also ", Contacts.AccessList" when
		' team rules are on, so the location and team filters in ApplyRestrictions have their
		' columns.
		dtContacts.Merge(RRdata.DataServer.SQLQuery(sBase.Replace(" From ", ", Contacts.Location" & If(RSObjectModel.Application.Settings.ApplyTeamRules, ", Contacts.AccessList", "") & " From ") & sWhere))
		ApplyRestrictions()
		RaiseEvent QuickSearchComplete()
	End Sub

	Public Sub ShowShortList(jobNumber As String)
		Dim query As String = "SELECT Contacts.ContactId, Contacts.Descriptor, Contacts.DisplayName, Contacts.Type, Contacts.LastName, Contacts.UserName, Contacts.Company, Contacts.JobTitle, Contacts.PostCode, Contacts.Restricted, " + vbCrLf +
							  "                                         Contacts.AccessList, Contacts.Location FROM CandidatesList2 INNER JOIN " + vbCrLf +
							  "                                         Contacts ON CandidatesList2.ContactId = Contacts.ContactId  Where JobNumber='{0}'"
		' Form 6 is opened before the short list is loaded into the shared table.
		Form1.FormObj.ShowForm(6)
		dtContacts.Clear()
		dtContacts.Merge(RRdata.DataServer.SQLQuery(String.Format(query, If(jobNumber, "").Replace("'", "''"))))
		ApplyRestrictions()
	End Sub

End Class
