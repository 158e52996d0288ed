''' <summary>
''' Shows one week of placements in a grid, one row per contract, fed by a WeekViewModel that the
''' constructor creates and publishes through GlobalVariables. Navigation, user-change, refresh and
''' export requests arrive as Controller events. Each handler updates weekEnding or userName,
''' rebinds BindingSource1 to the model's full list when a filter had replaced it, and asks the
''' model for data again. The model answers by raising WeekViewDataReady, and OnDataReady binds the
''' columns once and re-attaches the grid's edit and formatting handlers, which no Handles clause
''' wires. Cell formatting colours each day from the contract's day descriptor and the operative's
''' personal status, and CellMouseEnter maps those colours back to tooltip text. CloseRequested
''' detaches every handler attached in New and Load.
''' </summary>
Public Class WeekViewForm

    ''' <summary>
    ''' CellMouseEnter turns these colours back into tooltip text by comparing values in a fixed
    ''' order, so fields with equal values cannot be told apart there and the earlier branch wins.
    ''' notWorked matches unavailable, and elseWhere matches sick.
    ''' </summary>
    Private sick As Color = Color.LightSteelBlue,
        holiday As Color = Color.PaleGoldenrod,
        publicHoliday As Color = Color.FromArgb(175, 169, 246),
        unavailable As Color = Color.FromArgb(230, 230, 230),
        available As Color = Color.FromArgb(98, 255, 98),
        notWorked As Color = Color.FromArgb(230, 230, 230),
        elseWhere As Color = Color.LightSteelBlue,
        booked As Color = Color.FromArgb(255, 90, 147),
        predicted As Color = Color.FromArgb(255, 255, 51),
        availableAM As Color = Color.FromArgb(215, 255, 215),
        availablePM As Color = Color.FromArgb(166, 255, 166),
        availableNT As Color = Color.FromArgb(153, 153, 255)

    ''' <summary>
    ''' Supplies the navigation and data events, the current user and the WorkWeek helper that maps
    ''' column names to dates; every handler attached to it here or in Load is removed in
    ''' CloseRequested.
    ''' </summary>
    Private Controller1 As Controller
    ''' <summary>
    ''' Owns WeekViewData, the list the grid shows when no filter is active, and the Operatives
    ''' lookup that cell formatting reads day and personal statuses from.
    ''' </summary>
    Private WVModel As WeekViewModel
    ''' <summary>
    ''' Guards SetBindings so the columns are configured only on the first data-ready event; later
    ''' loads reuse the same columns.
    ''' </summary>
    Private bindingSet As Boolean = False
    ''' <summary>
    ''' Last day of the displayed week; the first day is six days earlier, and every column-to-date
    ''' lookup is made relative to this value.
    ''' </summary>
    Private weekEnding As Date
    ''' <summary>
    ''' Passed as the first argument of every GetData call; starts as Controller1.CurrentUser and is
    ''' replaced by OnUserChanged.
    ''' </summary>
    Private userName As String
    Private grossProfit As Decimal = 0

    ''' <summary>
    ''' Hooks the model's data-ready event before Load issues the first GetData, so the first answer
    ''' is received.
    ''' </summary>
    Public Sub New(ByVal ctrl As Controller)

        InitializeComponent()
        Controller1 = ctrl

        WVModel = New WeekViewModel()
        WVModel.Controller = Me.Controller1
        ' Other code reaches this same model instance through GlobalVariables, not through the
        ' form.
        GlobalVariables.WeekViewModelObj = WVModel
        ' OnDataReady is where the grid's value-changed and formatting handlers are first
        ' attached, so no edit or colouring happens before data arrives.
        AddHandler WVModel.WeekViewDataReady, AddressOf OnDataReady

        AddHandler Controller1.OneWeekForward, AddressOf OnWeekForward
        AddHandler Controller1.OneWeekBack, AddressOf OnWeekBack
        AddHandler Controller1.SetWeekEnd, AddressOf OnWeekEndingSet
        AddHandler Controller1.ShowInForm, AddressOf ShowAllUsers
        AddHandler Controller1.ToClipBoard, AddressOf ExcelOutput

    End Sub
    ''' <summary>
    ''' Configures the grid's look and editing rules, then requests the current week for the current
    ''' user.
    ''' </summary>
    Private Sub WeekViewForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        With Me.DataGridView1
            .AllowDrop = True
            ' BackgroundColor is assigned twice in this block; the later White value is the one
            ' that stays.
            .BackgroundColor = Color.FromArgb(237, 237, 237)
            ' The grid as a whole is editable; SetColumns marks individual columns read-only,
            ' leaving the day columns open for CellValueChanged.
            .ReadOnly = False
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.White
            .RowHeadersVisible = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            ' Rows come only from the model's list, so users cannot add or delete them in the
            ' grid.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .GridColor = Color.FromArgb(208, 194, 159)
            .MultiSelect = False
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End With


        ' Must be set before GetData below, which filters by this user.
        Me.userName = Controller1.CurrentUser

        ' The Send Timesheets button is shown only when IsSolsano is set.
        If Not RSObjectModel.Application.Settings.IsSolsano Then
            Me.ToolStripButton1.Visible = False
        End If
        ' GetWeekEnding maps today to the last day of its week, so the form opens on the current
        ' week.
        Me.weekEnding = Controller1.WorkWeek.GetWeekEnding(DateTime.Today)

        ' AllUsers is set before the request so the first load already follows the controller's
        ' setting.
        Me.WVModel.AllUsers = Controller1.ShowAllAvailableOperatives
        ' An empty sort string asks for the default order; header clicks pass a field name
        ' instead.
        Me.WVModel.GetData(Me.userName, Me.weekEnding, "")
        AddHandler Controller1.RefreshData, AddressOf OnRefreshData
        AddHandler Controller1.UserChanged, AddressOf OnUserChanged

    End Sub
    ''' <summary>
    ''' Runs after every model load. Detaching both grid handlers first and re-attaching them at the
    ''' end means repeated loads never subscribe them twice, because removing a handler that is not
    ''' attached does nothing.
    ''' </summary>
    Private Sub OnDataReady()

        RemoveHandler Me.DataGridView1.CellValueChanged, AddressOf Me.DataGridView1_CellValueChanged
        RemoveHandler Me.DataGridView1.CellFormatting, AddressOf Me.DataGridView1_CellFormatting

        ' Columns are generated only once the first list is bound, and SetColumns needs them by
        ' name.
        If Me.bindingSet = False Then
            Me.SetBindings()
            Me.bindingSet = True
        End If

        ' Shows the seven days ending on weekEnding, both ends in dd MMM yyyy form.
        Me.ToolStripTextBox1.Text = Me.weekEnding.AddDays(-6).ToString("dd MMM yyyy") & " to " & Me.weekEnding.ToString("dd MMM yyyy")
        ' Counts the rows currently bound, which after a reload is the whole model list.
        RSObjectModel.Application.ShowStatus(Me, Me.DataGridView1.Rows.Count.ToString & " records")
        AddHandler Me.DataGridView1.CellValueChanged, AddressOf Me.DataGridView1_CellValueChanged
        AddHandler Me.DataGridView1.CellFormatting, AddressOf Me.DataGridView1_CellFormatting
        ' Clears the gross margin figure from ToolStripButton3, since it belonged to the previous
        ' data.
        Me.ToolStripTextBox4.Text = ""
        Me.DataGridView1.Refresh()

    End Sub
    ''' <summary>
    ''' Handles the controller's RefreshData. A name or company filter swaps in a separate
    ''' BindingList, so the reference check restores the model's list before the model refreshes,
    ''' and both filter boxes are emptied to match.
    ''' </summary>
    Private Sub OnRefreshData()

        If Not Me.BindingSource1.DataSource Is WVModel.WeekViewData Then
            Me.BindingSource1.DataSource = WVModel.WeekViewData
            Me.DataGridView1.DataSource = Me.BindingSource1
        End If
        Me.WVModel.Refresh()
        Me.ToolStripTextBox2.Clear()
        Me.ToolStripTextBox3.Clear()

    End Sub
    ''' <summary>
    ''' Reloads the same week for the newly chosen user, restoring the unfiltered list first.
    ''' </summary>
    Private Sub OnUserChanged(ByVal user As String)

        userName = user
        If Not Me.BindingSource1.DataSource Is WVModel.WeekViewData Then
            Me.BindingSource1.DataSource = WVModel.WeekViewData
            Me.DataGridView1.DataSource = Me.BindingSource1
        End If
        Me.WVModel.GetData(userName, Me.weekEnding, "")
        Me.ToolStripTextBox2.Clear()
        Me.ToolStripTextBox3.Clear()

    End Sub
    ''' <summary>
    ''' Moves to a week chosen elsewhere; dt is stored as given, so the caller must pass a
    ''' week-ending date for the column dates to line up.
    ''' </summary>
    Private Sub OnWeekEndingSet(ByVal dt As Date)

        If Not Me.BindingSource1.DataSource Is WVModel.WeekViewData Then
            Me.BindingSource1.DataSource = WVModel.WeekViewData
            Me.DataGridView1.DataSource = Me.BindingSource1
            Me.DataGridView1.Refresh()
        End If
        Me.weekEnding = dt
        Me.ToolStripTextBox1.Text = Me.weekEnding.AddDays(-6).ToString("dd MMM yyyy") & " to " & Me.weekEnding.ToString("dd MMM yyyy")
        Me.WVModel.GetData(Me.userName, Me.weekEnding, "")
        Me.ToolStripTextBox2.Clear()
        Me.ToolStripTextBox3.Clear()
        Me.ToolStripTextBox4.Text = ""

    End Sub
    ''' <summary>
    ''' Advances the week by seven days, updates the range label and reloads; the filters and margin
    ''' box are cleared because they no longer apply.
    ''' </summary>
    Public Sub OnWeekForward()

        If Not Me.BindingSource1.DataSource Is WVModel.WeekViewData Then
            Me.BindingSource1.DataSource = WVModel.WeekViewData
            Me.DataGridView1.DataSource = Me.BindingSource1
        End If
        Me.weekEnding = Me.weekEnding.AddDays(7)
        Me.ToolStripTextBox1.Text = Me.weekEnding.AddDays(-6).ToString("dd MMM yyyy") & " to " & Me.weekEnding.ToString("dd MMM yyyy")
        Me.WVModel.GetData(Me.userName, Me.weekEnding, "")
        Me.ToolStripTextBox2.Clear()
        Me.ToolStripTextBox3.Clear()
        Me.ToolStripTextBox4.Text = ""

    End Sub
    ''' <summary>
    ''' Same as OnWeekForward but seven days back.
    ''' </summary>
    Public Sub OnWeekBack()

        If Not Me.BindingSource1.DataSource Is WVModel.WeekViewData Then
            Me.BindingSource1.DataSource = WVModel.WeekViewData
            Me.DataGridView1.DataSource = Me.BindingSource1
        End If
        Me.weekEnding = Me.weekEnding.AddDays(-7)
        Me.ToolStripTextBox1.Text = Me.weekEnding.AddDays(-6).ToString("dd MMM yyyy") & " to " & Me.weekEnding.ToString("dd MMM yyyy")
        Me.WVModel.GetData(Me.userName, Me.weekEnding, "")
        Me.ToolStripTextBox2.Clear()
        Me.ToolStripTextBox3.Clear()

    End Sub
    ''' <summary>
    ''' Binding must come before SetColumns, because the columns it addresses by name exist only
    ''' after the list is bound.
    ''' </summary>
    Private Sub SetBindings()

        Me.BindingSource1.DataSource = WVModel.WeekViewData
        Me.DataGridView1.DataSource = Me.BindingSource1
        Me.SetColumns()

    End Sub
    ''' <summary>
    ''' Column names are the WeekViewObj property names produced by binding. A name that is not
    ''' present makes Columns(name) return Nothing, and the following member access throws.
    ''' </summary>
    Private Sub SetColumns()

        Dim cellStyle As DataGridViewCellStyle = New DataGridViewCellStyle
        ' C2 gives currency with two decimals for the rate columns; F2 gives plain two-decimal
        ' hours for the day and total columns.
        cellStyle.Format = "C2"
        Dim decimalPlaces2 As DataGridViewCellStyle = New DataGridViewCellStyle
        decimalPlaces2.Format = "F2"

        With DataGridView1
            .Columns("Shift").Visible = True
            .Columns("WorkMon").Visible = False
            .Columns("WorkTue").Visible = False
            .Columns("WorkWed").Visible = False
            .Columns("WorkThu").Visible = False
            .Columns("WorkFri").Visible = False
            .Columns("WorkSat").Visible = False
            .Columns("WorkSun").Visible = False
            .Columns("Role").Visible = True
            .Columns("Site").Visible = True
            .Columns("UserName").Visible = True
            .Columns("ContractType").Visible = False
            .Columns("LastName").Visible = False
            .Columns("ContractId").Visible = False
            .Columns("ChargeRate").Visible = True
            .Columns("OperativeId").Visible = False
            .Columns("ShiftId").Visible = False
            .Columns("ParentContract").Visible = False
            .Columns("EstimatedValue").Visible = False
            .Columns("PayPlan").Visible = False
            .Columns("ShiftHours").Visible = False
            .Columns("StartDate").Visible = True
            .Columns("EndDate").Visible = False

            .Columns("ChargeRate").DefaultCellStyle = cellStyle
            .Columns("PayRate").DefaultCellStyle = cellStyle
            .Columns("PayRate").HeaderText = "Pay"
            .Columns("ChargeRate").HeaderText = "Charge"
            .Columns("InvoiceGrp").HeaderText = "Invoice"
            .Columns("Role").HeaderText = "Job"
            .Columns("InvoiceGrp").Visible = False
            .Columns("Mon").DefaultCellStyle = decimalPlaces2
            .Columns("Tue").DefaultCellStyle = decimalPlaces2
            .Columns("Wed").DefaultCellStyle = decimalPlaces2
            .Columns("Thu").DefaultCellStyle = decimalPlaces2
            .Columns("Fri").DefaultCellStyle = decimalPlaces2
            .Columns("Sat").DefaultCellStyle = decimalPlaces2
            .Columns("Sun").DefaultCellStyle = decimalPlaces2
            .Columns("Total").DefaultCellStyle = decimalPlaces2
            ' Total is computed in CellFormatting from the day cells, so it is not edited
            ' directly.
            .Columns("Total").ReadOnly = True
            ' Company takes whatever width the fixed-width columns leave, but never less than its
            ' MinimumWidth.
            Me.DataGridView1.Columns.Item("Company").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("PayRate").Width = 55
            .Columns("ChargeRate").Width = 55
            .Columns("Shift").Width = 75
            .Columns("Site").Width = 75
            .Columns("InvoiceGrp").Width = 50
            .Columns("Operative").MinimumWidth = 120
            .Columns("Company").MinimumWidth = 100
            .Columns("ShiftHours").Width = 85
            .Columns("Mon").Width = 40
            .Columns("Tue").Width = 40
            .Columns("Wed").Width = 40
            .Columns("Thu").Width = 40
            .Columns("Fri").Width = 40
            .Columns("Sat").Width = 40
            .Columns("Sun").Width = 40
            .Columns("Total").Width = 50
            .Columns("Company").DisplayIndex = 0
            .Columns("Operative").DisplayIndex = 1
            .Columns("Role").DisplayIndex = 2
            ' The days run Monday to Sunday after Job.
            PlaceAfter(DataGridView1, "Role", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat", "Sun", "Total", "PayRate", "ChargeRate", "Shift", "Site", "StartDate", "UserName")

            .Columns("UserName").Width = 80
            .Columns("UserName").HeaderText = "Consultant"
            ' Identifying and rate columns are locked. The day columns, StartDate and UserName
            ' stay editable, and edits reach the model through DataGridView1_CellValueChanged.
            .Columns("Company").ReadOnly = True
            .Columns("Operative").ReadOnly = True
            .Columns("Shift").ReadOnly = True
            .Columns("PayRate").ReadOnly = True
            .Columns("ChargeRate").ReadOnly = True
            .Columns("InvoiceGrp").ReadOnly = True
            .Columns("Site").ReadOnly = True
            .Columns("Role").ReadOnly = True
            .Columns("ShiftHours").ReadOnly = True
        End With

    End Sub
    ''' <summary>
    ''' Handles ShowInForm by re-reading the controller's all-operatives setting and reloading the
    ''' current week.
    ''' </summary>
    Private Sub ShowAllUsers()

        WVModel.AllUsers = Controller1.ShowAllAvailableOperatives
        Me.WVModel.GetData(userName, Me.weekEnding, "")

    End Sub
    ''' <summary>
    ''' Discards CloseRequested's result; it exists so callers can close without checking a return
    ''' value.
    ''' </summary>
    Public Sub CloseForm()

        CloseRequested()

    End Sub
    ''' <summary>
    ''' Detaches all eight handlers attached in New and Load, so the controller and model stop
    ''' calling into this form, then disposes the grid. Any exception is shown, and the function
    ''' still returns True.
    ''' </summary>
    Public Function CloseRequested() As Boolean

        Try
            RemoveHandler WVModel.WeekViewDataReady, AddressOf OnDataReady
            RemoveHandler Controller1.OneWeekForward, AddressOf OnWeekForward
            RemoveHandler Controller1.OneWeekBack, AddressOf OnWeekBack
            RemoveHandler Controller1.SetWeekEnd, AddressOf OnWeekEndingSet
            RemoveHandler Controller1.ShowInForm, AddressOf ShowAllUsers
            RemoveHandler Controller1.ToClipBoard, AddressOf ExcelOutput
            RemoveHandler Controller1.RefreshData, AddressOf OnRefreshData
            RemoveHandler Controller1.UserChanged, AddressOf OnUserChanged
            DataGridView1.Dispose()
            WVModel = Nothing
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Passes one edited day value to the model. The handler detaches itself first so that writing
    ''' DBNull back into the cell does not re-enter it, and the Finally block re-attaches it on
    ''' every exit path, including the early Return and Exit Sub.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)

        Try
            RemoveHandler Me.DataGridView1.CellValueChanged, AddressOf Me.DataGridView1_CellValueChanged

            ' Header cells have negative indexes and carry no data.
            If e.RowIndex < 0 Or e.ColumnIndex < 0 Then
                Return
            End If

            Dim theCell As Object = Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            ' A cleared or Nothing value is not sent to the model.
            If theCell Is DBNull.Value Or theCell Is Nothing Then
                Exit Sub
            End If
            ' Whitespace-only input, such as a single space, is stored as DBNull rather than sent,
            ' so the cell reads as empty.
            If String.IsNullOrEmpty(CStr(theCell).Trim) Then
                Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = DBNull.Value
                Exit Sub
            End If

            ' The column name, for example Mon, is mapped to a calendar date relative to
            ' weekEnding.
            Dim colName As String = Me.DataGridView1.Columns(e.ColumnIndex).Name
            Dim theDate As Date = Controller1.WorkWeek.GetCellDate(colName, Me.weekEnding)
            ' The row index is resolved through BindingSource1, so an edit in a filtered view
            ' still reaches the right contract.
            WVModel.ValueChanged(theDate, Me.BindingSource1(e.RowIndex).ContractId, theCell)

        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        Finally
            AddHandler Me.DataGridView1.CellValueChanged, AddressOf Me.DataGridView1_CellValueChanged
            ' Drops the selection after each edit.
            Me.DataGridView1.ClearSelection()
        End Try
    End Sub
    ''' <summary>
    ''' Computes the Total column and colours the day cells. Both grid handlers are detached while
    ''' it runs, so setting styles here cannot trigger another format pass or a model write, and the
    ''' Finally block re-attaches them.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)

        Try
            RemoveHandler Me.DataGridView1.CellValueChanged, AddressOf Me.DataGridView1_CellValueChanged
            RemoveHandler Me.DataGridView1.CellFormatting, AddressOf Me.DataGridView1_CellFormatting

            ' For weeks that start after today, the Total cell keeps its bound value. Otherwise
            ' the sum uses the seven columns whose collection indexes sit just before Total, which
            ' relies on Mon to Sun preceding Total in property order, not on display order. With
            ' Total at index 17, cells 10 to 16 are added, skipping DBNull.
            If String.Equals(Me.DataGridView1.Columns.Item(e.ColumnIndex).Name, "Total") = True Then
                If Date.Today < weekEnding.AddDays(-6) Then
                    Exit Sub
                End If
                Dim total As Decimal = 0
                Dim count As Integer = e.ColumnIndex - 7
                While count <= e.ColumnIndex - 1
                    If Not Me.DataGridView1.Rows(e.RowIndex).Cells(count).Value Is DBNull.Value Then
                        total = total + Me.DataGridView1.Rows(e.RowIndex).Cells(count).Value
                    End If
                    count = count + 1
                End While
                e.Value = total.ToString("F2")
                e.FormattingApplied = True

            Else
                Dim thecolor As Color = Nothing
                Dim thecell As DataGridViewCell = Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex)
                ' Non-day columns map to an empty date and are left unformatted, so only day cells
                ' are coloured.
                Dim theDate As Date = Controller1.WorkWeek.GetCellDate(Me.DataGridView1.Columns.Item(e.ColumnIndex).Name, weekEnding)
                If theDate = Nothing Then
                    Exit Sub
                End If
                ' Finds this row's contract among its operative's NewContracts by ContractId, to
                ' read its per-date descriptor.
                Dim day As WeekViewObj = WVModel.Operatives(CType(Me.BindingSource1(e.RowIndex), WeekViewObj).OperativeId).NewContracts.Find(Function(p) p.ContractId = Me.BindingSource1(e.RowIndex).ContractId)
                If Not day.Days(theDate) Is Nothing Then
                    ' A booked day is pink. If the contract has a positive EstimatedValue and the
                    ' cell holds 0, the estimate is displayed instead and the colour becomes
                    ' yellow. For example, an estimate of 7.5 turns a 0 into a forecast 7.5.
                    If day.Days(theDate).Descriptor.ToString = "Booked" Then
                        thecolor = Me.booked
                        Dim estimate As Decimal = CType(Me.BindingSource1(e.RowIndex), WeekViewObj).EstimatedValue
                        If estimate = 0 Then
                            estimate = Nothing
                        End If
                        If CDbl(estimate) > 0 And e.Value.ToString = "0" Then
                            e.Value = estimate
                            thecolor = Me.predicted
                        End If
                    End If
                End If

                ' Stays Nothing when the operative has no personal record or no entry for this
                ' date.
                Dim personalStatus As String = Nothing
                If Not WVModel.Operatives(Me.BindingSource1(e.RowIndex).OperativeId).Personal Is Nothing Then
                    If Not WVModel.Operatives(Me.BindingSource1(e.RowIndex).OperativeId).Personal(theDate) Is Nothing Then
                        personalStatus = WVModel.Operatives(Me.BindingSource1(e.RowIndex).OperativeId).Personal(theDate).Descriptor.ToString
                    End If
                End If
                ' Zero hours are shown as a blank cell rather than 0.00.
                If e.Value = 0.0 Then
                    e.Value = ""
                    e.FormattingApplied = True
                End If
                ' A booking colour applies only when there is no personal status; a personal
                ' status such as Sick replaces it.
                If String.IsNullOrEmpty(personalStatus) And Not thecolor = Nothing Then
                    thecell.Style.BackColor = thecolor
                    Exit Sub
                End If
                If Not String.IsNullOrEmpty(personalStatus) Then
                    ' Statuses not listed here fall through to the weekend check below.
                    Select Case personalStatus
                        Case "Sick"
                            thecell.Style.BackColor = sick
                            Exit Sub
                        Case "Public Holiday"
                            thecell.Style.BackColor = publicHoliday
                            Exit Sub
                        Case "Holiday"
                            thecell.Style.BackColor = holiday
                            Exit Sub
                        Case "Unavailable"
                            thecell.Style.BackColor = unavailable
                            Exit Sub
                        Case "Available"
                            thecell.Style.BackColor = available
                            Exit Sub
                        Case "Available-PM"
                            thecell.Style.BackColor = availablePM
                            Exit Sub
                        Case "Available-AM"
                            thecell.Style.BackColor = availableAM
                            Exit Sub
                        Case "Available-NT"
                            thecell.Style.BackColor = availableNT
                            Exit Sub
                        Case "Unknown"
                            thecell.Style.BackColor = elseWhere
                            Exit Sub
                    End Select
                End If

                ' Saturday and Sunday are greyed when the row's WorkSat or WorkSun flag says the
                ' contract does not work that day.
                Select Case Me.DataGridView1.Columns.Item(e.ColumnIndex).Name
                    Case "Sat"
                        If Not Me.BindingSource1(e.RowIndex).WorkSat Then
                            thecell.Style.BackColor = notWorked
                        End If
                    Case "Sun"
                        If Not Me.BindingSource1(e.RowIndex).WorkSun Then
                            thecell.Style.BackColor = notWorked
                        End If
                End Select
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        Finally
            AddHandler Me.DataGridView1.CellValueChanged, AddressOf Me.DataGridView1_CellValueChanged
            AddHandler Me.DataGridView1.CellFormatting, AddressOf Me.DataGridView1_CellFormatting
            ' Mono repaints no cell whose Style changes, so the colour set above is given to this
            ' paint too; otherwise rows rebuilt by a week change show it only on a later repaint.
            e.CellStyle.BackColor = Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).InheritedStyle.BackColor
        End Try
    End Sub
    ''' <summary>
    ''' Maps a grid column index to its date for the displayed week; callers treat an empty date as
    ''' a non-day column.
    ''' </summary>
    Private Function GetCellDate(colIndex As Integer) As Date

        Dim header As String = Me.DataGridView1.Columns(colIndex).Name
        Return Controller1.WorkWeek.GetCellDate(header, Me.weekEnding)

    End Function
    ''' <summary>
    ''' A header click on one of five columns reloads the week sorted by the named model field, for
    ''' example Operative sorts by LastName. Other headers are ignored, and the filters are dropped
    ''' because the reload shows the full list.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.ColumnIndex <> -1 Then
            If e.RowIndex = -1 Then
                Dim sort As String
                Select Case Me.DataGridView1.Columns(e.ColumnIndex).Name
                    Case "Operative"
                        sort = "LastName"
                    Case "Role"
                        sort = "Description"
                    Case "InvoiceGrp"
                        sort = "Segment"
                    Case "Company"
                        sort = "CompanyName"
                    Case "Site"
                        sort = "SiteName"
                    Case Else
                        Exit Sub
                End Select

                If Not Me.BindingSource1.DataSource Is WVModel.WeekViewData Then
                    Me.BindingSource1.DataSource = WVModel.WeekViewData
                    Me.DataGridView1.DataSource = Me.BindingSource1
                End If
                WVModel.GetData(userName, weekEnding, sort)
                Me.ToolStripTextBox2.Clear()
                Me.ToolStripTextBox3.Clear()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The indexes 0 and 1 are positions in the Columns collection, not display positions, so they
    ''' depend on the WeekViewObj property order. Index 0 opens the contract and refreshes
    ''' availability when a form is returned; index 1 shows the operative's work record.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex <> -1 Then
            If e.ColumnIndex = 0 Then
                If Controller1.OpenContractForm(Me.BindingSource1(e.RowIndex).ContractId) IsNot Nothing Then
                    Controller1.RefreshAvailability()
                End If


            ElseIf e.ColumnIndex = 1 Then
                Controller1.ShowWorkRecord(Me.BindingSource1(e.RowIndex).OperativeId, Me.BindingSource1(e.RowIndex).Operative)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the tooltip from the cell's own style colour, which only CellFormatting sets,
    ''' comparing it to the status fields in order. Booked and forecast cells also get the
    ''' contract's hours from the model.
    ''' </summary>
    Private Sub DataGridView1_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter
        If e.RowIndex <> -1 Then
            Dim thecell As DataGridViewCell = Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Dim theDate As Date = Me.GetCellDate(e.ColumnIndex)
            If thecell.Style.BackColor <> Color.WhiteSmoke Then
                With thecell.Style.BackColor
                    If .Equals(Me.sick) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Sick"
                    ElseIf .Equals(Me.publicHoliday) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Public Holiday"
                    ElseIf .Equals(Me.holiday) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Holiday"
                    ElseIf .Equals(Me.unavailable) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Unavailable or job not started"
                    ElseIf .Equals(Me.available) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Available"
                    ElseIf .Equals(Me.availableAM) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Available-AM"
                    ElseIf .Equals(Me.availablePM) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Available-PM"
                    ElseIf .Equals(Me.availableNT) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Available-NT"
                    ElseIf .Equals(Me.notWorked) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Non Working Day"
                    ElseIf .Equals(Me.booked) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Booked" &
                        System.Environment.NewLine & WVModel.GetHours(Me.BindingSource1(e.RowIndex).ContractId)
                    ElseIf .Equals(Me.predicted) Then
                        thecell.ToolTipText = theDate.ToString("d MMM") & System.Environment.NewLine & "Booked (Forecast Hours)" &
                        System.Environment.NewLine & WVModel.GetHours(Me.BindingSource1(e.RowIndex).ContractId)
                    ElseIf .Equals(Me.elseWhere) Then
                        thecell.ToolTipText = "Unknown"
                    End If
                End With
            End If
            ' Cells with no colour of their own get just the date, and only when their column maps
            ' to a day.
            If thecell.Style.BackColor = Nothing Then
                Dim cellDate As Date = Me.GetCellDate(e.ColumnIndex)
                If Not cellDate = Nothing Then
                    thecell.ToolTipText = cellDate.ToString("d MMM")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each key press rebuilds a new BindingList of rows whose LastName starts with the trimmed,
    ''' lower-cased text; an empty box restores the model's list. Because the filtered list is a
    ''' separate object, the other handlers detect it by reference and rebind.
    ''' </summary>
    Private Sub ToolStripTextBox2_KeyUp(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox2.KeyUp

        If Me.ToolStripTextBox2.TextLength = 0 Then
            Me.BindingSource1.DataSource = WVModel.WeekViewData
            Me.DataGridView1.DataSource = Me.BindingSource1
            Exit Sub
        End If
        Dim searchValue As String = Me.ToolStripTextBox2.Text.Trim.ToLower
        Dim filteredList As IEnumerable(Of WeekViewObj) = From s In WVModel.WeekViewData
                                                         Where s.LastName.ToLower.StartsWith(searchValue)
                                                         Select s
        Dim newList = New ComponentModel.BindingList(Of WeekViewObj)(filteredList.ToList)
        Me.BindingSource1.DataSource = newList
        Me.DataGridView1.DataSource = Me.BindingSource1
        Me.DataGridView1.Refresh()

    End Sub
    ''' <summary>
    ''' Clicking either filter box clears both and restores the full list, so the name and company
    ''' filters never combine.
    ''' </summary>
    Private Sub ToolStripTextBox2_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStripTextBox2.MouseDown

        Me.ToolStripTextBox2.Clear()
        Me.ToolStripTextBox3.Clear()
        Me.BindingSource1.DataSource = WVModel.WeekViewData
        Me.DataGridView1.DataSource = Me.BindingSource1

    End Sub
    ''' <summary>
    ''' Same as the name filter but matches the start of Company.
    ''' </summary>
    Private Sub ToolStripTextBox3_KeyUp(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox3.KeyUp

        If Me.ToolStripTextBox3.TextLength = 0 Then
            Me.BindingSource1.DataSource = WVModel.WeekViewData
            Me.DataGridView1.DataSource = Me.BindingSource1
            Exit Sub
        End If
        Dim searchValue As String = Me.ToolStripTextBox3.Text.Trim.ToLower
        Dim filteredList As IEnumerable(Of WeekViewObj) = From s In WVModel.WeekViewData
                                                         Where s.Company.ToLower.StartsWith(searchValue)
                                                         Select s
        Dim newList = New ComponentModel.BindingList(Of WeekViewObj)(filteredList.ToList)
        Me.BindingSource1.DataSource = newList
        Me.DataGridView1.DataSource = Me.BindingSource1
        Me.DataGridView1.Refresh()

    End Sub

    Private Sub ToolStripTextBox3_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStripTextBox3.MouseDown

        Me.ToolStripTextBox2.Clear()
        Me.ToolStripTextBox3.Clear()
        Me.BindingSource1.DataSource = WVModel.WeekViewData
        Me.DataGridView1.DataSource = Me.BindingSource1

    End Sub
    ''' <summary>
    ''' MultiSelect is off, so the first selected cell gives the only selected row; its contract is
    ''' looked up through BindingSource1, which also works in a filtered view.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If DataGridView1.Rows.Count = 0 OrElse DataGridView1.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim rowIndex As Integer = DataGridView1.SelectedCells(0).RowIndex
        WVModel.DeleteContract(BindingSource1(rowIndex).ContractId)
    End Sub
    ''' <summary>
    ''' Handles the controller's ToClipBoard event by writing the current model's week to a
    ''' spreadsheet and then releasing it.
    ''' </summary>
    Private Sub ExcelOutput()
        Dim toExcel As New OperativesExcel(WVModel)
        toExcel.CreateSpreadsheet(weekEnding)
        toExcel.CloseDown()

    End Sub
    ''' <summary>
    ''' Writes one Timesheet element per top-level contract (empty ParentContract) with non-zero
    ''' hours. The element holds the contract's own hours as Rate1, and the hours of its child
    ''' contracts in Rate2 to Rate6. OnRefreshData runs first so the model data is current and the
    ''' filters are cleared.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        If Not BindingSource1.Count = 0 Then
            Dim items As New List(Of XElement)

            OnRefreshData()

            Dim o1 As XElement
            Dim o2 As XElement
            Dim o3 As XElement
            Dim o4 As XElement
            Dim o5 As XElement

            Dim cons As New List(Of String)
            For Each obj In WVModel.WeekViewData
                If String.IsNullOrEmpty(obj.ParentContract) Then
                    ' The total is recomputed from the day fields rather than taken from the
                    ' grid's display.
                    obj.Total = obj.Mon + obj.Tue + obj.Wed + obj.Thu + obj.Fri + obj.Sat + obj.Sun
                    If CDbl(obj.Total) <> 0 Then
                        ' Each Rate2 to Rate6 element starts empty and is always added, so every
                        ' Timesheet carries all five, filled only for the children found.
                        Dim rate2 As New XElement("Rate2", "")
                        o1 = rate2
                        Dim rate3 As New XElement("Rate3", "")
                        o2 = rate3
                        Dim rate4 As New XElement("Rate4", "")
                        o3 = rate4
                        Dim rate5 As New XElement("Rate5", "")
                        o4 = rate5
                        Dim rate6 As New XElement("Rate6", "")
                        o5 = rate6
                        cons.Clear()
                        ' Children are those whose ParentContract equals this ContractId, in list
                        ' order. Their totals are computed here because AddHours skips any child
                        ' whose Total is zero.
                        For Each child In WVModel.WeekViewData
                            If String.Equals(child.ParentContract, obj.ContractId) Then
                                child.Total = child.Mon + child.Tue + child.Wed + child.Thu + child.Fri + child.Sat + child.Sun
                                cons.Add(child.ContractId)
                            End If
                        Next
                        ' Only counts from one to five fill slots; with none or more than five,
                        ' Rate2 to Rate6 all stay empty.
                        Select Case cons.Count
                            Case 1
                                o1 = AddHours(cons.Item(0), o1)
                            Case 2
                                o1 = AddHours(cons.Item(0), o1)
                                o2 = AddHours(cons.Item(1), o2)
                            Case 3
                                o1 = AddHours(cons.Item(0), o1)
                                o2 = AddHours(cons.Item(1), o2)
                                o3 = AddHours(cons.Item(2), o3)
                            Case 4
                                o1 = AddHours(cons.Item(0), o1)
                                o2 = AddHours(cons.Item(1), o2)
                                o3 = AddHours(cons.Item(2), o3)
                                o4 = AddHours(cons.Item(3), o4)
                            Case 5
                                o1 = AddHours(cons.Item(0), o1)
                                o2 = AddHours(cons.Item(1), o2)
                                o3 = AddHours(cons.Item(2), o3)
                                o4 = AddHours(cons.Item(3), o4)
                                o5 = AddHours(cons.Item(4), o5)
                        End Select

                        ' The reference is the first six characters of ContractId plus the week
                        ' end, so ContractId must be at least six characters long. The '/' in the
                        ' format is replaced by the current culture's date separator.
                        Dim timesheet As New XElement("Timesheet", New XElement("TimesheetReference", obj.ContractId.Substring(0, 6) & "-" & Me.weekEnding.ToString("dd/MM/yyyy")), New XElement("PlacementReference", obj.ContractId),
                                                      New XElement("WeekendDate", Me.weekEnding.ToString("dd/MM/yyyy")), New XElement("Rate1", New XElement("RateId", obj.Shift), New XElement("RateType", "Hour"),
                                                                                                                                New XElement("Monday", obj.Mon.ToString("F2")), New XElement("Tuesday", obj.Tue.ToString("F2")), New XElement("Wednesday", obj.Wed.ToString("F2")),
                                                                                                                                New XElement("Thursday", obj.Thu.ToString("F2")), New XElement("Friday", obj.Fri.ToString("F2")), New XElement("Saturday", obj.Sat.ToString("F2")),
                                                                                                                                New XElement("Sunday", obj.Sun.ToString("F2")), New XElement("Total", obj.Total.ToString("F2"))))
                        With timesheet
                            .Add(o1)
                            .Add(o2)
                            .Add(o3)
                            .Add(o4)
                            .Add(o5)
                            items.Add(timesheet)
                        End With
                    End If
                End If
            Next

            If items.Count > 0 Then
                Me.OutputXMLToFile(items)
            End If

            MessageBox.Show("Timesheets saved")
        End If

    End Sub
    ''' <summary>
    ''' Sends the timesheets in batches of twenty per file, numbered from 1. Forty-five timesheets
    ''' give files 1 and 2 with twenty each and file 3 with five, while exactly forty gives only two
    ''' files, because the last partial batch is sent only when count is above zero.
    ''' </summary>
    Private Sub OutputXMLToFile(ByRef items As List(Of XElement))

        Dim count As Integer = 0
        Dim fileNo = 1

        Dim bodyString As New Text.StringBuilder
        bodyString.Append("<Timesheets>")

        For Each timesheet In items
            bodyString.Append(timesheet.ToString)
            count = count + 1
            If count = 20 Then
                Me.SendToServer(fileNo, bodyString)
                fileNo = fileNo + 1
                count = 0
                ' Resets the buffer and reopens the root element for the next batch.
                bodyString.Length = 0
                bodyString.Append("<Timesheets>")
            End If
        Next

        If count > 0 Then
            Me.SendToServer(fileNo, bodyString)

        End If

    End Sub
    ''' <summary>
    ''' Closes the root element in the caller's buffer and saves it under a name built from the week
    ''' end (ddMMyyyy) and the batch number. A failed save shows a message, but later batches are
    ''' still attempted.
    ''' </summary>
    Private Sub SendToServer(fileNo As Integer, ByRef qbody As Text.StringBuilder)

        qbody.Append("</Timesheets>")
        If Not RSObjectModel.Application.DataService.DataFiles.SaveStringToFile(qbody.ToString, "Vacancies\Timesheets\Weekending" & Me.weekEnding.ToString("ddMMyyyy") & "-" & fileNo.ToString) Then
            MessageBox.Show("Error saving timesheet data - please try again")
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Appends one child contract's hours to the given Rate element, using the first row with a
    ''' matching ContractId. A zero total leaves the element empty, and no match returns Nothing.
    ''' </summary>
    Private Function AddHours(contractId As String, element As XElement) As XElement

        For Each obj In WVModel.WeekViewData
            If String.Equals(obj.ContractId, contractId) Then
                If CDbl(obj.Total) = 0 Then
                    Return element
                End If
                With obj
                    element.Add(New XElement("RateId", .Shift), New XElement("RateType", "Hour"),
                                   New XElement("Monday", .Mon.ToString("F2")), New XElement("Tuesday", .Tue.ToString("F2")), New XElement("Wednesday", .Wed.ToString("F2")),
                                   New XElement("Thursday", .Thu.ToString("F2")), New XElement("Friday", .Fri.ToString("F2")), New XElement("Saturday", .Sat.ToString("F2")),
                                   New XElement("Sunday", .Sun.ToString("F2")), New XElement("Total", .Total.ToString("F2")))
                End With
                Return element
            End If
        Next

        Return Nothing

    End Function
    ''' <summary>
    ''' The model computes the gross margin. Only a positive value is sent to the dashboard, but any
    ''' value is shown in currency form in ToolStripTextBox4, which loads and week changes clear.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click

        Dim rate As Decimal = WVModel.CalculateGrossMargin

        If CDbl(rate) > 0 Then
            WVModel.UpdateCyfeDashboard(rate)
        End If
        Me.ToolStripTextBox4.Text = rate.ToString("c")

    End Sub
    ''' <summary>
    ''' Rate changes are limited to administrators and apply to the contract of the single selected
    ''' row, resolved through BindingSource1.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click

        If Not RSObjectModel.Application.Settings.IsAdministrator Then
            MessageBox.Show("You do not have permission to change rates")
            Exit Sub
        End If
        If DataGridView1.Rows.Count = 0 OrElse DataGridView1.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim rowIndex As Integer = DataGridView1.SelectedCells(0).RowIndex
        WVModel.ChangeRates(BindingSource1(rowIndex).ContractId)

    End Sub
End Class
