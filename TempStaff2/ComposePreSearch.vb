''' <summary>
''' Turns the quick-search fields into a saved-search header and its items, the shape the data
''' server's DBSearch takes, and runs it. Items are named in the search string, e.g.
''' "Proximity1 AND PrimarySkill1 AND (Availability1 OR AvailabilityUnknown1)".
''' </summary>
Public Class ComposePreSearch

    ''' <summary>
    ''' Clear, which the constructor calls, must run before any item is added, because items stays
    ''' Nothing until then; searchId ties every item row to the search header.
    ''' </summary>
    Private Controller1 As Controller
    Private items As DataTable
    Private searchId As String

    Public Sub New(ctrl As Controller)
        Controller1 = ctrl
        Clear()
    End Sub

    Public Sub Clear()
        ' Clone copies only the columns of SearchItems, so a Clear drops all earlier items and
        ' starts a new search id; building twice without Clear would add repeats such as a second
        ' "Proximity1".
        items = Controller1.TempDataSet.Tables("SearchItems").Clone
        searchId = RSObjectModel.Application.Factory.GetStringKey
    End Sub

    ''' <summary>
    ''' Each term is the item name AddItem returns, and alternatives are grouped with OR in
    ''' parentheses; e.g. postcode "XX1 2YY", radius 5 and only Available gives "Proximity1 AND
    ''' (Availability1)".
    ''' </summary>
    Public Function CreateSearchString(p As PreSearchObj) As String
        Dim terms As New List(Of String)
        ' Trimming before the test makes a whitespace-only field count as empty.
        If Not String.IsNullOrEmpty(p.Postcode.Trim) Then
            ' Only the outward part of the postcode is searched; "XX1 2YY" gives "XX1".
            Dim outward As String = p.Postcode.Trim.Split(" "c)(0)
            terms.Add(AddItem("Proximity1", "Proximity", "Proximity", p.Radius, outward, "Proximity " & p.Radius & " " & outward))
        End If
        If Not String.IsNullOrEmpty(p.PrimarySkill.Trim) Then
            terms.Add(AddItem("PrimarySkill1", "PrimarySkills", "Skills", "Equals", p.PrimarySkill, "PrimarySkill Equals " & p.PrimarySkill & " Hits >=1"))
        End If
        ' SectorSelection picks either the sector and job title terms or the key skill terms,
        ' never both.
        If Controller1.SectorSelection Then
            Dim sectors As New List(Of String)
            For Each s As String In {p.Sector1, p.Sector2, p.Sector3}
                ' Sectors are numbered by how many have been kept so far, so a blank Sector1 and a
                ' Sector2 of "Care" give the item "Sector1".
                If Not String.IsNullOrEmpty(s.Trim) Then sectors.Add(AddItem("Sector" & (sectors.Count + 1).ToString, "Properties", "Sector", "Equals", s, "Sector Equals " & s))
            Next
            If sectors.Count > 0 Then terms.Add("(" & String.Join(" OR ", sectors) & ")")
            If Not String.IsNullOrEmpty(p.JobTitle.Trim) Then
                terms.Add(AddItem("JobTitle1", "Properties", "JobTitle", "Equals", p.JobTitle, "JobTitle Equals " & p.JobTitle))
            End If
        Else
            If Not String.IsNullOrEmpty(p.KeySkill1.Trim) Then
                terms.Add(AddItem("KeySkill1", "KeySkills", "Skills", "Equals", p.KeySkill1, "KeySkill Equals " & p.KeySkill1 & " Hits >=1"))
            End If
            If Not String.IsNullOrEmpty(p.KeySkill2.Trim) Then
                terms.Add(AddItem("KeySkill2", "KeySkills", "Skills", "Equals", p.KeySkill2, "KeySkill Equals " & p.KeySkill2 & " Hits >=1"))
            End If
        End If
        If Not String.IsNullOrEmpty(p.Status.Trim) Then
            ' As in the booking search, a status starting "Contains" matches any compliant status.
            If p.Status.StartsWith("Contains") Then
                terms.Add(AddItem("ContactStatus1", "Properties", "ContactStatus", "Contains", "compliant", "ContactStatus Contains Compliant"))
            Else
                terms.Add(AddItem("ContactStatus1", "Properties", "ContactStatus", "StartsWith", p.Status, "ContactStatus StartsWith " & p.Status))
            End If
        End If
        ' Both availability items compare against the assignment's date only, as text.
        Dim day As String = p.AssignmentDate.ToString("dd MMM yyyy")
        Dim availability As New List(Of String)
        If p.Available Then availability.Add(AddItem("Availability1", "TempAvailability", "Available", "StartsWith", day, "TempAvailability Equals " & day))
        If p.AvailUnknown Then availability.Add(AddItem("AvailabilityUnknown1", "TempsUnknown", "Available", "=", day, "AvailabilityUnknown Equals " & day))
        If availability.Count > 0 Then terms.Add("(" & String.Join(" OR ", availability) & ")")
        ' With no terms this returns an empty string, which PerformSearch refuses.
        Return String.Join(" AND ", terms)
    End Function

    ''' <summary>
    ''' Returns Nothing, after a message, when there is nothing to search on or the search fails.
    ''' </summary>
    Public Function PerformSearch(searchString As String) As DataTable
        If String.IsNullOrEmpty(searchString) Then
            MessageBox.Show("Enter something to search on")
            Return Nothing
        End If
        ' The header carries the same searchId as the item rows sent with it.
        Dim search As New Hashtable From {{"Name", "PreSearch"}, {"SearchId", searchId}, {"SearchTable", "Contacts"},
            {"SearchFor", "Candidates"}, {"SearchString", searchString}, {"IncludePlaced", False},
            {"Originator", RSObjectModel.Application.LoginName}, {"TeamCode", ""}}
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The Finally still runs after this Return, so the cursor is reset on success too.
            Return RSObjectModel.Application.DataService.WDSSearch.DBSearch(search, items)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return Nothing
    End Function

    Private Function AddItem(name As String, searchType As String, field As String, oper As String, value As String, text As String) As String
        Dim dr As DataRow = items.NewRow
        dr(0) = RSObjectModel.Application.Factory.GetStringKey
        dr("SearchId") = searchId
        dr("Name") = name
        dr("SearchType") = searchType
        dr("SearchField") = field
        ' ItemIndex is one-based and counts the rows already added, so items are numbered in the
        ' order they were built.
        dr("ItemIndex") = items.Rows.Count + 1
        dr("SearchString") = text
        dr("StringValue") = value
        dr("Operator") = oper
        dr("HitsCount") = 1
        dr("IsNumeric") = False
        items.Rows.Add(dr)
        Return name
    End Function

End Class
