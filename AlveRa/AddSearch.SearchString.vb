' Lets the user build a boolean search string in RichTextBox1 from named search terms, keeps AND,
' OR and NOT coloured red, checks the string's brackets and operators, and hands the result to
' Controller. Terms come from the grid rows bound through BindingSource1 and from ComboBox5, and
' operator buttons can be clicked or dragged into the text. The Find-based helpers share the
' fields lastOccurrence, bFoundText and hitsCount, so each caller resets the first two before a
' pass. The closing buttons copy the form state into searchObject with SetSearchObject, detach the
' application style handler and dispose BindingSource1 before closing. The menu handlers set
' currentType and the criteria combo boxes, and several of them then raise Button3's click.
Imports RSDatasave2
Imports RSObjectModel
Imports RSFunctions2
Imports AlveRa.RRforms.BentTable
Imports Settings = RSObjectModel.Settings

Partial Public Class AddSearch
    Inherits System.Windows.Forms.Form

#Region "Properties/Declarations"
    ''' <summary>
    ''' Builds the autocomplete list from Cities.txt, one entry per line. It returns Nothing when
    ''' the file does not exist, and also when reading fails, after the exception text has been
    ''' shown. The wait cursor is restored in Finally on both paths.
    ''' </summary>
    Private Function GetCitiesList() As AutoCompleteStringCollection
        If RRdata.DataFiles.FileExists("Templates\Documents\Cities.txt") Then
            Dim l As New AutoCompleteStringCollection
            Try
                Cursor.Current = Cursors.WaitCursor
                ' The stored file is copied to a local temporary file so it can be read with a
                ' StreamReader, and that copy is deleted once it has been read.
                Dim sFile As String = RRdata.FileServer.ToTempFile("Templates\Documents\Cities.txt")
                Dim objReader As New System.IO.StreamReader(sFile)
                Dim sLine As String = objReader.ReadLine()
                ' ReadLine returns Nothing at end of file, so the loop ends there, but it also
                ' ends at the first empty line, and any lines after a blank line are not loaded.
                While Not String.IsNullOrEmpty(sLine)
                    l.Add(sLine)
                    sLine = objReader.ReadLine
                End While
                objReader.Close()
                objReader.Dispose()
                System.IO.File.Delete(sFile)
                Return l
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
        Return Nothing
    End Function
#End Region

#Region "Functions"
    ''' <summary>
    ''' Shows the date picker and, on OK, writes the chosen day into ComboBox3 as the day number,
    ''' the abbreviated month name for the current culture and a four-digit year, then raises
    ''' Button3's click with that value. The dialog is disposed whether or not a date was chosen.
    ''' </summary>
    Private Sub GetDate()
        Dim dateSelect As New DateSelector
        If dateSelect.ShowDialog = DialogResult.OK Then
            ComboBox3.Text = dateSelect.DaySelected.ToString("d MMM yyyy")
            Button3.PerformClick()
        End If
        dateSelect.Dispose()
    End Sub

    ''' <summary>
    ''' The first term goes in alone, and each later term is joined to the text with
    ''' defaultOperator. Only the append branch recolours, because a single term has no operator to
    ''' highlight. The term is also offered in ComboBox5, once only, so it can be inserted again
    ''' later.
    ''' </summary>
    Private Sub AddToSearchString(text As String)
        If RichTextBox1.Text = "" Then
            RichTextBox1.Text = text
        Else
            RichTextBox1.AppendText(defaultOperator + text)
            HighlightLogicals()
        End If
        If Not ComboBox5.Items.Contains(text) Then
            ComboBox5.Items.Add(text)
        End If
    End Sub

    ''' <summary>
    ''' Runs three separate passes over the whole text. Each pass resets bFoundText and
    ''' lastOccurrence, so it starts from position 0 and not where the previous word's search
    ''' stopped. DeselectAll at the end clears the selection left on the last match.
    ''' </summary>
    Private Sub HighlightLogicals()
        If RichTextBox1.Text = "" Then Exit Sub

        bFoundText = False
        lastOccurrence = 0
        FindText("AND")

        bFoundText = False
        lastOccurrence = 0
        FindText("OR")

        bFoundText = False
        lastOccurrence = 0
        FindText("NOT")

        RichTextBox1.DeselectAll()
    End Sub

    ''' <summary>
    ''' Recursive whole-word search that colours one match per call. Find selects a match, and the
    ''' next call's SelectionColor line turns that selection red before it searches on, so the last
    ''' match is coloured by the call whose Find fails. For "Java AND SQL AND C#", the matches are
    ''' at 5 and 13, lastOccurrence becomes 6 and then 14, and the third call returns -1. Without
    ''' MatchCase, Find ignores case, so a lower-case "and" is coloured too. hitsCount is never
    ''' reset here.
    ''' </summary>
    Private Function FindText(Text As String) As Boolean
        RichTextBox1.SelectionColor = Color.Red

        lastOccurrence = RichTextBox1.Find(Text, lastOccurrence, RichTextBoxFinds.WholeWord)
        ' If result is >= 0 then we found it!
        If lastOccurrence >= 0 Then
            hitsCount += 1
            bFoundText = True
            ' Starting the next search one character past the match start stops Find from
            ' returning the same match again, which would recurse without end.
            lastOccurrence += 1 ' increment our start position for the next search.
            FindText(Text)
        End If
        Return bFoundText
    End Function

    ''' <summary>
    ''' Rebuilds the whole string from the grid rows marked IncludeInSearch, in BindingSource order,
    ''' joined by defaultOperator, then recolours the finished text once.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        RichTextBox1.Clear()
        For Each drw As DataRowView In BindingSource1
            If drw("IncludeInSearch") Then
                AddToSearchString(drw("Name"))
            End If
        Next
        HighlightLogicals()
    End Sub

    ''' <summary>
    ''' Recursive replace in the style of FindText. Each call selects the next whole-word match and
    ''' overwrites it. For "A AND B AND C" with AND to OR, the matches at 2 and then 7 are replaced,
    ''' giving "A OR B OR C". When OR becomes AND, the text grows, but the next search starts inside
    ''' the new "AND", and a whole-word "OR" cannot match there, so no word is replaced twice.
    ''' </summary>
    Private Function ChangeText(oldText As Object, newText As Object) As Boolean
        RichTextBox1.SelectionColor = Color.Red
        RichTextBox1.DeselectAll()
        lastOccurrence = RichTextBox1.Find(oldText, lastOccurrence, RichTextBoxFinds.WholeWord)
        If lastOccurrence >= 0 Then
            RichTextBox1.SelectedText = newText
            hitsCount += 1
            bFoundText = True
            lastOccurrence += 1
            ChangeText(oldText, newText)
        End If
        Return bFoundText
    End Function

    Private Sub ChangeAllANDsToORsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeAllANDsToORsToolStripMenuItem.Click
        ' With fewer than two grid rows the change is skipped. The search position is reset so the
        ' replacement starts at the beginning of the text.
        If BindingSource1.Count < 2 Then Exit Sub
        bFoundText = False
        lastOccurrence = 0
        ChangeText("AND", "OR")
    End Sub

    Private Sub ChangeAllORsToANDsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeAllORsToANDsToolStripMenuItem.Click
        ' Same guard and reset as the AND-to-OR item, with the replacement reversed.
        If BindingSource1.Count < 2 Then Exit Sub
        bFoundText = False
        lastOccurrence = 0
        ChangeText("OR", "AND")
    End Sub

    ''' <summary>
    ''' Rebuilds the string from the included rows with defaultOperator, like the first menu item,
    ''' but leaves the final recolouring to the caller.
    ''' </summary>
    Private Sub ChangeOperators()
        RichTextBox1.Clear()
        For Each drw As DataRowView In BindingSource1
            If drw("IncludeInSearch") Then
                AddToSearchString(drw("Name"))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Run button. If the search has no items, HasSearchItems has already removed it from
    ''' Controller, and the form just closes. An invalid string keeps the form open. Otherwise the
    ''' closed-vacancies flag is copied onto every item of this search. SetSearchObject must run
    ''' before the search becomes active and is run, so Controller sees the current form values.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim si As SearchItem2
        If HasSearchItems() Then
            If Not ValidateQuery(RichTextBox1.Text.Trim) Then
                MessageBox.Show("Error in search string - check brackets and operators")
                Exit Sub
            End If
            For Each si In Controller.SearchItems
                If si.SearchId = searchObject.SearchId Then
                    si.IncludeClosedVacancies = CheckBox3.Checked
                End If
            Next

            SetSearchObject()
            Controller.ActiveSearch = searchObject
            Controller.RunSearch(searchObject)
        End If

        ' The handler is attached to the application object, which would otherwise keep calling
        ' OnUIStyleSelected on this form after it closes.
        RemoveHandler [Application].OnSetStyle, AddressOf OnUIStyleSelected
        BindingSource1.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the edits without running the search or validating the string. A search with no items
    ''' is removed instead.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If HasSearchItems() Then
            SetSearchObject()
            Controller.SearchUpdated()
        End If
        RemoveHandler [Application].OnSetStyle, AddressOf OnUIStyleSelected
        BindingSource1.Dispose()

        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Called only for its side effect: a search left with no items is removed from Controller
        ' before the form closes. Its return value is not needed here.
        HasSearchItems()
        RemoveHandler [Application].OnSetStyle, AddressOf OnUIStyleSelected
        BindingSource1.Dispose()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the form's controls into searchObject.
    ''' </summary>
    Private Sub SetSearchObject()
        searchObject.Name = TextBox1.Text
        searchObject.ClearResults = CheckBox1.Checked
        searchObject.SearchString = RichTextBox1.Text
        searchObject.IncludePlaced = CheckBox2.Checked
        searchObject.SaveSearch = CheckBox5.Checked

        ' A search that is not a Desktop one is marked Unsaved unless it is already Modified, so a
        ' Modified state is never downgraded here.
        If searchObject.Access <> "Desktop" AndAlso Not searchObject.State = SearchState.Modified Then
            searchObject.State = SearchState.Unsaved
        End If

        ' When results are cleared, ResultsOperator keeps its previous value. Otherwise
        ' RadioButton1 gives AND, RadioButton2 gives OR, and any other case, including no radio
        ' checked, gives NOT.
        If Not searchObject.ClearResults Then
            If RadioButton1.Checked Then
                searchObject.ResultsOperator = "AND"
            ElseIf RadioButton2.Checked Then
                searchObject.ResultsOperator = "OR"
            Else
                searchObject.ResultsOperator = "NOT"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True as soon as one Controller item carries this search's id. Otherwise it removes
    ''' searchObject from Controller.Searches and notifies Controller, so a False result also means
    ''' the search has been discarded.
    ''' </summary>
    Private Function HasSearchItems() As Boolean
        For Each si As SearchItem2 In Controller.SearchItems
            If si.SearchId = searchObject.SearchId Then Return True
        Next
        Controller.Searches.Remove(searchObject)
        Controller.SearchUpdated()
        Return False
    End Function

    ''' <summary>
    ''' After a grid row is deleted, items of this search whose name no longer appears in the grid
    ''' are collected for removal. The string is rebuilt from the remaining included items, in
    ''' Controller's order.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        Dim si As SearchItem2
        Dim delSearchItems As New ArrayList
        RichTextBox1.Clear()
        For Each si In Controller.SearchItems
            If si.SearchId = searchObject.SearchId Then
                ' Items are matched to grid rows by Name, so an item stays as long as any row has
                ' the same name.
                If BindingSource1.Find("Name", si.Name) = -1 Then
                    'item has been removed, add to list to be deleted
                    delSearchItems.Add(si)
                    ComboBox5.Items.Remove(si.Name)
                    ' The dataset row is deleted only for Unmodified or Unsaved searches, and
                    ' Modified ones keep their stored items.
                    If searchObject.State = SearchState.Unmodified Or searchObject.State = SearchState.Unsaved Then
                        Dim drSearchItem As DataRow = dsData.Tables("SearchItems").Rows.Find(si.SearchItemId)
                        If Not drSearchItem Is Nothing Then
                            drSearchItem.Delete()
                        End If
                    End If
                ElseIf si.IncludeInSearch Then
                    AddToSearchString(si.Name)
                End If
            End If
        Next
        HighlightLogicals()

        ' Removal waits until the loop is finished, so Controller.SearchItems is not changed while
        ' its own For Each is still walking through it.
        If delSearchItems.Count > 0 Then
            For Each si In delSearchItems
                Controller.SearchItems.Remove(si)
            Next
        End If
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Delete button. Only an administrator may delete a Public search. The confirmation is skipped
    ''' when the grid is empty.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dr As DialogResult
        If searchObject.Access = "Public" And Not CType([Application].Settings, Settings).IsAdministrator Then
            MessageBox.Show("Only Administrator can delete a Public search")
            Exit Sub
        End If
        If BindingSource1.Count > 0 Then
            dr = MessageBox.Show("Are you sure you want to delete this search ?", "Delete Search", MessageBoxButtons.YesNo)
        Else : dr = DialogResult.Yes
        End If
        If dr = DialogResult.Yes Then
            Controller.Searches.Remove(searchObject)
            Controller.SearchUpdated()
            ' Stored rows are deleted unless the search is Modified, and only when the dataset
            ' holds a Searches table.
            If Not searchObject.State = SearchState.Modified And dsData.Tables.Contains("Searches") Then
                Dim r As DataRow = dsData.Tables("Searches").Rows.Find(searchObject.SearchId)
                If Not r Is Nothing Then r.Delete()
                ' Single quotes in the id are doubled so it stays one literal in the Select
                ' filter: an id of ab'c becomes 'ab''c'.
                Dim drs() As DataRow = dsData.Tables("SearchItems").Select(String.Format("SearchId = '{0}'", Replace(searchObject.SearchId, "'", "''")))
                If drs.Length > 0 Then
                    For Each r In drs
                        r.Delete()
                    Next
                End If
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause and is attached with AddHandler. Checking the box clears
    ''' all three result radios. Unchecking it selects RadioButton1, so results are combined with
    ''' AND by default.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)
        If CheckBox1.Checked Then
            RadioButton1.Checked = False
            RadioButton2.Checked = False
            RadioButton3.Checked = False
            searchObject.ClearResults = True
        Else
            RadioButton1.Checked = True
            searchObject.ClearResults = False
        End If
    End Sub

    ''' <summary>
    ''' Works from whichever RadioButton raised the event. CheckBox1's handler is detached while
    ''' CheckBox1 is set here, because it would otherwise uncheck the radios or force RadioButton1
    ''' on. A radio that becomes checked keeps results, and one that becomes unchecked sets
    ''' ClearResults. If no radio is left checked, ResultsOperator is unchanged. The handler is
    ''' attached again at the end.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs)
        RemoveHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged
        If CType(sender, RadioButton).Checked Then
            CheckBox1.Checked = False
            searchObject.ClearResults = False
        Else
            CheckBox1.Checked = True
            searchObject.ClearResults = True
        End If
        If RadioButton1.Checked Then
            searchObject.ResultsOperator = "AND"
        End If
        If RadioButton2.Checked Then
            searchObject.ResultsOperator = "OR"
        End If
        If RadioButton3.Checked Then
            searchObject.ResultsOperator = "NOT"
        End If
        AddHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged
    End Sub

    ''' <summary>
    ''' Defines dtList's columns. Name and IncludeInSearch are the names the grid code reads through
    ''' BindingSource1, and SearchItem holds the item object itself. A second call would add the
    ''' same column names again, which DataColumnCollection rejects with an exception.
    ''' </summary>
    Private Sub CreateTable()
        'Add UI Controls to the Datatable

        Dim column As DataColumn

        'Description column
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "Name"
        dtList.Columns.Add(column)

        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "SearchString"
        dtList.Columns.Add(column)

        column = New DataColumn
        column.DataType = Type.GetType("System.Boolean")
        column.ColumnName = "IncludeInSearch"
        dtList.Columns.Add(column)

        column = New DataColumn
        column.DataType = Type.GetType("System.Object")
        column.ColumnName = "SearchItem"
        dtList.Columns.Add(column)

    End Sub

    ''' <summary>
    ''' Applies the hits threshold in ComboBox4 to the KeySkill item of the active search whose name
    ''' is in the current row's first cell. Only the first match is updated. The second cell is
    ''' rewritten, so for a SearchString of "Java" and a threshold of 3 it shows "Java Hits &gt;=
    ''' 3".
    ''' </summary>
    Private Sub ComboBox4_SelectedValueChanged(sender As Object, e As EventArgs)
        If ComboBox4.Text = "" Then Exit Sub
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim idx As Integer = DataGridView1.CurrentRow.Index
        If idx < 0 Then Exit Sub
        Dim s As String = DataGridView1.Rows(idx).Cells(0).Value
        For Each si As SearchItem2 In Controller.SearchItems
            If si.SearchId = Controller.ActiveSearch.SearchId And si.SearchField = "KeySkill" And si.Name = s Then
                si.HitsCount = ComboBox4.Text
                DataGridView1.Rows(idx).Cells(1).Value = si.SearchString & " Hits >= " & si.HitsCount
                DataGridView1.Refresh()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reinserts a term picked from the list with a leading space only. No operator is added, so
    ''' the user supplies one.
    ''' </summary>
    Private Sub ComboBox5_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedValueChanged
        If ComboBox5.Text = "" Then Exit Sub
        RichTextBox1.AppendText(" " & ComboBox5.Text)
        HighlightLogicals()
    End Sub

    ''' <summary>
    ''' Clears the string but keeps the term list and opens it, so the first term can be picked
    ''' again.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        RichTextBox1.Clear()
        ComboBox5.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Shared by the five operator buttons. When the selection, trimmed, is an operator word,
    ''' Button9, Button10 and Button11 overwrite it with AND, OR or NOT plus a space, and Button7
    ''' and Button8 only deselect it. Otherwise the button's text is appended with a space on each
    ''' side.
    ''' </summary>
    Private Sub Button7_Click_1(sender As Object, e As EventArgs) Handles Button11.Click, Button10.Click, Button9.Click, Button8.Click, Button7.Click
        If RichTextBox1.SelectedText.Trim = "OR" Or RichTextBox1.SelectedText.Trim = "AND" Or RichTextBox1.SelectedText.Trim = "NOT" Then
            If sender Is Button9 Then
                RichTextBox1.SelectedText = "AND "
            ElseIf sender Is Button10 Then
                RichTextBox1.SelectedText = "OR "
            ElseIf sender Is Button11 Then
                RichTextBox1.SelectedText = "NOT "
            End If
            RichTextBox1.DeselectAll()

        Else
            RichTextBox1.AppendText(" " + sender.text + " ")
            ' Copying the text out, clearing the box and putting the text back drops the old
            ' per-character colours, so HighlightLogicals starts from plain text.
            Dim s As String = RichTextBox1.Text
            RichTextBox1.Clear()
            RichTextBox1.Text = s
            HighlightLogicals()
            ' Every button except Button8 then opens the term list so a term can follow the
            ' inserted text.
            If Not sender Is Button8 Then ComboBox5.DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' A drag starts only while the left button is held and the pointer has left the rectangle set
    ''' on MouseDown. An empty DragRectangle means no press has been recorded since the last drag,
    ''' so no drag starts.
    ''' </summary>
    Private Sub Button_MouseMove(sender As Object, e As MouseEventArgs) Handles Button11.MouseMove, Button10.MouseMove, Button9.MouseMove, Button8.MouseMove, Button7.MouseMove
        Dim dp As DataObject = Nothing
        If (e.Button And MouseButtons.Left) = MouseButtons.Left _
                    AndAlso (DragRectangle <> Rectangle.Empty _
                    And Not DragRectangle.Contains(e.X, e.Y)) Then

            ' begin dragging
            dp = New DataObject(DataFormats.Text, " " + sender.text + " ")
            ' The TextChanged handler is added once before the drop to recolour the dropped text
            ' and removes itself on its first call.
            AddHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
            ' proceed with drag/drop . . . 
            CType(sender, Button).DoDragDrop(dp, DragDropEffects.All)

            ' DoDragDrop returns when the drop is finished. The handler is detached in case
            ' nothing was dropped into the text box.
            RemoveHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
            ' dragging ends

            ' gives an invalid rectangle that won't affect checks and also indicates dnd operation ended
            DragRectangle = New Rectangle
        End If
    End Sub

    ''' <summary>
    ''' Centres a dragsize rectangle on the press point. For a 4 by 4 size and a press at (10,10),
    ''' it spans (8,8) to (12,12), and small moves inside it do not start a drag.
    ''' </summary>
    Private Sub Button_MouseDown(sender As Object, e As MouseEventArgs) Handles Button11.MouseDown, Button10.MouseDown, Button9.MouseDown, Button8.MouseDown, Button7.MouseDown
        DragRectangle = New Rectangle(New Point(e.X - (dragsize.Width / 2),
                                                e.Y - (dragsize.Height / 2)),
                                            dragsize)
    End Sub

    ''' <summary>
    ''' Removing itself first means a TextChanged raised while the recolouring runs does not call it
    ''' again.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs)
        RemoveHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
        HighlightLogicals()
    End Sub

#End Region

    ''' <summary>
    ''' Checks the token sequence, not the terms. Brackets are padded with spaces so "(A" splits
    ''' into "(" and "A", and empty pieces are dropped. Tokens are upper-cased, so lower-case
    ''' operators count too. For "(A OR B) AND C", the bracket count goes from -1 back to 0, and the
    ''' last token is text, so the result is True.
    ''' </summary>
    Private Function ValidateQuery(ByVal searchString As String) As Boolean
        searchString = searchString.Replace("(", " ( ")
        searchString = searchString.Replace(")", " ) ")
        Dim tokenList() As String = searchString.Split(New String() {" "},
                                                     StringSplitOptions.RemoveEmptyEntries)

        ' An opening bracket subtracts one and a closing bracket adds one, so a positive count
        ' means a ")" has arrived with no matching "(". For "A)" the count reaches 1 at once.
        Dim bracketMismatch As Integer = 0
        Dim previous As Tokens = Tokens.Whitespace
        For Each token As String In tokenList
            Select Case token.Trim.ToUpper
                Case "("
                    If previous = Tokens.CloseBracket Or previous = Tokens.Text Then
                        Return False 'Found an open bracket after a closing one or after some text. 
                    Else
                        previous = Tokens.OpenBracket
                        bracketMismatch -= 1
                    End If

                Case ")"
                    If previous = Tokens.OperatorAnd Or previous = Tokens.OperatorOr Or previous = Tokens.OperatorNot Then
                        Return False 'Found a closing bracket immediately after an operator
                    Else
                        previous = Tokens.CloseBracket
                        bracketMismatch += 1
                    End If

                ' Any operator directly after another is refused, so "A AND NOT B" fails when NOT
                ' arrives after AND.
                Case "AND"
                    If previous = Tokens.OperatorAnd Or previous = Tokens.OperatorOr Or previous = Tokens.OperatorNot Then
                        Return False 'found an operator immediately after an earlier operator
                    Else
                        previous = Tokens.OperatorAnd
                    End If

                Case "OR"
                    If previous = Tokens.OperatorAnd Or previous = Tokens.OperatorOr Or previous = Tokens.OperatorNot Then
                        Return False 'found an operator immediately after an earlier operator
                    Else
                        previous = Tokens.OperatorOr
                    End If

                Case "NOT"
                    If previous = Tokens.OperatorAnd OrElse previous = Tokens.OperatorOr OrElse previous = Tokens.OperatorNot Then
                        Return False 'found an operator immediately after an earlier operator
                    Else
                        previous = Tokens.OperatorNot
                    End If

                Case " " 'ignore whitespace
                    previous = Tokens.Whitespace

                Case Else
                    previous = Tokens.Text
            End Select

            If bracketMismatch > 0 Then Return False ' found a closing bracket with no opening bracket
        Next

        ' A non-zero count at the end means an unclosed bracket: "((A)" finishes at -1. A string
        ' that ends on an operator is refused as well.
        If bracketMismatch <> 0 Then Return False 'found more opening brackets than closing ones or vice versa
        If previous = Tokens.OperatorAnd Or previous = Tokens.OperatorOr Or previous = Tokens.OperatorNot Then Return False 'found an operator at the end

        Return True
    End Function

#Region "toolstrip menu items"
    ''' <summary>
    ''' Sets up a HotList criterion with no value and adds it at once through Button3.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        ClearChecks()
        ComboBox1.Items.Clear()
        GroupBox5.Enabled = True
        currentType = "HotList"
        ComboBox1.Text = ""
        ComboBox2.Items.Clear()
        ComboBox2.Text = "HotList"
        ComboBox3.Text = ""
        ComboBox4.Visible = False
        Label6.Visible = False
        ComboBox3.Enabled = True
        Button3.PerformClick()
    End Sub

    ''' <summary>
    ''' Same as the HotList item, but with the type AllHotLists.
    ''' </summary>
    Private Sub AllHotListsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllHotListsToolStripMenuItem.Click
        ClearChecks()
        ComboBox1.Items.Clear()
        GroupBox5.Enabled = True
        currentType = "AllHotLists"
        ComboBox1.Text = ""
        ComboBox2.Items.Clear()
        ComboBox2.Text = "AllHotLists"
        ComboBox3.Text = ""
        ComboBox4.Visible = False
        Label6.Visible = False
        ComboBox3.Enabled = True
        Button3.PerformClick()
    End Sub

    ''' <summary>
    ''' The controls and item list are set up only when the type changes, so choosing Clearances
    ''' again keeps ComboBox3's state. ClearChecks and AddOperators still run each time, and the
    ''' type list is opened on every click.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        ClearChecks()
        AddOperators()
        If currentType <> "Clearances" Then
            GroupBox5.Enabled = True
            currentType = "Clearances"
            ComboBox2.Items.Clear()
            ComboBox2.Text = "Clearances"
            SetItemsList(Clearances)
            ComboBox4.Visible = False
            Label6.Visible = False
            ComboBox3.Enabled = True
        End If
        ComboBox2.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Fills ComboBox3 from the Status custom table, restricted by StatusType and sorted by
    ''' StatusValue, and opens it so a language can be picked with Equals.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        ClearChecks()
        GroupBox5.Enabled = True
        currentType = "Languages"
        ComboBox1.Text = "Equals"
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox2.Text = "Languages"
        ComboBox3.Text = ""
        Dim dv As New DataView([Application].CustomTables.Tables.Item("Status"))
        dv.RowFilter = "StatusType = 9"
        dv.Sort = "StatusValue ASC"
        For Each drv As DataRowView In dv
            ComboBox3.Items.Add(drv.Item("StatusValue"))
        Next
        ComboBox3.DroppedDown = True

        ComboBox4.Visible = False
        Label6.Visible = False
        ComboBox3.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets up a TempAvailability criterion with Equals. The value comes from GetDate, which adds
    ''' the criterion only if a date is chosen.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        ClearChecks()
        GroupBox5.Enabled = True
        currentType = "TempAvailability"
        ComboBox1.Text = "Equals"
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox2.Text = "TempAvailability"
        ComboBox3.Text = ""
        ComboBox3.DroppedDown = False
        ComboBox4.Visible = False
        Label6.Visible = False
        ComboBox3.Enabled = True
        GetDate()
    End Sub

    ''' <summary>
    ''' Same as TempAvailability, with the type TempsUnknown.
    ''' </summary>
    Private Sub TempsUnknownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TempsUnknownToolStripMenuItem.Click
        ClearChecks()
        GroupBox5.Enabled = True
        currentType = "TempsUnknown"
        ComboBox1.Text = "Equals"
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox2.Text = "TempsUnknown"
        ComboBox3.Text = ""
        ComboBox3.DroppedDown = False
        ComboBox4.Visible = False
        Label6.Visible = False
        ComboBox3.Enabled = True
        GetDate()
    End Sub

    ''' <summary>
    ''' Sets up a StartsWith criterion and moves focus to ComboBox3 for typing. Nothing is added
    ''' until Button3 is used.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        ClearChecks()
        GroupBox5.Enabled = True
        currentType = "EmployedAt"
        ComboBox1.Text = "StartsWith"
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox2.Text = "EmployedAt"
        ComboBox3.Text = ""
        ComboBox3.DroppedDown = False
        ComboBox4.Visible = False
        Label6.Visible = False
        ComboBox3.Enabled = True
        ComboBox3.Focus()
    End Sub

    ''' <summary>
    ''' Same as EmployedAt, with the type PreferredCompany.
    ''' </summary>
    Private Sub PreferredCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreferredCompanyToolStripMenuItem.Click
        ClearChecks()
        GroupBox5.Enabled = True
        currentType = "PreferredCompany"
        ComboBox1.Text = "StartsWith"
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox2.Text = "PreferredCompany"
        ComboBox3.Text = ""
        ComboBox3.DroppedDown = False
        ComboBox4.Visible = False
        Label6.Visible = False
        ComboBox3.Enabled = True
        ComboBox3.Focus()
    End Sub

    ''' <summary>
    ''' Each Outcome item stores its Tag in callLogsTag before CallOutcomes raises Button3's click,
    ''' so that click sees this item's tag. The item's text becomes the value.
    ''' </summary>
    Private Sub Outcome1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Outcome1ToolStripMenuItem.Click
        callLogsTag = sender.tag
        CallOutcomes(sender.text)
    End Sub

    Private Sub Outcome2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Outcome2ToolStripMenuItem.Click
        callLogsTag = sender.tag
        CallOutcomes(sender.text)
    End Sub

    Private Sub Outcome3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Outcome3ToolStripMenuItem.Click
        callLogsTag = sender.tag
        CallOutcomes(sender.text)
    End Sub

    Private Sub Outcome4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Outcome4ToolStripMenuItem.Click
        callLogsTag = sender.tag
        CallOutcomes(sender.text)
    End Sub

    Private Sub Outcome5ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Outcome5ToolStripMenuItem.Click
        callLogsTag = sender.tag
        CallOutcomes(sender.text)
    End Sub

    Private Sub Outcome6ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Outcome6ToolStripMenuItem.Click
        callLogsTag = sender.tag
        CallOutcomes(sender.text)
    End Sub

    Private Sub Outcome7ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Outcome7ToolStripMenuItem.Click
        callLogsTag = sender.tag
        CallOutcomes(sender.text)
    End Sub

    Private Sub Outcome8ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Outcome8ToolStripMenuItem.Click
        callLogsTag = sender.tag
        CallOutcomes(sender.text)
    End Sub

    ''' <summary>
    ''' Sets up a CallLogs criterion that must equal the given outcome text, then adds it at once
    ''' through Button3.
    ''' </summary>
    Private Sub CallOutcomes(outcome As String)
        ClearChecks()
        GroupBox5.Enabled = True
        currentType = "CallLogs"
        ComboBox1.Items.Clear()
        ComboBox1.Text = "Equals"
        ComboBox2.Items.Clear()
        ComboBox2.Text = "CallLogs"
        ComboBox3.Text = outcome
        ComboBox4.Visible = False
        Label6.Visible = False
        ComboBox3.Enabled = True
        Button3.PerformClick()
    End Sub

#End Region
End Class
