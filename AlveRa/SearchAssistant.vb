' Builds a five-row query grid (Skills, Locations, Languages, Job Titles, Free Text), each row
' holding up to three terms joined by operator dropdowns, and turns it into a bracketed boolean
' query string for the shared SearchControl. The form waits until the control reports a tab width
' before laying out the grid, then listens for the control's saved-search and clear events.
' Button2_Click builds the query, while SaveSearch and RunSavedSearch store and restore the grid
' as a backslash-separated string of 30 cell values. ClearSearch puts the grid back to the same
' defaults SetGrid gives it.
Imports System.Text
Public Class SearchAssistant

    Dim dtSelection As New DataTable
    Dim currentRowId As String = ""
    Dim CVSControl As SearchControl
    Private Sub SearchAssistant_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Every later method reads and calls this control, so it must be set before the grid is
        ' built or used.
        CVSControl = RSObjectModel.Application.ActiveDocument.DataObject

       
        ' SetGrid sizes the grid from TabWidth, so if the width is not known yet, the layout waits
        ' for OnTabWidthSet.
        If CVSControl.TabWidth > 0 Then
            SetGrid()
        Else
            AddHandler CVSControl.OnTabWidthSet, AddressOf OnTabWidth
        End If
        AddHandler CVSControl.OnRunSavedSearch, AddressOf RunSavedSearch
        AddHandler CVSControl.OnClearSearch, AddressOf ClearSearch
    End Sub
    Private Sub OnTabWidth()
        SetGrid()
    End Sub
    ''' <summary>
    ''' Builds the columns in a fixed order that the other methods rely on by index: 0 is the row
    ''' label, 1/3/5 are operators Oper0–Oper2, and 2/4/6 are terms Param0–Param2.
    ''' </summary>
    Private Sub SetGrid()
        DataGridView1.Width = CVSControl.TabWidth - 20
        DataGridView1.Location = New Point(15, 15)

        Dim combobox As New DataGridViewComboBoxColumn

        Dim headerFont As Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Dim dataFont As Font = New Font("Microsoft Sans Serif", 11.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Dim fontSuperSmall As New Font("Microsoft Sans Serif", 8.5!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        ' 265 is the fixed width of the label column (100) plus three 55-wide operator columns,
        ' and the rest is shared by the three term columns; for example, a width of 880 gives 615
        ' / 3 - 4 = 201.
        Dim colwidth As Integer = (DataGridView1.Width - 265) / 3 - 4

        Dim txtCol As New DataGridViewTextBoxColumn
        txtCol.CellTemplate.Style.BackColor = Color.FromArgb(233, 225, 209)
        txtCol.Width = 100
        txtCol.DefaultCellStyle.Font = headerFont

        txtCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        DataGridView1.Columns.Add(txtCol)


        Dim combo As DataGridViewComboBoxColumn
        For i As Integer = 0 To 2
            combo = New DataGridViewComboBoxColumn
            combo.Name = "Oper" & i.ToString
            combo.Width = 55
            If i = 0 Then
                ' Only Oper0, the link to the previous row, offers NOT; the query builder rewrites
                ' it as AND NOT.
                combo.Items.AddRange("OR", "AND", "NOT")
            Else
                combo.Items.AddRange("OR", "AND")
            End If
            Dim CBcell As DataGridViewCell = combo.CellTemplate
            combo.DefaultCellStyle.Font = fontSuperSmall
            CBcell.Style.ForeColor = Color.Blue
            CBcell.Style.BackColor = Color.FromArgb(255, 255, 213)
            combo.CellTemplate = CBcell
            combo.ValueType = GetType(String)
            DataGridView1.Columns.Add(combo)

            txtCol = New DataGridViewTextBoxColumn
            txtCol.CellTemplate.Style.BackColor = Color.FromArgb(255, 244, 188)
            txtCol.Name = "Param" & i.ToString
            txtCol.Width = colwidth
            txtCol.DefaultCellStyle.Font = dataFont
            DataGridView1.Columns.Add(txtCol)

        Next

        With DataGridView1

            .BorderStyle = BorderStyle.None
            .AutoSize = False
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = True

            .Rows.Add(New DataGridViewRow)
            .Rows.Add(New DataGridViewRow)
            .Rows.Add(New DataGridViewRow)
            .Rows.Add(New DataGridViewRow)
            .Rows.Add(New DataGridViewRow)

            .Rows(0).Cells(0).Value = "Skills"
            .Rows(1).Cells(0).Value = "Locations"
            .Rows(2).Cells(0).Value = "Languages"
            .Rows(3).Cells(0).Value = "Job Titles"
            .Rows(4).Cells(0).Value = "Free Text"

            .Show()
        End With

        ' Splits the grid height evenly across its five rows.
        Dim rowHeight As Integer = (DataGridView1.Height / 5) - 4
        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Height = rowHeight
            row.Cells("Oper0").Value = "OR"
            row.Cells("Oper1").Value = "OR"
            row.Cells("Oper2").Value = "OR"
            row.Cells("Param0").Value = ""
            row.Cells("Param1").Value = ""
            row.Cells("Param2").Value = ""
        Next
        ' Row 0 has no previous row to link to, so its Oper0 starts empty rather than OR.
        DataGridView1.Rows(0).Cells(1).Value = ""

        DataGridView1.ClearSelection()

    End Sub
    Private Sub DataGridView1_Resize(sender As Object, e As EventArgs) Handles DataGridView1.Resize
        Try
            ' Uses the same width formula as SetGrid; the "Pa" prefix picks out only the Param
            ' columns.
            Dim colwidth As Integer = (DataGridView1.Width - 265) / 3 - 4

            For Each column As DataGridViewColumn In DataGridView1.Columns
                If column.Name.StartsWith("Pa") Then
                    column.Width = colwidth

                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the query from rows that have at least one term. Parts go on a stack so that when a
    ''' term is empty, the operator already pushed before it can be popped. Example: terms "C#", "",
    ''' "SQL" with Oper1 AND and Oper2 OR give ("C#" OR "SQL"), because the AND is popped when the
    ''' empty middle term is reached.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim Stack As New Stack(Of String)
        Try
            CVSControl.SearchItems.Clear()
            For Each DGVR As DataGridViewRow In DataGridView1.Rows
                ' EditedFormattedValue also picks up text the user is still typing in a cell.
                If DGVR.Cells(2).EditedFormattedValue.ToString <> "" Or DGVR.Cells(4).EditedFormattedValue.ToString <> "" Or DGVR.Cells(6).EditedFormattedValue.ToString <> "" Then
                    If DGVR.Index <> 0 Then
                        Stack.Push(" " & DGVR.Cells(1).Value.ToString.Replace("NOT", "AND NOT") & " ")
                    End If
                    Stack.Push("(")
                    For i As Integer = 2 To 6
                        Select Case i
                            Case 2, 4, 6
                                If DGVR.Cells(i).EditedFormattedValue.ToString <> "" Then
                                    Stack.Push("""" + DGVR.Cells(i).EditedFormattedValue.ToString + """")
                                    'do string manipulation to create query string
                                    CVSControl.SearchItems.Add(DGVR.Cells(i).EditedFormattedValue.ToString)
                                Else

                                    ' A pending operator is dropped only when it follows earlier
                                    ' content; at i = 2 the top is the row's link or "(", which
                                    ' must stay.
                                    If i <> 2 And (Stack.Peek = " OR " Or Stack.Peek = " AND ") Then
                                        Stack.Pop()
                                    End If

                                End If

                                If i = 6 Then Stack.Push(")")
                            Case Else


                                ' An operator right after "(" is skipped, so a row whose first
                                ' term is empty does not start with a dangling operator.
                                If Stack.Peek <> "(" Then
                                    Stack.Push(" " + DGVR.Cells(i).Value.ToString.ToUpper + " ")

                                End If

                        End Select
                    Next

                End If
            Next

            ' Returns without calling the control when no row has any term.
            If Stack.Count = 0 Then Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try

        Dim sb As New StringBuilder

        ' A stack enumerates from the top, so inserting each item at position 0 rebuilds the
        ' pushed order.
        For Each item As String In Stack
            sb.Insert(0, item)
        Next
        ' A NOT link is pushed as " AND NOT ", so a query such as " AND NOT (...)" is trimmed by
        ' the 4-character window below to "  NOT (...)".
        ' Only the first 3 or 4 characters are searched, so only a leading operator is stripped.
        ' This happens when row 0 is empty.
        sb.Replace(" OR", " ", 0, 3)
        sb.Replace(" AND", " ", 0, 4)
        CVSControl.AssistedSearch(sb.ToString)
        ' A non-empty name in TextBox1 also stores the grid as a saved search under that name.
        If TextBox1.Text.Trim <> "" Then
            SaveSearch()
        End If
    End Sub

    Private Sub SaveSearch()
        Dim sb As New StringBuilder
        For Each DGVR As DataGridViewRow In DataGridView1.Rows
            ' Writes 5 rows × 6 cells, each followed by a backslash, in the row and column order
            ' that RunSavedSearch reads back.
            For i As Integer = 1 To 6
                sb.Append(DGVR.Cells(i).EditedFormattedValue.ToString)
                sb.Append("\")
            Next
        Next

        CVSControl.SaveSearch(TextBox1.Text, sb.ToString)

    End Sub

    Private Sub RunSavedSearch(name As String, searchString As String)
        TextBox1.Text = name
        ' Split leaves a trailing empty element after the last backslash, which the 30 assignments
        ' below never reach.
        Dim arr() As String = searchString.Split("\"c)
        Dim i As Integer = 0
        For Each DGVR As DataGridViewRow In DataGridView1.Rows
            For k As Integer = 1 To 6
                DGVR.Cells(k).Value = arr(i)
                i += 1
            Next
        Next

        ' Runs the restored query at once and saves it again under the same name.
        Button2_Click(Me, Nothing)

    End Sub
    Private Sub ClearSearch()

        'Clears Datagridview
        TextBox1.Text = ""
        DataGridView1.RefreshEdit()
        Dim DGVC As DataGridViewCell
        For Each DGVR As DataGridViewRow In DataGridView1.Rows
            For i As Integer = 1 To 6
                Select Case i
                    Case 1, 3, 5
                        ' Sets the same defaults as SetGrid: every operator is OR, except row 0's
                        ' link, which is empty.
                        If DGVR.Index = 0 And i = 1 Then
                            DGVR.Cells(i).Value = ""
                        Else
                            DGVR.Cells(i).Value = "OR"
                        End If
                    Case 2, 4, 6
                        DGVR.Cells(i).Value = ""
                End Select
            Next
        Next
        ' RefreshEdit is called after the values change so that an open editing control shows the
        ' cleared value.
        DataGridView1.RefreshEdit()
        DataGridView1.Refresh()
    End Sub

    Private Sub TextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyUp
        ' Enter in the name box runs the search, and because the box then holds a name, it also
        ' saves it.
        If e.KeyCode = Keys.Enter Then
            Button2_Click(Me, Nothing)
        End If

    End Sub
End Class
