' Lists every row of the Rates table in a grid through BindingSource1 and lets the user pick one
' rate, filtered by client company and by the public or private flag. Load styles the grid, then
' clicks ToolStripButton1 so the form opens on public rates for the client. The two toolbar
' buttons and the combo box share filterIndex and companyFilter to rebuild the filter. OK copies
' the chosen row into fields read through the read-only properties and, when the form was built
' from a Contract, adds a new RateInstance to that contract's Rates. Double-click copies fewer
' values.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports RSFiles2
Imports RSFunctions2
Public Class RateSelection
    ''' <summary>
    ''' Read only by Button1_Click for its CurrencyInRates setting; every closing handler sets it to
    ''' Nothing.
    ''' </summary>
    Dim Controller As Controller
    Public ReadOnly Property PayRate As Decimal
        Get
            Return payRate1
        End Get
    End Property
    Public ReadOnly Property ChargeRate As Decimal
        Get
            Return chargeRate1
        End Get
    End Property
    Public ReadOnly Property RateId As String
        Get
            Return selectedRateId
        End Get
    End Property
    Public ReadOnly Property RateComment As String
        Get
            Return rateComment1
        End Get
    End Property
    Public ReadOnly Property Currency As String
        Get
            Return currency1
        End Get
    End Property
    ''' <summary>
    ''' Set only by the Contract constructor; when present, OK appends the built rate to its Rates.
    ''' </summary>
    Dim Booking As Contract = Nothing
    ''' <summary>
    ''' Built only by Button1_Click, so it stays Nothing after a double-click or Cancel.
    ''' </summary>
    Public rateInst As RateInstance
    Dim ds As DataSet
    Dim dtRates As DataTable
    Public selectedRateId As String = ""
    ''' <summary>
    ''' Set only by double-click; OK stores the role in rateComment1 instead.
    ''' </summary>
    Public selectedRateRole As String = ""
    Dim clientCompany As String = ""
    ''' <summary>
    ''' Index into companyFilter: 0 limits rows to the client company, 1 allows any company.
    ''' </summary>
    Dim filterIndex As Integer = 0
    Dim payRate1 As Decimal
    Dim chargeRate1 As Decimal
    Dim rateComment1 As String
    Dim currency1 As String
    ''' <summary>
    ''' Element 0 is a template that a constructor fills once; quotes are doubled so a client named
    ''' A'B gives CompanyName = 'A''B'. The array is created per instance, so each form formats its
    ''' own copy.
    ''' </summary>
    Dim companyFilter() As String = New String() {"CompanyName = '{0}'", "CompanyName like '*'"}
    ''' <summary>
    ''' Takes the client company from the booking; OK will also add the chosen rate to this booking.
    ''' </summary>
    Public Sub New(ByRef bk As Contract)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Controller = ControllerObj
        Booking = bk
        ' The whole table is loaded once; all later narrowing is done by BindingSource1.Filter.
        dtRates = RSObjectModel.Application.DataService.DataServer.SQLQuery("SELECT Rates.* FROM Rates")
        BindingSource1.DataSource = dtRates
        clientCompany = Booking.CompanyName
        companyFilter(0) = String.Format(companyFilter(0), clientCompany.Replace("'", "''"))
    End Sub
    ''' <summary>
    ''' With no Booking, OK only exposes the chosen values through the properties.
    ''' </summary>
    Public Sub New(ByVal company As String)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Controller = ControllerObj
        dtRates = RSObjectModel.Application.DataService.DataServer.SQLQuery("SELECT Rates.* FROM Rates")
        BindingSource1.DataSource = dtRates
        clientCompany = company
        companyFilter(0) = String.Format(companyFilter(0), clientCompany.Replace("'", "''"))

    End Sub

    Private Sub RateSelection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim myStyle As New DataGridViewCellStyle()
        myStyle.Format = "c"
        With DataGridView1
            .DataSource = BindingSource1
            .BackgroundColor = Color.FromArgb(237, 237, 237)
            .ReadOnly = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = Color.WhiteSmoke
            .RowsDefaultCellStyle.BackColor() = Color.FromArgb(255, 244, 188)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .GridColor = Color.FromArgb(208, 194, 159)
            .MultiSelect = False

            ' Hidden columns stay in the bound table, so the filters can still test PublicRate and
            ' RowPostPaint can read ExpiryDate.
            .Columns("RateId").Visible = False
            .Columns("CompanyId").Visible = False
            .Columns("PublicRate").Visible = False
            .Columns("Username").Visible = False
            .Columns("UserId").Visible = False
            .Columns("RegDate").Visible = False
            .Columns("Description").Visible = False
            .Columns("ExpiryDate").Visible = False
            .Columns("PayPlan").Visible = False

            .Columns("CompanyName").MinimumWidth = 150
            ' ShiftId, the other column shown, last, as .NET leaves it.
            .Columns("CompanyName").DisplayIndex() = 0
            PlaceAfter(DataGridView1, "CompanyName", "Department", "Role", "RateName", "PayRate", "ChargeRate", "ShiftId")
            ' Format "c" shows pay and charge as currency in the current culture.
            .Columns("PayRate").DefaultCellStyle = myStyle

            .Columns("PayRate").Width = 65
            .Columns("ChargeRate").DefaultCellStyle = myStyle
            .Columns("ChargeRate").Width = 65
            .Columns("RateName").Width = 90
            .Columns("ChargeRate").HeaderText = "Charge"
            ' Mono's grid fills its width again only on a layout, not when columns are hidden.
            .PerformLayout()
        End With

        ' The sort is set before any filter and persists when the filter text changes.
        BindingSource1.Sort = "CompanyName ASC"
        ToolStripButton1.PerformClick()
        ' Added after the first filter has been applied, so the markers are drawn for the filtered
        ' rows.
        AddHandler DataGridView1.RowPostPaint, AddressOf DataGridView1_RowPostPaint

    End Sub

    ''' <summary>
    ''' With client ABC the filter reads CompanyName = 'ABC' AND PublicRate = 'True'; if that
    ''' matches nothing, all public rates of every company are shown, while the combo box selection
    ''' stays as it was.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ToolStripButton1.Checked = True
        ToolStripButton2.Checked = False
        BindingSource1.Filter = companyFilter(filterIndex) & " AND PublicRate = 'True'"
        If BindingSource1.Count = 0 Then
            BindingSource1.Filter = "PublicRate = 'True'"
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the public button for private rates, with the same fallback to every company.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ToolStripButton2.Checked = True
        ToolStripButton1.Checked = False
        BindingSource1.Filter = companyFilter(filterIndex) & " AND PublicRate = 'False'"
        If BindingSource1.Count = 0 Then
            BindingSource1.Filter = "PublicRate = 'False'"
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DataGridView1.SelectedRows.Count > 0 Then
            ' The grid row index is used as a position in BindingSource1, which holds the same
            ' sorted and filtered rows.
            Dim row As DataRowView = BindingSource1.Item(DataGridView1.SelectedRows(0).Index)
            rateInst = New RateInstance
            rateInst.RateId = (CType(row.Item("RateId"), String))
            rateInst.RateInstanceId = ""
            rateInst.ShiftId = row.Item("ShiftId").ToString
            rateInst.RateName = row.Item("RateName").ToString
            rateInst.Role = row.Item("Role").ToString
            rateInst.PayPlan = CType(row.Item("PayPlan"), Integer)
            ' The instance dates are fixed constants, not read from the row.
            rateInst.StartDate = Date.Parse("1 jan 2000")
            rateInst.EndDate = Date.Parse("1 jan 2020")
            ' A null rate becomes 0 in both the property field and the instance.
            If row.Row.IsNull("PayRate") Then
                payRate1 = 0.0
                rateInst.PayRate = 0.0
            Else
                payRate1 = CDec(row.Item("PayRate"))
                rateInst.PayRate = CDec(row.Item("PayRate"))
            End If

            If row.Row.IsNull("ChargeRate") Then
                chargeRate1 = 0.0
                rateInst.ChargeRate = 0.0
            Else
                chargeRate1 = CDec(row.Item("ChargeRate"))
                rateInst.ChargeRate = CDec(row.Item("ChargeRate"))
            End If

            ' Only a form built from a Contract has a Booking here.
            If Booking IsNot Nothing Then
                Booking.Rates.Add(rateInst)
            End If
            selectedRateId = (CType(row.Item("RateId"), String))
            ' The Role column doubles as the comment returned by RateComment.
            rateComment1 = row.Item("Role").ToString
            ' Currency is read from the row only when the controller says rates carry one;
            ' otherwise the property returns an empty string.
            If Me.Controller.CurrencyInRates = True Then
                currency1 = row.Item("Currency").ToString
            Else
                currency1 = ""
            End If

        End If
        ' OK is returned even with no row selected; RateId then stays empty and PayRate and
        ' ChargeRate stay 0.
        Me.DialogResult = DialogResult.OK
        ' Clearing these drops the form's references; the rate already added to the caller's
        ' contract stays there.
        Me.Controller = Nothing
        Booking = Nothing

        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is copied, so the properties keep their earlier values.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Controller = Nothing
        Booking = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the same row as OK but builds no RateInstance and sets no comment or currency, storing
    ''' the role in selectedRateRole.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count > 0 Then
            Dim row As DataRowView = BindingSource1.Item(DataGridView1.SelectedRows(0).Index)
            If row.Row.IsNull("PayRate") Then
                payRate1 = 0.0
            Else
                payRate1 = CDec(row.Item("PayRate"))
            End If

            If row.Row.IsNull("ChargeRate") Then
                chargeRate1 = 0.0
            Else
                chargeRate1 = CDec(row.Item("ChargeRate"))
            End If

            selectedRateId = (CType(row.Item("RateId"), String))
            selectedRateRole = row.Item("Role").ToString

        End If
        Me.DialogResult = DialogResult.OK
        Me.Controller = Nothing
        Booking = Nothing

        Me.Close()

    End Sub
    ''' <summary>
    ''' Draws a 10-pixel red dot 5 pixels in and 4 pixels down from the row's top-left corner.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs)

        If BindingSource1.DataMember IsNot Nothing Then

            ' An empty filter result has no row to index.
            If BindingSource1.Count = 0 Then Exit Sub

            ' Get Payroll Item Expiry Date
            If BindingSource1(e.RowIndex)("ExpiryDate") Is DBNull.Value Then
                ' A missing expiry gets the same dot, and Exit Sub skips the Date conversion
                ' below.
                Dim brush As Brush = Brushes.Red
                e.Graphics.FillEllipse(brush,
                   e.RowBounds.Location.X + 5, e.RowBounds.Y + 4, 10, 10)
                Exit Sub
            End If

            Dim expiryDate As Date
            expiryDate = BindingSource1(e.RowIndex)("ExpiryDate")

            ' Strict comparison: an expiry 29 days from today is marked, one exactly 30 days away
            ' is not.
            If expiryDate < Date.Today.Date.AddDays(30) Then
                Dim brush As Brush = Brushes.Red
                e.Graphics.FillEllipse(brush,
                   e.RowBounds.Location.X + 5, e.RowBounds.Y + 4, 10, 10)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps whichever public or private choice is checked; unlike the buttons, an empty result is
    ''' left empty.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' companyFilter
        filterIndex = ToolStripComboBox1.SelectedIndex

        Dim publicFilter As String
        If ToolStripButton1.Checked = True Then
            publicFilter = "PublicRate = 'True'"
        Else
            publicFilter = "PublicRate = 'False'"
        End If

        BindingSource1.Filter = companyFilter(filterIndex) & " AND " & publicFilter

    End Sub
End Class
