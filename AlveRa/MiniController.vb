' Builds a search in code and runs it through a SearchGUI form. SetSearch must come first: it
' creates search1, chooses the table and the AND/OR joining, and opens the form. Each SearchItem
' call then adds a numbered SearchItem2 to the form controller's SearchItems and appends that
' item's name to search1.SearchString. DoSearch registers search1 with the controller, makes it
' active and runs it. The searchNames counter gives each item a distinct name such as Town1 or
' Town2.
Imports System.Text

Public Class MiniController

    Dim search1 As Search
    Dim item As SearchItem2
    Dim newSearch As SearchGUI
    ''' <summary>
    ''' Maps a name key to the number of items created under it, and it is not cleared by SetSearch,
    ''' so numbering continues across searches made on the same instance.
    ''' </summary>
    Dim searchNames As New Hashtable
    ''' <summary>
    ''' Set once per search by SetSearch and applied to every join SearchItem adds.
    ''' </summary>
    Dim isANDSet As Boolean
    ''' <summary>
    ''' itemType 0 to 4 selects the table and target, with 1 and 2 narrowing Contacts to clients or
    ''' candidates; any other value leaves SearchTable and SearchFor unset.
    ''' </summary>
    Public Sub SetSearch(ByVal itemType As Integer, ByVal opAND As Boolean)
        isANDSet = opAND

        search1 = New Search()
        With search1
            .SearchId = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
            .Name = "SearchX"
            .Access = "Private"
            .SearchString = ""
            .IncludePlaced = False
            .TeamCode = ""

            ' The team code stays empty when no team access rules are loaded.
            If Not RRdata.TeamAccessRules Is Nothing Then .TeamCode = RRdata.TeamAccessRules.GetTeamCode

            Select Case itemType
                Case 0
                    .SearchTable = "Contacts"
                    .SearchFor = "Contacts"

                Case 1
                    .SearchTable = "Contacts"
                    .SearchFor = "Clients"

                Case 2
                    .SearchTable = "Contacts"
                    .SearchFor = "Candidates"

                Case 3
                    .SearchTable = "Companies"
                    .SearchFor = "Companies"

                Case 4
                    .SearchTable = "Vacancies"
                    .SearchFor = "Vacancies"


            End Select

        End With

        ' SearchItem and DoSearch both go through newSearch.Controller, so they depend on this
        ' form having been opened here.
        newSearch = RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search")
    End Sub
    ''' <summary>
    ''' Example: two calls of SearchItem("Town", "Equals", "Leeds ", "Properties") with AND set
    ''' create items Town1 and Town2, each with item text "Town Equals Leeds", and make
    ''' search1.SearchString "Town1 AND Town2".
    ''' </summary>
    Public Sub SearchItem(ByVal field As String, ByVal oper As String, ByVal value As String, ByVal searchType As String)

        Dim nameKey As String = field
        ' Proximity and CV text items are counted under fixed keys, not under the field passed in,
        ' so their numbering ignores field.
        If searchType = "Proximity" Then nameKey = "Proximity"
        If searchType = "CVText" Then nameKey = "CVSearch"
        If searchNames.Contains(nameKey) Then
            searchNames(nameKey) += 1
        Else
            searchNames.Add(nameKey, 1)

        End If

        ' A searchType that matches no case still raises the counter but adds no item and leaves
        ' the search string unchanged.
        Select Case searchType

            Case "Properties"
                item = New SearchItem2
                With item

                    .Name = field & searchNames(field).ToString
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .SearchType = "Properties"
                    .SearchField = field
                    .Oper = oper
                    .StringValue = value.Trim
                    .Index = 1
                    .IncludeInSearch = True
                    .SearchString = field & " " & oper & " " & .StringValue
                    .SearchObject = search1

                End With

                newSearch.Controller.SearchItems.Add(item)
                ' search1.SearchString is an expression over item names rather than values, so the
                ' first item stands alone and each later one is joined with the operator chosen in
                ' SetSearch.
                If search1.SearchString = "" Then
                    search1.SearchString = item.Name
                Else
                    If isANDSet Then
                        search1.SearchString &= " AND " & item.Name
                    Else
                        search1.SearchString &= " OR " & item.Name
                    End If
                End If


            Case "KeySkills"
                item = New SearchItem2
                With item
                    .Name = field & searchNames(field).ToString
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .SearchType = "KeySkills"
                    .SearchField = field
                    .Oper = oper
                    .StringValue = value.Trim
                    .Index = 1
                    .IncludeInSearch = True
                    ' Key skill items need at least one hit, which is recorded both in the text
                    ' and in HitsCount.
                    .SearchString = field & " " & oper & " " & .StringValue & " Hits >=1"
                    .SearchObject = search1
                    .HitsCount = "1"

                End With
                newSearch.Controller.SearchItems.Add(item)
                If search1.SearchString = "" Then
                    search1.SearchString = item.Name
                Else
                    If isANDSet Then
                        search1.SearchString &= " AND " & item.Name
                    Else
                        search1.SearchString &= " OR " & item.Name
                    End If
                End If

            Case "Proximity"
                item = New SearchItem2
                With item
                    ' The name is built from "Proximity" rather than field, and the counter is
                    ' keyed the same way.
                    .Name = "Proximity" & searchNames("Proximity").ToString
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .SearchType = "Proximity"
                    .SearchField = "Proximity"
                    .Oper = oper
                    .StringValue = value.Trim
                    .Index = 1
                    .IncludeInSearch = True
                    .SearchString = "Proximity " & oper & " " & .StringValue
                    .SearchObject = search1
                End With
                newSearch.Controller.SearchItems.Add(item)
                If search1.SearchString = "" Then
                    search1.SearchString = item.Name
                Else
                    If isANDSet Then
                        search1.SearchString &= " AND " & item.Name
                    Else
                        search1.SearchString &= " OR " & item.Name
                    End If
                End If
            Case "CVText"
                ' Any quotes in the value are removed and the whole value is wrapped in one pair,
                ' so java "ee" becomes "java ee". This matches how CVSearchString quotes
                ' multi-word terms.
                Dim val As New StringBuilder
                val.Append(value.Trim)
                val.Replace("""", "")
                val.Insert(0, """")

                val.Append("""")

                item = New SearchItem2
                With item
                    .Name = "CVSearch" & searchNames("CVSearch").ToString
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    ' The item type is "CVs" even though the caller passes "CVText", and the
                    ' operator is always Equals whatever oper holds.
                    .SearchType = "CVs"
                    .SearchField = "CVSearch"
                    .Oper = "Equals"
                    .StringValue = val.ToString
                    .Index = 1
                    .IncludeInSearch = True
                    .SearchString = .StringValue
                    .SearchObject = search1
                End With
                newSearch.Controller.SearchItems.Add(item)
                If search1.SearchString = "" Then
                    ' The first term is the item's own name.
                    search1.SearchString = item.Name
                Else
                    If isANDSet Then
                        search1.SearchString &= " AND " & item.Name
                    Else
                        search1.SearchString &= " OR " & item.Name
                    End If
                End If
            Case "Languages"
                item = New SearchItem2
                With item
                    .Name = field & searchNames(field).ToString
                    .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                    .SearchId = search1.SearchId
                    .SearchType = "Languages"
                    .SearchField = field
                    .Oper = oper
                    .StringValue = value.Trim
                    .Index = 1
                    .IncludeInSearch = True
                    .SearchString = field & " " & oper & " " & .StringValue
                    .SearchObject = search1

                End With

                newSearch.Controller.SearchItems.Add(item)
                If search1.SearchString = "" Then
                    search1.SearchString = item.Name
                Else
                    If isANDSet Then
                        search1.SearchString &= " AND " & item.Name
                    Else
                        search1.SearchString &= " OR " & item.Name
                    End If
                End If

        End Select
    End Sub
    ''' <summary>
    ''' SetSearch must have run first. The search is added to the controller's list and made active
    ''' before RunSearch, and SearchUpdated follows the run. save is copied into SaveSearch and is
    ''' not used here.
    ''' </summary>
    Public Sub DoSearch(ByVal save As Boolean)

        search1.SaveSearch = save
        newSearch.Controller.Searches.Add(search1)
        newSearch.Controller.ActiveSearch = search1

        newSearch.Controller.RunSearch(search1)

        newSearch.Controller.SearchUpdated()



    End Sub
End Class
