''' <summary>
''' Edits one Search through a dialog by turning its controls into SearchItem2 entries in the
''' controller's shared SearchItems list, tied to the search by SearchId. On load it fills the
''' location list and shows regional options from settings. If items already exist for this search,
''' PopulatedForm restores the controls from them. Button1 then runs ValidateSearch, ComposeSearch
''' and HasSearchItems in turn. ComposeSearch replaces this search's items and writes a boolean
''' expression of item names into SearchString, and the search runs through the controller only when
''' items remain. The search must be passed to the constructor, since every later step reads
''' searchObject.
''' </summary>
Public Class BuildSearch
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    ''' <summary>
    ''' Its SearchItems list holds items for every search, so each method here filters by
    ''' searchObject.SearchId.
    ''' </summary>
    Dim Controller As SearchController
    Dim searchObject As Search

    ''' <summary>
    ''' Compared with searchObject.State in Button1_Click, where Added is kept and other non-Desktop
    ''' states become Updated.
    ''' </summary>
    Enum SearchState
        Unchanged
        Added
        Updated
        Deleted
    End Enum

    ''' <summary>
    ''' The active document's inspector is cast to SearchGUI to reach its controller; CType throws
    ''' if the inspector is another type.
    ''' </summary>
    Public Sub New(ByRef search As Search)
        InitializeComponent()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet()
        Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).Controller
        searchObject = search
    End Sub

    Private Sub BuildSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The list must be filled before PopulatedForm runs, because restoring saved locations
        ' ticks entries of this list.
        Dim resultData As DataView = RRdata.menuSource.Locations()
        Dim settingRows As DataRow()
        For Each row As DataRowView In resultData
            CheckedListBox1.Items.Add(row.Item("Location").ToString)
        Next
        resultData.Dispose()
        TextBox3.Text = searchObject.Name
        ' Restoring happens only if at least one item exists for this search; PopulatedForm loops
        ' over all items itself, so Exit For stops it running twice.
        For Each item As SearchItem2 In Controller.SearchItems
            If item.SearchId = searchObject.SearchId Then
                PopulatedForm()
                TextBox1.Focus()
                Exit For
            End If
        Next

        ' Each settings row with Id 167 reveals one regional radio button by its lower-cased
        ' StrValue1; unmatched values reveal nothing, and several rows can reveal several buttons.
        settingRows = RRdata.dtSettings.Select("Id=167")
        If settingRows.Length > 0 Then
            For Each settingRow As DataRow In settingRows
                Select Case settingRow.Item("StrValue1").ToString.ToLower
                    Case "uk"
                        RadioButton5.Visible = True
                    Case "germany"
                        RadioButton6.Visible = True
                    Case "usa"
                        RadioButton7.Visible = True
                End Select
            Next
        End If

        ' Without proximity the radius still defaults to 30 Miles, so ticking CheckBox2 later, or
        ' the implicit switch in ValidateSearch, has a value to use.
        If Not CheckBox2.Checked Then
            ComboBox1.Text = "30 Miles"
        End If
        TextBox1.Focus()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Close runs whenever composition succeeds, even with no items; HasSearchItems has then
        ' already dropped an unsaved search.
        If ValidateSearch() Then
            If ComposeSearch() Then
                If HasSearchItems() Then
                    searchObject.Name = TextBox3.Text
                    searchObject.ClearResults = True
                    searchObject.IncludePlaced = False
                    searchObject.SaveSearch = CheckBox1.Checked
                    ' Desktop-access searches and ones still marked Added keep their State; any
                    ' other search is flagged Updated before running.
                    If searchObject.Access <> "Desktop" AndAlso searchObject.State <> SearchState.Added Then
                        searchObject.State = SearchState.Updated
                    End If
                    searchObject.Description = "CQS"
                    Controller.ActiveSearch = searchObject
                    Controller.RunSearch(searchObject)
                End If
                Close()
            End If
        End If
    End Sub

    Private Function ValidateSearch() As Boolean
        ' With proximity ticked, both the radius and the postcode are required.
        If CheckBox2.Checked Then
            If String.IsNullOrEmpty(ComboBox1.Text) Or String.IsNullOrEmpty(TextBox2.Text) Then
                MessageBox.Show("Please put values into the radius and postcode boxes for Proximity searching")
                Return False
            End If
        Else
            ' A postcode with no ticked locations switches proximity on, so ComposeSearch builds a
            ' Proximity item using whatever ComboBox1 holds, by default 30 Miles from load.
            If Not String.IsNullOrEmpty(TextBox2.Text) And CheckedListBox1.CheckedItems.Count = 0 Then
                CheckBox2.Checked = True
            End If
        End If
        ' RadioButton4 adds no date limit, so a search with no keywords, no proximity, no
        ' locations and no date limit is refused.
        If RadioButton4.Checked AndAlso (String.IsNullOrEmpty(TextBox1.Text) And Not CheckBox2.Checked And CheckedListBox1.CheckedItems.Count = 0) Then
            MessageBox.Show("You cannot create an All Candidates list here")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Resets proximity, location filtering and the date choice to defaults, then lets each item of
    ''' this search set its controls; it always returns True.
    ''' </summary>
    Private Function PopulatedForm() As Boolean
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        RadioButton4.Checked = True
        For Each item As SearchItem2 In Controller.SearchItems
            If item.SearchId = searchObject.SearchId Then
                Select Case item.SearchType
                    Case "Properties"
                        If item.SearchField = "Location" Then
                            ' Item names are matched, ignoring padding and case, against the list
                            ' loaded in BuildSearch_Load.
                            For locationIndex As Integer = 0 To CheckedListBox1.Items.Count - 1
                                If String.Equals(CheckedListBox1.Items(locationIndex).ToString.Trim, item.StringValue.Trim, StringComparison.OrdinalIgnoreCase) Then
                                    CheckedListBox1.SetItemChecked(locationIndex, True)
                                    Exit For
                                End If
                            Next
                            ' CheckBox3 turns on location filtering in ComposeSearch, and it is
                            ' set even when no list entry matched the saved value.
                            CheckBox3.Checked = True
                        End If

                        If item.SearchField = "LastUpdate" Then
                            ' The value was written by ComposeSearch as dd MMM yyyy and is parsed
                            ' with the current culture. The thresholds are 31, 61 and 91 days, so
                            ' a date saved as today minus 30 is within the first and restores
                            ' RadioButton1.
                            Dim dateVal As Date = Date.Parse(item.StringValue)
                            If dateVal >= Date.Now.AddDays(-31) Then
                                RadioButton1.Checked = True
                            ElseIf dateVal >= Date.Now.AddDays(-61) Then
                                RadioButton2.Checked = True
                            ElseIf dateVal >= Date.Now.AddDays(-91) Then
                                RadioButton3.Checked = True
                            Else
                                RadioButton4.Checked = True
                            End If
                        End If
                    ' Proximity-D and Proximity-US tick RadioButton6 or RadioButton7; plain
                    ' Proximity leaves the region buttons alone.
                    Case "Proximity", "Proximity-D", "Proximity-US"
                        CheckBox2.Checked = True
                        If item.SearchType = "Proximity-D" Then
                            RadioButton6.Checked = True
                        ElseIf item.SearchType = "Proximity-US" Then
                            RadioButton7.Checked = True
                        End If
                        ' Oper holds only the radius number, so for example "30" becomes "30
                        ' Miles", the reverse of the split in ComposeSearch.
                        ComboBox1.Text = item.Oper & " Miles"
                        TextBox2.Text = item.StringValue
                    Case "CVs"
                        ' CV keywords come back from SearchString, since StringValue holds only
                        ' the comma list of keywords.
                        TextBox1.Text = item.SearchString
                End Select
            End If
        Next
        Return True
    End Function

    Private Function ComposeSearch() As Boolean

        'This removes previously saved searchitems in this search. Could become a problem if more than one call from this function for the same search
        Dim removeItems As New List(Of SearchItem2)
        Dim item As SearchItem2
        For Each item In Controller.SearchItems
            If item.SearchId = searchObject.SearchId Then
                removeItems.Add(item)
            End If
        Next
        ' Removing inside the For Each over SearchItems would change the collection being
        ' enumerated, so matches are collected first.
        If removeItems.Count > 0 Then
            For Each item In removeItems
                Controller.SearchItems.Remove(item)
            Next
        End If

        ' Collects the names of the proximity and location items, which are joined with OR below.
        Dim searchItems As New List(Of String)
        searchObject.SearchString = ""

        If CheckBox2.Checked Then
            item = New SearchItem2
            With item
                .Name = "Proximity1"
                .SearchType = "Proximity"
                If RadioButton6.Checked Then
                    .SearchType = "Proximity-D"
                ElseIf RadioButton7.Checked Then
                    .SearchType = "Proximity-US"
                End If
                .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                .SearchId = searchObject.SearchId
                .SearchField = "Proximity"
                ' The radius is the first word of the combo text, so "30 Miles" gives "30".
                .Oper = ComboBox1.Text.Split(" ")(0)
                .StringValue = TextBox2.Text
                .Index = 1
                .IncludeInSearch = True
                .SearchString = "Proximity " & .Oper & " " & .StringValue
                .SearchObject = searchObject
            End With
            Controller.SearchItems.Add(item)
            searchItems.Add("Proximity1")
        End If

        If CheckBox3.Checked Then
            ' Ticked locations become Location1, Location2 and so on, with Index equal to that
            ' number, and each matches by prefix through StartsWith.
            If CheckedListBox1.CheckedItems.Count > 0 Then
                Dim i As Integer = 1
                For Each checkedItem As Object In CheckedListBox1.CheckedItems
                    item = New SearchItem2
                    With item
                        .Name = "Location" & i.ToString
                        .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                        .SearchId = searchObject.SearchId
                        .SearchType = "Properties"
                        .SearchField = "Location"
                        .Oper = "StartsWith"
                        .StringValue = checkedItem.ToString.Trim
                        .Index = i
                        .IncludeInSearch = True
                        .SearchString = "Location StartsWith " & .StringValue
                        .SearchObject = searchObject
                    End With
                    Controller.SearchItems.Add(item)
                    searchItems.Add(item.Name)
                    i += 1
                Next
            End If
        End If

        ' No names leaves SearchString empty, and one name is used as it is. For Proximity1 and
        ' Location1 the builder gives "(Proximity1 OR Location1 OR )", which Replace turns into
        ' "(Proximity1 OR Location1 )".
        Select Case searchItems.Count
            Case 1
                searchObject.SearchString = searchItems(0)
            Case Is > 1
                Dim sb As New System.Text.StringBuilder
                sb.Append("(")
                For Each searchItem In searchItems
                    sb.Append(searchItem & " OR ")
                Next
                sb.Append(")")
                sb.Replace("OR )", ")")
                searchObject.SearchString = sb.ToString
        End Select

        ' The CV keyword item is ANDed onto the OR group, or stands alone when there is no group.
        If Not String.IsNullOrEmpty(TextBox1.Text) Then

            item = New SearchItem2
            With item
                .Name = "CVSearch1"
                .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                .SearchId = searchObject.SearchId
                .SearchType = "CVs"
                .SearchField = "CVSearch"
                .Oper = "Equals"
                .StringValue = ""
                .Index = 1
                .IncludeInSearch = True
                .SearchString = TextBox1.Text
                .SearchObject = searchObject
            End With

            Dim key As String
            Dim sp As New StringParser
            key = ""
            ' StringValue gathers the keywords, skipping operators. If the parser yields java,
            ' and, sql, it becomes "java,sql,".
            If sp.ParseString(item.SearchString) Then
                ' The loop ends on the first empty or Nothing token.
                While Not key Is Nothing
                    key = sp.GetNextToken()
                    If String.IsNullOrEmpty(key) Then Exit While
                    'Is the key an operator?
                    If key.ToLower = "and" Or key.ToLower = "or" Or key.ToLower = "not" Then
                        ' Only one operator is skipped per pass, so a token straight after it is
                        ' appended even if it is itself an operator.
                        key = sp.GetNextToken()
                    End If
                    If String.IsNullOrEmpty(key) Then Exit While
                    item.StringValue &= key & ","
                End While
            End If
            sp = Nothing

            Controller.SearchItems.Add(item)

            If String.IsNullOrEmpty(searchObject.SearchString) Then
                searchObject.SearchString = "CVSearch1"
            Else
                searchObject.SearchString &= " AND CVSearch1"
            End If
        End If


        ' With RadioButton4 or no choice, searchDate stays the default Date, which the next test
        ' uses to skip the date item.
        Dim searchDate As Date
        If RadioButton1.Checked Then
            searchDate = Date.Now.AddDays(-30)
        ElseIf RadioButton2.Checked Then
            searchDate = Date.Now.AddDays(-60)
        ElseIf RadioButton3.Checked Then
            searchDate = Date.Now.AddDays(-90)
        End If

        If searchDate <> New Date Then
            item = New SearchItem2
            With item
                .Name = "LastUpdate1"
                .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                .SearchId = searchObject.SearchId
                .SearchType = "Properties"
                .SearchField = "LastUpdate"
                .Oper = ">="
                ' Only the date part is kept, in the dd MMM yyyy form that PopulatedForm parses
                ' back.
                .StringValue = searchDate.Date.ToString("dd MMM yyyy")
                .Index = 1
                .IncludeInSearch = True
                .SearchString = "LastUpdate >= " & .StringValue
                .SearchObject = searchObject
            End With
            Controller.SearchItems.Add(item)

            If String.IsNullOrEmpty(searchObject.SearchString) Then
                searchObject.SearchString = "LastUpdate1"
            Else
                searchObject.SearchString &= " AND LastUpdate1"
            End If
        End If

        ' It always returns True, so Button1 goes on to HasSearchItems.
        Return True
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub

    ''' <summary>
    ''' Returns True if composition left any item for this search. Otherwise an unsaved search, with
    ''' CheckBox1 off, is removed from the controller's Searches and SearchUpdated notifies
    ''' listeners, while a saved one is kept.
    ''' </summary>
    Private Function HasSearchItems() As Boolean
        For Each item As SearchItem2 In Controller.SearchItems
            If item.SearchId = searchObject.SearchId Then Return True
        Next
        If Not CheckBox1.Checked Then
            Controller.Searches.Remove(searchObject)
            Controller.SearchUpdated()
        End If
        Return False
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        TextBox1.Clear()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        For Each index As Integer In CheckedListBox1.CheckedIndices
            CheckedListBox1.SetItemCheckState(index, CheckState.Unchecked)
        Next
    End Sub

    Private Sub CheckedListBox1_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        ' Any check change, including those made by PopulatedForm and by the LinkLabel clear,
        ' turns location filtering on.
        CheckBox3.Checked = True
    End Sub
End Class
