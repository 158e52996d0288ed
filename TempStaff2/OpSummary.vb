''' <summary>
''' Shows the contracts loaded by its OpSummaryControl in a read-only grid sorted by start date,
''' with a label giving the seven days that end on the controller's WeekEnding. The grid reads the
''' control's DataTable through BindingSource1. When the table is reloaded, the label is rewritten,
''' and a controller refresh narrows the rows with a filter. A double-click passes the clicked
''' operative to the controller. CloseRequested has to run before the form goes away, or the
''' controller keeps calling both this form and its control.
''' </summary>
Public Class OpSummary
    Private Controller As Controller
    Private SummaryControl As New OpSummaryControl

    ''' <summary>
    ''' End date that marks an open-ended contract. Cell formatting compares end dates against it,
    ''' and since day and month are both 01 the parse gives the same date in either order.
    ''' </summary>
    Private openDate As Date = Date.Parse("01/01/2000")

    Private Sub OpSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Controller = GlobalVariables.ControllerObj
        BindingSource1.DataSource = SummaryControl.DataTable
        ' Sorting by the column name leaves the table in query order, and the double-click handler
        ' reads rows back through this same sorted view.
        Me.BindingSource1.Sort = "startdate ASC"
        With Me.DataGridView1


            .DataSource = Me.BindingSource1
            .BackgroundColor = Color.FromArgb(237, 237, 237)
            .ReadOnly = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.White
            .RowHeadersVisible = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.FromArgb(255, 244, 188)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.White
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .GridColor = Color.FromArgb(208, 194, 159)

            'set the column formats
            Dim dgvStyle As New DataGridViewCellStyle
            dgvStyle.Format = "c"
            Dim dgvStyleDate As New DataGridViewCellStyle
            dgvStyleDate.Format = "dd MMM yyyy"

            With .Columns
                ' These names must match the columns selected by OpSummaryControl's query, because
                ' the grid builds its columns from that table.
                .Item("OperativeId").Visible = False
                .Item("payrate").DefaultCellStyle = dgvStyle
                .Item("chargerate").DefaultCellStyle = dgvStyle
                .Item("CompanyName").MinimumWidth = 120
                .Item("DisplayName").MinimumWidth = 120
                .Item("CompanyName").HeaderText = "Company"
                .Item("DisplayName").HeaderText = "Temp"
                .Item("Description").HeaderText = "Job"
                .Item("payrate").HeaderText = "Pay Rate"
                .Item("chargerate").HeaderText = "Charge Rate"
                .Item("startdate").HeaderText = "Start Date"
                .Item("startdate").DefaultCellStyle = dgvStyleDate
                .Item("enddate").DefaultCellStyle = dgvStyleDate
                .Item("enddate").HeaderText = "End Date"

            End With


        End With
        ' WeekEnding less six days gives the first day, so a week ending on the 14th shows the 8th
        ' through the 14th.
        ToolStripTextBox1.Text = Controller.WeekEnding.AddDays(-6).ToString("dd MMM yyyy") & " to " & Controller.WeekEnding.ToString("dd MMM yyyy")
        ' OpSummaryControl clears and merges into the same table on reload, which raises
        ' ListChanged here and keeps the label in step with the controller's week.
        AddHandler BindingSource1.ListChanged, AddressOf BindingSource1_ListChanged

        AddHandler Me.DataGridView1.CellFormatting, AddressOf DataGridView1_CellFormatting
        ' SummaryControl was created with the form and subscribed first, so on a refresh its data
        ' reload runs before this filter is applied.
        AddHandler Controller.RefreshLists, AddressOf OnRefresh
    End Sub

    ''' <summary>
    ''' No filter exists until the first RefreshLists, so before that every row returned by the
    ''' query is shown.
    ''' </summary>
    Private Sub OnRefresh()
        ' The filter keeps rows with no end date, rows with the open-ended end date and rows ending
        ' on or after the first day of the week.
        BindingSource1.Filter = String.Format("enddate IS NULL OR enddate = '2000-01-01T00:00:00' OR enddate >= '{0}T00:00:00'", Controller.WeekEnding.AddDays(-6).Date.ToString("yyyy-MM-dd"))
    End Sub
    Private Sub BindingSource1_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        ToolStripTextBox1.Text = Controller.WeekEnding.AddDays(-6).ToString("dd MMM yyyy") & " to " & Controller.WeekEnding.ToString("dd MMM yyyy")
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedCells.Count = 0 Then Exit Sub
        ' Because the grid is bound to BindingSource1, a grid row index is also a position in the
        ' sorted and filtered view.
        Dim drv As DataRowView = CType(BindingSource1(DataGridView1.SelectedCells(0).RowIndex), DataRowView)
        Controller.OperativeDblClick(drv.Item("OperativeId").ToString, drv.Item("DisplayName").ToString, True)
    End Sub

    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        ' A null end date is handled before CDate is reached, since CDate cannot convert DBNull.
        If e.ColumnIndex = DataGridView1.Columns("enddate").Index() Then
            If e.Value Is DBNull.Value Then
                e.Value = "Open Ended"
                Exit Sub
            End If

            ' Equality includes the time, so only a value of exactly midnight counts as
            ' open-ended.
            If CDate(e.Value) = openDate Then
                e.Value = "Open Ended"
            End If

        End If
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        ' Detaches this form first and then the control's own handlers. The result is always True.
        RemoveHandler Controller.RefreshLists, AddressOf OnRefresh
        SummaryControl.OnClose()
        Return True
    End Function

End Class
