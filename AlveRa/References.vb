' Shows a year-by-month board of status codes with a list of dated items beside it, and saves both
' through the DataModel. The constructor loads the saved board from Model.GetRefs, or builds an
' empty one. Buttons write a code into the selected month cells. Code 2 also opens RefDetails to
' capture a date range and notes, which are added to Items and shown in DataGridView2. CloseDown
' must be called to persist: it copies Years and Items back into RefDataItems and passes them to
' Model.SaveRefs as one JSON string.
Imports Newtonsoft.Json

Public Class References
    Dim Model As DataModel
    Dim RefDataItems As RefFullData
    Dim Years As List(Of RefData)
    Dim Items As List(Of RefItems)
    Dim IsNew As Boolean
    Dim contactId As String
    ''' <summary>
    ''' Cell values from before a Button2 mark, keyed by cell, so GetDetails can put them back if
    ''' its dialog is cancelled; the year column is never recorded.
    ''' </summary>
    Dim prevValues As Dictionary(Of DataGridViewCell, Object)

    Public Sub New(md As DataModel)

        InitializeComponent()
        Model = md
        contactId = Model.ContactId1
        ' A Nothing result means no saved board exists, so a new one is built and IsNew is set.
        RefDataItems = Model.GetRefs()
        IsNew = False
        If RefDataItems Is Nothing Then
            RefDataItems = New RefFullData
            Years = New List(Of RefData)
            Items = New List(Of RefItems)
            CreateNewBoard()
            IsNew = True
        Else
            Years = RefDataItems.Years
            Items = RefDataItems.Items
        End If
        ' Items is bound through BindingSource1 so that GetDetails can add to the list and then
        ' reset the bindings for DataGridView2 to show the new row.
        BindingSource1.DataSource = Items

    End Sub

    Private Sub References_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        With DataGridView1
            .DataSource = Years
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .GridColor = Color.WhiteSmoke
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 9.75, FontStyle.Regular)
            .RowHeadersVisible = False
            .ClearSelection()
        End With

        With DataGridView2
            .DataSource = BindingSource1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .GridColor = Color.WhiteSmoke
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 9.75, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            ' StartDate and EndDate are the column names generated from the RefItems properties.
            .Columns("StartDate").DefaultCellStyle.Format = "dd MMM yyyy"
            .Columns("EndDate").DefaultCellStyle.Format = "dd MMM yyyy"
            .Columns("StartDate").Width = 90
            .Columns("EndDate").Width = 90
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

    End Sub
    Private Sub CreateNewBoard()
        ' One row for each year from 2018 through the current year inclusive, so a board built
        ' later starts with more rows.
        For i = 2018 To Date.Today.Year
            Dim cYear As New RefData(i)
            Years.Add(cYear)
        Next

    End Sub
    Private Sub SetSelected(value As Integer)
        ' write the selected cell values (colors) into the year list

        For Each S As DataGridViewCell In DataGridView1.SelectedCells
            ' Column 0 holds the year and columns 1 to 12 hold the months in order, so the index
            ' selects the month property directly; column 0 matches no case and is left unchanged.
            Select Case DataGridView1.Columns(S.ColumnIndex).Index
                Case 1
                    Years(S.RowIndex).Jan = value
                Case 2
                    Years(S.RowIndex).Feb = value
                Case 3
                    Years(S.RowIndex).Mar = value
                Case 4
                    Years(S.RowIndex).Apr = value
                Case 5
                    Years(S.RowIndex).May = value
                Case 6
                    Years(S.RowIndex).Jun = value
                Case 7
                    Years(S.RowIndex).Jul = value
                Case 8
                    Years(S.RowIndex).Aug = value
                Case 9
                    Years(S.RowIndex).Sep = value
                Case 10
                    Years(S.RowIndex).Oct = value
                Case 11
                    Years(S.RowIndex).Nov = value
                Case 12
                    Years(S.RowIndex).Dec = value
            End Select
        Next

    End Sub

    ''' <summary>
    ''' The old values are saved before marking with code 2 because cancelling the details dialog
    ''' must undo the mark.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If DataGridView1.SelectedCells.Count = 0 Then Exit Sub
        prevValues = New Dictionary(Of DataGridViewCell, Object)
        For Each S As DataGridViewCell In DataGridView1.SelectedCells
            If S.ColumnIndex > 0 Then prevValues(S) = S.Value
        Next
        SetSelected(2)
        GetDetails()

    End Sub

    ''' <summary>
    ''' Codes 3 and 4 only mark the cells and ask for no details.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If DataGridView1.SelectedCells.Count = 0 Then Exit Sub
        SetSelected(3)
        DataGridView1.ClearSelection()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If DataGridView1.SelectedCells.Count = 0 Then Exit Sub
        SetSelected(4)
        DataGridView1.ClearSelection()
    End Sub
    Private Sub GetDetails()
        ' Only the first and last selected month cells set the range, and SelectedCells need not follow
        ' screen order, so the dates are swapped below if reversed.
        Dim startCell As DataGridViewCell = Nothing
        Dim endCell As DataGridViewCell = Nothing
        ' The first and last qualifying cells in SelectedCells order become the ends of the range;
        ' cells between them are ignored.
        For Each c As DataGridViewCell In DataGridView1.SelectedCells
            If c.ColumnIndex > 0 Then
                If startCell Is Nothing Then startCell = c
                endCell = c
            End If
        Next
        If startCell Is Nothing Then Exit Sub

        ' The year comes from column 0 of each row, and the column index is the month number.
        Dim intStartYear As Integer = DataGridView1.Rows(startCell.RowIndex).Cells(0).Value
        Dim intEndYear As Integer = DataGridView1.Rows(endCell.RowIndex).Cells(0).Value
        Dim start As New Date(intStartYear, startCell.ColumnIndex, 1)
        ' The finish is the last day of the end month, so February 2020 ends on the 29th.
        Dim finish As Date = New Date(intEndYear, endCell.ColumnIndex, Date.DaysInMonth(intEndYear, endCell.ColumnIndex))

        ' For example, if Jun 2020 is found first and Mar 2020 last, the start is 1 Jun and the
        ' finish is 31 Mar, so they are rebuilt as 1 Mar to 30 Jun.
        If start > finish Then
            start = New Date(intEndYear, endCell.ColumnIndex, 1)
            finish = New Date(intStartYear, startCell.ColumnIndex, Date.DaysInMonth(intStartYear, startCell.ColumnIndex))
        End If

        Dim GetInfo As New RefDetails(start, finish)
        If GetInfo.ShowDialog() = DialogResult.Cancel Then
            GetInfo.Dispose()
            ' Cancel restores the cells just marked as obtained.
            For Each kv As KeyValuePair(Of DataGridViewCell, Object) In prevValues
                kv.Key.Value = kv.Value
            Next
            DataGridView1.ClearSelection()
            Exit Sub
        End If

        ' The item takes the dates the dialog reports, which need not match start and finish.
        Dim newItem As New RefItems(GetInfo.StartDate, GetInfo.EndDate, GetInfo.Notes)
        Items.Add(newItem)
        GetInfo.Dispose()
        DataGridView1.ClearSelection()
        BindingSource1.ResetBindings(False)
        DataGridView2.Refresh()

    End Sub
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        If e.ColumnIndex = 0 Then
            e.CellStyle = New DataGridViewCellStyle With {
            .ForeColor = Color.Black,
            .BackColor = Color.WhiteSmoke,
            .Font = New Font("Verdana", 11)
                }
        End If
        ' The text is made transparent so that only the background colour shows the code.
        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style = New DataGridViewCellStyle With {.ForeColor = Color.Transparent} ' sets text color to transparent
        Dim incVal As Object = e.Value

        ' Codes 1 and 2 share one colour, and -1 or any other value keeps the default background.
        If incVal = 1 OrElse incVal = 2 Then
            e.CellStyle.BackColor = Color.FromArgb(0, 206, 206)
        ElseIf incVal = 3 Then   ' orange
            e.CellStyle.BackColor = Color.FromArgb(255, 189, 157)
        ElseIf incVal = 4 Then
            e.CellStyle.BackColor = Color.FromArgb(230, 111, 117)
        End If
    End Sub

    Public Sub CloseDown()

        Try
            ' A new board's RefDataItems starts with both properties Nothing, so the lists must be
            ' copied in before serializing.
            RefDataItems.Years = Years
            RefDataItems.Items = Items
            Dim json As String = JsonConvert.SerializeObject(RefDataItems, Newtonsoft.Json.Formatting.None)
            Model.SaveRefs(json)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        For Each S As DataGridViewCell In DataGridView1.SelectedCells
            ' -1 clears a mark; writing through Value updates the bound RefData row.
            If S.ColumnIndex > 0 Then S.Value = -1
        Next
        DataGridView1.ClearSelection()
    End Sub
End Class
