' Shows operatives' availability for one week in a read-only grid, bound through BindingSource1 to
' the table OpControl supplies and sorted by surname. Load hides and orders the detail columns,
' then chains the seven day columns after them with headers such as "Mon/08". CellPainting colours
' each day cell by its status text. The toolbar filters the view by surname or role prefix, and a
' week picker moves OpControl to another week. ListChanged then rewrites the date range and day
' headers from OpControl.WeekEnding.
Imports System.ComponentModel

Public Class OpAvailability
    ''' <summary>
    ''' Supplies the bound table and the week being shown, and is told when the form closes.
    ''' </summary>
    Private OpControl As New OpAvailControl
    Private controller As Controller
    ''' <summary>
    ''' Collection index of the "Mon" column, set at the end of Load; cells with a lower index keep
    ''' default painting.
    ''' </summary>
    Private colNumber As Integer

    Public Sub New()
        InitializeComponent()
        ' The shared controller supplies the work-week helpers and the double-click action.
        controller = GlobalVariables.ControllerObj
    End Sub

    Private Sub OpAvailability_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        BindingSource1.DataSource = OpControl.DataTable
        ' Sorting by a hidden column keeps rows in surname order while only DisplayName is shown.
        BindingSource1.Sort = "LastName ASC"

        With DataGridView1
            .DataSource = BindingSource1
            .ReadOnly = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.White
            .RowHeadersVisible = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.White
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .GridColor = Color.FromArgb(208, 194, 159)

            ' change grid columns
            .Columns("ContactId").Visible = False
            .Columns("FirstName").Visible = False
            .Columns("LastName").Visible = False
            .Columns("Sector").Visible = False
            .Columns("Location").Visible = True
            .Columns("ContractId").Visible = False
            .Columns("Username").Visible = True
            .Columns("DisplayName").Width = 90
            .Columns("JobTitle").HeaderText = "Role"
            .Columns("ContactStatus").HeaderText = "Status"
            .Columns("ContactStatus").Width = 60
            .Columns("MobileTel").Width = 75
            .Columns("DisplayName").HeaderText = "Operative"
            .Columns("Username").Width = 85

            ' DisplayName goes first, and PlaceAfter chains the five detail columns behind it in
            ' the listed order.
            .Columns("DisplayName").DisplayIndex = 0
            PlaceAfter(DataGridView1, "DisplayName", "JobTitle", "Location", "ContactStatus", "MobileTel", "Username")

            With controller.WorkWeek
                Dim j As Integer
                For i As Integer = 0 To 6
                    j = -6 + i
                    ' The offset runs from -6 to 0, so column i shows the day WeekEnding minus (6
                    ' - i). With a week ending on the 14th, i = 0 gives "/08" and i = 6 gives
                    ' "/14". Each day column goes just after the one before it, the first after
                    ' the six detail columns.
                    PlaceAfter(DataGridView1, If(i = 0, "Username", .GetColumnHeader(i - 1)), .GetColumnHeader(i))
                    DataGridView1.Columns(.GetColumnHeader(i)).HeaderText = .GetColumnHeader(i) & "/" & controller.WeekEnding.AddDays(j).ToString("dd")
                Next
            End With

            ' These lookups throw if the bound table has no column with one of these day names.
            .Columns("Mon").Width = 75
            .Columns("Tue").Width = 75
            .Columns("Wed").Width = 75
            .Columns("Thu").Width = 75
            .Columns("Fri").Width = 75
            .Columns("Sat").Width = 75
            .Columns("Sun").Width = 75
            ' Index is the position in the column collection, not DisplayIndex, so the PlaceAfter
            ' reordering above leaves it unchanged.
            colNumber = .Columns("Mon").Index
        End With
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    ''' <summary>
    ''' Always returns True. Before that, OpControl.OnClose runs, so a close is never refused.
    ''' </summary>
    Public Function CloseRequested() As Boolean
        OpControl.OnClose()
        Return True
    End Function

    Private Sub DataGridView1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        ' Only non-empty data cells from the Mon column onward are drawn here. Header cells
        ' (RowIndex -1), detail columns and blank values fall through to default painting.
        If e.Value IsNot Nothing AndAlso e.Value.ToString <> "" AndAlso Not (e.ColumnIndex < colNumber Or e.RowIndex < 0) Then
            Dim cellBackColor As Color
            Dim cellForeColor As Color
            Dim cellTextBrush As Brush
            Dim gridBrush As New SolidBrush(DataGridView1.GridColor)
            Dim gridLinePen As New Pen(gridBrush)

            ' e.Value is an Object compared with string cases. An unlisted status gets the
            ' Lavender fallback.
            Select Case e.Value
                Case "Booked"
                    cellBackColor = Color.FromArgb(255, 244, 188)
                    cellForeColor = Color.Red
                    cellTextBrush = Brushes.Red
                Case "Holiday", "Public Holiday"
                    cellBackColor = Color.FromArgb(255, 204, 204)
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.DimGray
                Case "Sick"
                    cellBackColor = Color.LightBlue
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.White
                Case "Available"
                    cellBackColor = Color.GreenYellow
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.DimGray
                Case "Available-AM"
                    cellBackColor = Color.GreenYellow
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.DimGray
                Case "Available-PM"
                    cellBackColor = Color.GreenYellow
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.DimGray
                Case "Available-NT"
                    cellBackColor = Color.GreenYellow
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.DimGray
                Case "Unknown", "Elsewhere"
                    cellBackColor = Color.Honeydew
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.DimGray
                Case "Unavailable"
                    cellBackColor = Color.OrangeRed
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.White
                Case "********"
                    cellBackColor = Color.WhiteSmoke
                    cellForeColor = Color.White
                    cellTextBrush = Brushes.White
                Case Else
                    cellBackColor = Color.Lavender
                    cellForeColor = Color.Red
                    cellTextBrush = Brushes.DimGray
            End Select

            Dim gridBackground As New SolidBrush(cellBackColor)

            e.Graphics.FillRectangle(gridBackground, e.CellBounds)

            ' The inset box starts one pixel inside the cell and is four pixels narrower and
            ' shorter. A 75 x 22 cell at (0,0) gets a 71 x 18 box at (1,1), which is clear of the
            ' grid lines drawn next.
            Dim buttonArea As New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 4, e.CellBounds.Height - 4)

            ' Only the bottom and right edges are drawn, because the fill covered the cell's
            ' normal grid lines and neighbouring cells draw the top and left ones.
            e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left, e.CellBounds.Bottom - 1, e.CellBounds.Right - 1, e.CellBounds.Bottom - 1)
            e.Graphics.DrawLine(gridLinePen, e.CellBounds.Right - 1, e.CellBounds.Top, e.CellBounds.Right - 1, e.CellBounds.Bottom)

            e.Graphics.DrawRectangle(Pens.DimGray, buttonArea)

            If e.Value IsNot Nothing Then
                e.Graphics.DrawString(CType(e.Value, String), e.CellStyle.Font, cellTextBrush, e.CellBounds.X + 2, e.CellBounds.Y + 2, StringFormat.GenericDefault)
            End If

            ' Marks the cell as painted, so the grid does not draw its default content over the
            ' custom drawing.
            e.Handled = True
        End If
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedCells.Count = 0 Then Exit Sub
        ' The grid is bound to BindingSource1, so a grid row index matches the position in the
        ' sorted and filtered view, not in the underlying table.
        Dim operative As DataRowView = BindingSource1(DataGridView1.SelectedCells(0).RowIndex)
        controller.OperativeDblClick(operative("ContactId").ToString, operative("DisplayName").ToString, True)
    End Sub

    Private Sub BindingSource1_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs) Handles BindingSource1.ListChanged
        ' With a week ending on the 14th, the toolbar reads "08 <month> - 14 <month> <year>".
        ToolStripTextBox1.Text = OpControl.WeekEnding.AddDays(-6).ToString("dd MMM") & " - " & OpControl.WeekEnding.ToString("dd MMM yyyy")

        ' Assigning DataSource in Load raises ListChanged before the grid has generated columns,
        ' so without this check the header lookups below would fail.
        If DataGridView1.Columns.Contains("Mon") Then
            Dim j As Integer
            With DataGridView1
                With controller.WorkWeek
                    For i As Integer = 0 To 6
                        j = -6 + i
                        PlaceAfter(DataGridView1, If(i = 0, "Username", .GetColumnHeader(i - 1)), .GetColumnHeader(i))
                        ' Unlike Load, the headers here use OpControl.WeekEnding, so they follow
                        ' the week picked with ToolStripButton1.
                        DataGridView1.Columns(.GetColumnHeader(i)).HeaderText = .GetColumnHeader(i) & "/" & OpControl.WeekEnding.AddDays(j).ToString("dd")
                    Next
                End With
            End With
        End If
    End Sub

    Private Sub ToolStripTextBox2_KeyUp(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox2.KeyUp
        ' Filter replaces any earlier expression, so the surname and role filters never combine.
        ' Emptying either box clears both.
        If ToolStripTextBox2.TextLength = 0 Then
            BindingSource1.RemoveFilter()
        Else
            ' Quotes are doubled so a surname like O'Neil stays a valid filter expression, and a
            ' typed * % [ or ] is bracketed so it is matched as itself. The trailing * makes this a
            ' prefix match.
            BindingSource1.Filter = String.Format("LastName Like '{0}*'", LikeText(ToolStripTextBox2.Text.Trim))
        End If
    End Sub

    Private Sub ToolStripTextBox2_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStripTextBox2.MouseDown
        ' Clicking either filter box resets both boxes and shows every row again.
        ToolStripTextBox2.Clear()
        ToolStripTextBox3.Clear()
        BindingSource1.RemoveFilter()
    End Sub

    Private Sub ToolStripTextBox3_KeyUp(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox3.KeyUp
        If ToolStripTextBox3.TextLength = 0 Then
            BindingSource1.RemoveFilter()
        Else
            ' Role filtering works like the surname filter but on JobTitle.
            BindingSource1.Filter = String.Format("JobTitle Like '{0}*'", LikeText(ToolStripTextBox3.Text.Trim))
        End If
    End Sub

    Private Sub ToolStripTextBox3_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStripTextBox3.MouseDown
        ToolStripTextBox2.Clear()
        ToolStripTextBox3.Clear()
        BindingSource1.RemoveFilter()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim dayOfWeek As Date
        Dim selector As New WeekSelector

        selector.SetHeaderLabel("Please select any day of the week you want to list")
        ' Cancelling leaves the current week unchanged.
        If selector.ShowDialog = DialogResult.Cancel Then
            selector.Dispose()
            Exit Sub
        End If
        ' dateSelected is read before Dispose because the dialog is unusable afterwards.
        dayOfWeek = selector.dateSelected : selector.Dispose()
        ' GetWeekEnding maps any chosen day to the end of its week, so the picker accepts any day
        ' in that week.
        OpControl.WeekEnding = controller.WorkWeek.GetWeekEnding(dayOfWeek)
        OpControl.ShowWeekEnding()
    End Sub
End Class
