' Builds a candidate search from the values typed into a SearchForm, shows the composed search
' text on that form, and runs the search when the form asks for it. GetSearchForm creates the form
' and wires its two events to this class. CreateSearchString fills a search object and its items
' in the factory collections; SearchRequested validates the form's search text and serialises that
' object and its items into the data service search. The search object is kept in a field between
' the two events, so composing must happen before a search can use it.
Imports DevExpress.XtraScheduler
Imports RSFunctions2
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Data
Imports System.Windows.Forms

Public Class SearchTemps
    Private Controller1 As Controller
    Private SearchForm1 As SearchForm
    ''' <summary>
    ''' Declared without a type, so this and the next two fields are Object and every member call on
    ''' them is late bound, resolved only at run time.
    ''' </summary>
    Private SearchCollection1
    Private SearchItemCollection1
    ''' <summary>
    ''' Assigned only when a search string is composed, and read again by OnSearchRequested and the
    ''' serialise functions.
    ''' </summary>
    Private search1

    Public Property SearchUI() As SearchForm
        Get
            Return SearchForm1
        End Get
        Set(ByVal value As SearchForm)
            SearchForm1 = value
        End Set
    End Property

    Public Sub New(ByRef ctrl As Controller)
        Controller1 = ctrl
        'Get the search collections and search item collections.
        SearchCollection1 = RSObjectModel.Application.Factory.GetSearchCollection()
        ' Both collections come from the factory and live as long as this instance; Clear empties
        ' them rather than replacing them.
        SearchItemCollection1 = RSObjectModel.Application.Factory.GetSearchItemCollection()

    End Sub
    Public Sub Clear()
        'Clear Collections.
        SearchCollection1.clear()
        SearchItemCollection1.clear()
    End Sub
    Public Function GetSearchForm() As SearchForm
        'Create the control for the search form.
        SearchForm1 = New SearchForm(Controller1)
        AddHandler SearchForm1.SearchRequested, AddressOf OnSearchRequested
        AddHandler SearchForm1.CreateSearchString, AddressOf OnCreateSearchString
        Return SearchForm1

    End Function
    Public Sub CloseSearchForm()
        ' RemoveHandler only detaches from the form currently held in SearchForm1, which is the
        ' one the last GetSearchForm call wired up.
        RemoveHandler SearchForm1.SearchRequested, AddressOf OnSearchRequested
        RemoveHandler SearchForm1.CreateSearchString, AddressOf OnCreateSearchString

    End Sub
    ''' <summary>
    ''' Rebuilds the search from scratch: one search object, then one item per filled form field
    ''' plus availability items per booked day. It collects the item names in list1 to build the
    ''' display string the user can edit.
    ''' </summary>
    Private Sub OnCreateSearchString(ByVal pendingContractId As String)


        'Called from the search form to create an SQL string to be used in CRM searchtables for candidates.   
        Dim list1 As New List(Of String)
        Dim sb As New StringBuilder
        ' Removes the items of any earlier composition, so only the items built below are left for
        ' SerialiseItems to write.
        Clear() 'Clear any previous results.

        'Call get search objects to put items into.
        Try
            search1 = RSObjectModel.Application.Factory.GetSearchObj
            search1.SearchId = RSObjectModel.Application.Factory.GetStringKey
            search1.Name = "OperativesSearch"
            search1.SearchTable = "Contacts"
            search1.SearchFor = "Candidates"
            search1.Access = "Desktop" 'limits search to candidates in same team.
            search1.TeamCode = "" 'used to check that linked user is in the right team/sectors.
            SearchCollection1.Add(search1)

            'Check which form items have values, create a search/searchtable object for those items.
            Dim item
            Dim proximity() As String
            If Not String.IsNullOrEmpty(SearchForm1.Postcode) Then
                ' Only the text before the first space is used, and the radius is carried in Oper;
                ' for example a radius of 10 and a first part of XY1 give the string "Proximity 10
                ' XY1".
                proximity = SearchForm1.Postcode.Split(" ")
                item = RSObjectModel.Application.Factory.GetSearchItem
                With item
                    .Name = "Proximity1"
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .SearchType = "Proximity"
                    .SearchField = "Proximity"
                    .Oper = SearchForm1.Radius
                    .StringValue = proximity(0)
                    .Index = 1
                    .IncludeInSearch = True
                    .SearchString = "Proximity " + .oper + " " + .StringValue
                End With
                SearchItemCollection1.Add(item)
                list1.Add("Proximity1")
            End If
            If Not String.IsNullOrEmpty(SearchForm1.PrimarySkill.Trim) Then
                Dim item2 = RSObjectModel.Application.Factory.GetSearchItem
                With item2
                    .Name = "PrimarySkill1"
                    .StringValue = SearchForm1.PrimarySkill
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .SearchField = "Skills"
                    .Oper = "Equals"
                    .SearchType = "PrimarySkills"
                    .SearchString = "PrimarySkill Equals " + .StringValue + " Hits >=1"
                    .IncludeInSearch = True
                    .HitsCount = "1"
                End With
                SearchItemCollection1.Add(item2)
                list1.Add("PrimarySkill1")
            End If
            If Not String.IsNullOrEmpty(SearchForm1.KeySkill1.Trim) Then
                Dim item3 = RSObjectModel.Application.Factory.GetSearchItem
                With item3
                    .StringValue = SearchForm1.KeySkill1
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .IncludeInSearch = True
                    .HitsCount = "1"
                End With
                ' With SectorSelection on, the first key skill box is searched as a sector
                ' property instead of a skill, and its name changes, so list1 takes the name from
                ' the item.
                If Controller1.SectorSelection Then
                    With item3
                        .Name = "Sector1"
                        .SearchField = "Sector"
                        .Oper = "Equals"
                        .SearchType = "Properties"
                        .SearchString = "Sector Equals " + .StringValue
                    End With
                Else
                    With item3
                        .Name = "KeySkill1"
                        .SearchField = "Skills"
                        .Oper = "Equals"
                        .SearchType = "KeySkills"
                        .SearchString = "KeySkill Equals " + .StringValue + " Hits >=1"
                    End With
                End If
                SearchItemCollection1.Add(item3)
                list1.Add(item3.Name)
            End If
            If Not String.IsNullOrEmpty(SearchForm1.KeySkill2.Trim) Then
                Dim item4 = RSObjectModel.Application.Factory.GetSearchItem
                With item4
                    .StringValue = SearchForm1.KeySkill2
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .IncludeInSearch = True
                    .HitsCount = "1"
                End With
                ' Same switch as above: the second key skill box becomes a job title property when
                ' sectors are selected.
                If Controller1.SectorSelection Then
                    With item4
                        .Name = "JobTitle1"
                        .SearchField = "JobTitle"
                        .Oper = "Equals"
                        .SearchType = "Properties"
                        .SearchString = "JobTitle Equals " + .StringValue
                    End With
                Else
                    With item4
                        .Name = "KeySkill2"
                        .SearchField = "Skills"
                        .Oper = "Equals"
                        .SearchType = "KeySkills"
                        .SearchString = "KeySkill Equals " + .StringValue + " Hits >=1"
                    End With
                End If
                SearchItemCollection1.Add(item4)
                list1.Add(item4.Name)
            End If
            If Not String.IsNullOrEmpty(SearchForm1.ContactStatus.Trim) Then
                Dim item5 = RSObjectModel.Application.Factory.GetSearchItem
                With item5
                    .Name = "ContactStatus1"
                    ' Any status beginning with "Contains" is replaced by a fixed Contains match
                    ' on "compliant"; every other status is matched with StartsWith on the exact
                    ' text chosen.
                    If SearchForm1.ContactStatus.StartsWith("Contains") Then
                        .StringValue = "compliant"
                        .Oper = "Contains"
                        .SearchString = "ContactStatus Contains Compliant"
                    Else
                        .StringValue = SearchForm1.ContactStatus
                        .Oper = "StartsWith"
                        .SearchString = "ContactStatus StartsWith " + .StringValue
                    End If
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .SearchField = "ContactStatus"
                    .SearchType = "Properties"
                    .IncludeInSearch = True
                End With
                SearchItemCollection1.Add(item5)
                list1.Add("ContactStatus1")
            End If

            'Add Search Items per available day - if there are any.
            Dim bookedDays As List(Of Date) = GetBookedDays(pendingContractId)
            ' Numbers the availability items. It rises once per date even when neither
            ' availability option is ticked, so the numbers always match the position of the date.
            Dim count1 As Integer = 1
            ' Dates come in the order GetBookedDays returns them, repeats included, and each one
            ' uses up one of the seven slots.
            For Each days In bookedDays
                'Only search for 7 days which covers most cases.
                If count1 = 8 Then
                    Exit For
                End If
                Dim where As String = Nothing
                If SearchForm1.IncludeAvailable Then
                    Dim item6 = RSObjectModel.Application.Factory.GetSearchItem()
                    With item6
                        .Name = "Availability" & count1.ToString()
                        .StringValue = days.Date.ToString("dd MMM yyyy")
                        .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                        .SearchId = search1.SearchId
                        .SearchField = "Available"
                        .Oper = "StartsWith"
                        .SearchType = "TempAvailability"
                        'this is naive
                        .SearchString = "TempAvailability Equals " + .StringValue
                        .IncludeInSearch = True
                    End With
                    SearchItemCollection1.Add(item6)
                    'below for DB search
                    where = "(Availability" & count1.ToString

                End If
                If SearchForm1.IncludeUnknown Then
                    Dim item7 = RSObjectModel.Application.Factory.GetSearchItem()
                    With item7
                        .Name = "AvailabilityUnknown" & count1.ToString()
                        .StringValue = days.Date.ToString("dd MMM yyyy")
                        .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                        .SearchId = search1.SearchId
                        .SearchField = "Available"
                        .Oper = "="
                        .SearchType = "TempsUnknown"
                        'this is naive
                        .SearchString = "AvailabilityUnknown Equals " + .StringValue
                        .IncludeInSearch = True
                    End With
                    SearchItemCollection1.Add(item7)
                    If String.IsNullOrEmpty(where) Then
                        where = "(AvailabilityUnknown" & count1.ToString
                    Else
                        where = where & " OR AvailabilityUnknown" & count1.ToString
                    End If
                End If
                If Not String.IsNullOrEmpty(where) Then where = where & ")"
                If Not String.IsNullOrEmpty(where) Then list1.Add(where)
                count1 += 1
            Next
        Catch ex As Exception
            ' Composition stops here, so no display string is shown and the collections keep
            ' whatever items were added before the failure.
            MessageBox.Show("Compose Search " & ex.ToString)
            Exit Sub
        End Try

        'Form display string.
        Try
            For Each s In list1
                sb.Append(s & " AND ")
            Next
            ' Each name was appended with " AND ", so the last "AND" is always the trailing one.
            ' Cutting there turns "Proximity1 AND PrimarySkill1 AND " into "Proximity1 AND
            ' PrimarySkill1 ". An empty list shows nothing.
            If sb.ToString.Contains("AND") Then
                Dim index = sb.ToString.LastIndexOf("AND")
                SearchForm1.ShowSearchString(sb.ToString.Substring(0, index))
            End If
        Catch ex As Exception
            MessageBox.Show("Form Search String " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the days to search availability for, taken from the Availability rows of the given
    ''' contract. A Nothing id is queried as an empty string, and single quotes are doubled before
    ''' the id is placed in the SQL text.
    ''' </summary>
    Private Function GetBookedDays(ByVal pendingId As String) As List(Of Date)
        'Gets any days for the contract request the temp/contact is already booked/forecast for.
        Dim dates As New List(Of Date)
        Dim dtAvail As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Select StartDate, EndDate, AllocatedTo From Availability Where ContractId='{0}'", If(pendingId, "").Replace("'", "''")))
        If dtAvail.Rows.Count = 0 Then Return dates
        For Each dr As DataRow In dtAvail.Rows
            Dim startD = CDate(dr.Item(0)).Date
            Dim endD = CDate(dr.Item(1)).Date
            ' A booked row (3) contributes only its start date. A forecast row (4) contributes
            ' every day from start to end inclusive, so a row spanning three days adds three
            ' dates. Any other value adds nothing.
            Select Case CInt(dr("AllocatedTo"))
                Case 3 'Booked
                    dates.Add(startD)
                Case 4 'Forecast
                    Dim d As Date = startD
                    Do While d <= endD
                        dates.Add(d)
                        d = d.AddDays(1).Date
                    Loop
            End Select
        Next
        Return dates


    End Function
    ''' <summary>
    ''' Handles the form's search button: it composes a search string if the form has none, checks
    ''' its syntax, then sends the search and its items to the database search and hands any results
    ''' back to the form.
    ''' </summary>
    Private Sub OnSearchRequested(ByVal pendingId As String)

        If String.IsNullOrEmpty(SearchForm1.SearchString) Then OnCreateSearchString(pendingId)
        'Raised from the search date form at search button click. 
        If ValidateQuery(SearchForm1.SearchString) = False Then
            MessageBox.Show("The search string is not valid - please check")
            Exit Sub
        End If

        Try
            ' The text the user may have edited replaces the composed string on the stored search
            ' object, and that is what SerialiseSearch sends.
            search1.SearchString = SearchForm1.SearchString
            Cursor.Current = Cursors.WaitCursor

            ' The search object goes as a Hashtable and its items as a DataTable; both are built
            ' from the state left by the last composition.
            Dim dtResults As DataTable = RSObjectModel.Application.DataService.WDSSearch.DBSearch(SerialiseSearch(search1), SerialiseItems(search1))

            If dtResults Is Nothing Then
                ' When the search returns nothing, the form keeps its previous results; the
                ' Finally block still restores the cursor.
                Exit Sub
            Else
                SearchForm1.dtResults = dtResults
                SearchForm1.ShowResults()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Checks only the shape of the query, not its field names. Brackets must balance and never
    ''' close before they open. Two operators may not follow each other, an operator may not come
    ''' right before ")", and "(" may not follow text or ")". Tokens are compared in upper case, so
    ''' "and" counts as an operator.
    ''' </summary>
    Private Function ValidateQuery(ByVal searchString As String) As Boolean

        'Copied form elsewhere.

        searchString = searchString.Replace("(", " ( ")
        searchString = searchString.Replace(")", " ) ")
        Dim delimiters() As String = {" "}
        Dim words() As String = searchString.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
        Dim bracketCount As Integer = 0
        ' Starting as Whitespace means a query may begin with "(" or with an operator.
        Dim LastToken As Tokens = Tokens.Whitespace

        For Each word As String In words
            Dim word2 As String = word.Trim.ToUpper

            Select Case word2
                Case "("
                    If LastToken = Tokens.CloseBracket Or LastToken = Tokens.Text Then
                        Return False
                    Else
                        LastToken = Tokens.OpenBracket
                        ' Opening lowers the count and closing raises it. For "(A OR B) AND C" the
                        ' count goes to -1 and back to 0, which passes.
                        bracketCount -= 1
                    End If
                Case ")"
                    If LastToken = Tokens.OperatorAnd Or LastToken = Tokens.OperatorOr Or LastToken = Tokens.OperatorNot Then
                        Return False
                    Else
                        LastToken = Tokens.CloseBracket
                        bracketCount += 1
                    End If
                Case "AND"
                    If LastToken = Tokens.OperatorAnd Or LastToken = Tokens.OperatorOr Or LastToken = Tokens.OperatorNot Then
                        Return False
                    Else
                        LastToken = Tokens.OperatorAnd
                    End If
                Case "OR"
                    If LastToken = Tokens.OperatorAnd Or LastToken = Tokens.OperatorOr Or LastToken = Tokens.OperatorNot Then
                        Return False
                    Else
                        LastToken = Tokens.OperatorOr
                    End If
                Case "NOT"
                    If LastToken = Tokens.OperatorAnd OrElse LastToken = Tokens.OperatorOr OrElse LastToken = Tokens.OperatorNot Then
                        Return False
                    Else
                        LastToken = Tokens.OperatorNot
                    End If
                Case " "
                    LastToken = Tokens.Whitespace
                Case Else
                    LastToken = Tokens.Text
            End Select

            ' A positive count at any point means more closing than opening brackets so far, as in
            ' "A ) (", which is rejected even though it balances at the end.
            If bracketCount > 0 Then Return False

        Next

        If bracketCount <> 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Kinds of token ValidateQuery remembers in LastToken, so it can judge each word against the
    ''' one before it.
    ''' </summary>
    Enum Tokens
        OpenBracket
        CloseBracket
        OperatorAnd
        OperatorOr
        OperatorNot
        Text
        Whitespace
    End Enum

    ''' <summary>
    ''' Copies the items that belong to the given search into a table with the same columns as the
    ''' SearchItems table in the controller's data set. Clone copies the columns without any rows,
    ''' so the dataset itself is left unchanged.
    ''' </summary>
    Public Function SerialiseItems(ByRef scr) As DataTable
        Dim itemTable1 As DataTable = Controller1.TempDataSet.Tables("SearchItems").Clone()
        For Each item In SearchItemCollection1
            ' Only items whose SearchId matches are written, so items from another search in the
            ' collection are left out.
            If item.SearchId = scr.SearchId Then
                Dim itemRow1 As DataRow = itemTable1.NewRow()
                ' The first column is set by position and the rest by name, so the SearchItems
                ' schema must keep the item id as its first column.
                itemRow1(0) = item.SearchItemId
                itemRow1("SearchId") = item.SearchId
                itemRow1("Name") = item.Name
                itemRow1("SearchType") = item.SearchType
                itemRow1("SearchField") = item.SearchField
                itemRow1("ItemIndex") = item.Index
                itemRow1("SearchString") = item.SearchString
                itemRow1("StringValue") = item.StringValue
                itemRow1("Operator") = item.Oper
                ' Items that never set HitsCount, such as the proximity and property items, are
                ' written as DBNull rather than Nothing.
                itemRow1("HitsCount") = If(item.HitsCount, DBNull.Value)
                itemRow1("IsNumeric") = item.IsNumeric
                itemRow1("CertificateId") = item.CertificateId
                itemRow1.EndEdit()
                itemTable1.Rows.Add(itemRow1)
            End If

        Next
        Return itemTable1

    End Function

    ''' <summary>
    ''' Packs the search object's header fields into a Hashtable keyed by field name for the
    ''' database search. IncludePlaced and Originator are not set in OnCreateSearchString, so they
    ''' carry whatever the factory object holds.
    ''' </summary>
    Public Function SerialiseSearch(ByVal scr) As Hashtable
        Dim searchHash As New Hashtable
        searchHash("Name") = scr.Name
        searchHash("SearchId") = scr.SearchId
        searchHash("SearchTable") = scr.SearchTable
        searchHash("SearchFor") = scr.SearchFor
        searchHash("SearchString") = scr.SearchString
        searchHash("IncludePlaced") = scr.IncludePlaced
        searchHash("Originator") = scr.Originator
        searchHash("TeamCode") = scr.TeamCode
        Return searchHash
    End Function

End Class
