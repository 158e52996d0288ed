' A dialog collects extra rate lines for an existing booking, shows them in a grid bound to a
' list, and on OK inserts each line as a new row in Contracts2 plus a matching RateInstances row.
' The caller passes the booking and a map of shift names to shift ids: the names fill the combo
' box, and the ids are copied onto lines whose chosen name matches a key. Charge and pay rates
' come from either the rate picker or the new-rate dialog, and both also set rateId, which the
' next added line takes. Saving works through the list from the front and removes each line once
' it is saved. It stops at the first failure flagged in saveFailed, so the dialog stays open
' showing only the unsaved lines.
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms

Public Class AdditionalRates
    ''' <summary>
    ''' Every saved line copies its fields from this booking. SaveAddedContract also fills the
    ''' booking's missing values in place, which changes the object the caller passed in.
    ''' </summary>
    Private booking As Contract
    ''' <summary>
    ''' Holds the lines waiting to be saved. The grid binds to it through BindingSource1, so Add and
    ''' RemoveAt show up in the grid.
    ''' </summary>
    Private addedRates As New BindingList(Of AdditionalContract)
    ''' <summary>
    ''' Maps shift name to shift id, as supplied by the caller.
    ''' </summary>
    Private shiftsList As Dictionary(Of String, String)
    ''' <summary>
    ''' Set by the rate picker or the new-rate dialog. Adding a line does not clear it, so later
    ''' lines reuse the same id until another rate is chosen.
    ''' </summary>
    Private rateId As String
    ''' <summary>
    ''' Set by SaveAddedContract and checked by the save loop after each line.
    ''' </summary>
    Private saveFailed As Boolean

    Public Sub New(ByRef bc As Contract, ByRef shifts As Dictionary(Of String, String))
        InitializeComponent()
        booking = bc
        shiftsList = shifts
    End Sub

    ''' <summary>
    ''' Returns the live list, not a copy. After a successful OK it is empty, because each line is
    ''' removed once it has been saved.
    ''' </summary>
    Public ReadOnly Property AddedRateItems As BindingList(Of AdditionalContract)
        Get
            Return addedRates
        End Get
    End Property

    Private Sub AdditionalRates_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid's columns come from the AdditionalContract properties, which is why a column
        ' named ContractId exists to be hidden below.
        BindingSource1.DataSource = addedRates
        DataGridView1.DataSource = BindingSource1

        With Me.DataGridView1
            .ColumnHeadersVisible = True
            .RowHeadersVisible = False
            .BackgroundColor = Color.White
            .DefaultCellStyle.BackColor = Color.White
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .GridColor = Color.FromArgb(208, 194, 159)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns("ContractId").Visible = False
        End With

        ' Only the names go into the combo box. The id is looked up again by name when a line is
        ' added.
        For Each m As KeyValuePair(Of String, String) In shiftsList
            ComboBox1.Items.Add(m.Key)
        Next
    End Sub

    ''' <summary>
    ''' Opens the rate picker for this booking. OK copies its rates into the text boxes as currency
    ''' text. Cancel leaves the boxes and rateId unchanged.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Try
            Dim rs As New RateSelection(booking)
            If rs.ShowDialog = Windows.Forms.DialogResult.OK Then
                TextBox6.Text = rs.ChargeRate.ToString("C2")
                TextBox4.Text = rs.PayRate.ToString("C2")
                rateId = rs.RateId
            End If
            rs.Dispose()
        Catch ex As Exception
            MessageBox.Show("Existing Rates " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Requires both rates to be typed first and passes the current texts to NewRate as its
    ''' starting values. On OK only rateId is taken back; the text boxes keep what was typed.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim rateList As New RatesListModel(True)
        If String.IsNullOrEmpty(TextBox4.Text) Or String.IsNullOrEmpty(TextBox6.Text) Then
            MessageBox.Show("Enter charge and pay rates to create a new Rate")
            Exit Sub
        End If
        Dim newRate As New NewRate(rateList, booking.CompanyId, booking.ClientId, True)
        newRate.ChargeRate = TextBox6.Text
        newRate.PayRate = TextBox4.Text
        If newRate.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rateId = newRate.RateId
        End If
        newRate.Dispose()
        rateList = Nothing
        newRate = Nothing
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Adds one line from the entry fields. A shift and both rates are required, but shift
        ' hours may be left blank.
        If String.IsNullOrEmpty(ComboBox1.Text) Then
            MessageBox.Show("Please select a shift")
            Exit Sub
        End If

        If String.IsNullOrEmpty(TextBox4.Text) Or String.IsNullOrEmpty(TextBox6.Text) Then
            MessageBox.Show("Please enter charge and pay rates")
            Exit Sub
        End If

        Dim added As New AdditionalContract
        With added
            .Shift = ComboBox1.Text
            .ShiftHours = TextBox15.Text
            .ChargeRate = CDec(TextBox6.Text)
            .PayRate = CDec(TextBox4.Text)
            .RateId = rateId
            ' The purchase reference and site name are copied from the booking at the moment the
            ' line is added.
            .PurchaseRef = booking.PurchaseRef
            .SiteName = booking.SiteName
        End With

        ' ShiftId is set only when the combo text exactly matches a key. A freely typed name
        ' leaves ShiftId at its default.
        If shiftsList.ContainsKey(ComboBox1.Text) Then
            added.ShiftId = shiftsList(ComboBox1.Text)
        End If
        addedRates.Add(added)
        DataGridView1.Refresh()

        ' Clears the entry fields for the next line. rateId is deliberately kept.
        ComboBox1.Text = ""
        TextBox15.Clear()
        TextBox4.Clear()
        TextBox6.Clear()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' With no lines the dialog closes as Cancel without touching the database.
        If addedRates.Count = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If
        saveFailed = False
        ' Saved lines leave the list, so after a failed save OK saves only the lines still shown.
        Do While addedRates.Count > 0
            ' Always saves the item at index 0, because each saved item is removed before the next
            ' pass.
            Call SaveAddedContract(addedRates(0))
            If saveFailed Then Exit Sub
            addedRates.RemoveAt(0)
        Loop
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal. For example, O'Neil
    ''' becomes O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(value As Object) As String
        If value Is Nothing Then Return ""
        Return value.ToString().Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills missing string fields on the booking with an empty string and unset dates with today,
    ''' then inserts one contract row for the line. It sets saveFailed when the insert returns False
    ''' or throws.
    ''' </summary>
    Private Sub SaveAddedContract(item As AdditionalContract)
        If booking Is Nothing Then
            MsgBox("Booking nothing")
        End If

        If booking.Notes Is Nothing Then
            booking.Notes = ""
        End If

        If booking.StartDate = Date.MinValue Then
            booking.StartDate = DateTime.Today
        End If

        If booking.EndDate = Date.MinValue Then
            booking.EndDate = DateTime.Today
        End If

        If booking.KeySkill1 Is Nothing Then
            booking.KeySkill1 = ""
        End If

        If booking.KeySkill2 Is Nothing Then
            booking.KeySkill2 = ""
        End If

        If booking.SiteName Is Nothing Then
            booking.SiteName = ""
        End If

        If booking.PendingContractId Is Nothing Then
            booking.PendingContractId = ""
        End If

        If booking.SiteReference Is Nothing Then
            booking.SiteReference = ""
        End If

        If booking.PayRollNo Is Nothing Then
            booking.PayRollNo = ""
        End If

        If booking.PAYE Is Nothing Then
            booking.PAYE = ""
        End If

        If booking.ShiftId Is Nothing Then
            booking.ShiftId = ""
        End If

        If booking.ContractType Is Nothing Then
            booking.ContractType = ""
        End If

        If booking.TerminationPeriod Is Nothing Then
            booking.TerminationPeriod = ""
        End If

        If booking.WorkHours Is Nothing Then
            booking.WorkHours = ""
        End If

        If booking.ShiftHours Is Nothing Then
            booking.ShiftHours = ""
        End If

        If booking.SocialSecurityNo Is Nothing Then
            booking.SocialSecurityNo = ""
        End If

        If booking.CustomerOrderNo Is Nothing Then
            booking.CustomerOrderNo = ""
        End If

        If booking.EstimatedValue = 0D Then
            booking.EstimatedValue = 0D
        End If

        If booking.RateId Is Nothing Then
            booking.RateId = ""
        End If

        If Not (booking.VATExempt) Then
            booking.VATExempt = False
        End If

        If booking.VATNo Is Nothing Then
            booking.VATNo = ""
        End If

        If booking.Currency Is Nothing Then
            booking.Currency = ""
        End If

        If booking.RegDate = Date.MinValue Then
            booking.RegDate = DateTime.Today
        End If

        If booking.OperativeId Is Nothing Then
            booking.OperativeId = ""
        End If

        If booking.ContractId Is Nothing Then
            MsgBox("ContractId is nothing")
            Exit Sub
        End If

        If Not (booking.WorkSat) Then
            booking.WorkSat = False
        End If

        If Not (booking.WorkSun) Then
            booking.WorkSun = False
        End If

        If booking.ChargeRate = 0D Then
            booking.ChargeRate = 0D
        End If

        If booking.PayRate = 0D Then
            booking.PayRate = 0D
        End If

        If booking.Shift Is Nothing Then
            ' This default applies to the booking only; the insert takes the shift from the line
            ' item.
            booking.Shift = "Daily"
        End If

        ' Columns and values pair by position. There are 44 columns against placeholders {0} to
        ' {42} plus the literal 'True' for Export. As a result, NominalCode receives
        ' TerminationPeriod, ShiftTimes receives the line's ShiftHours, Comments receives
        ' SocialSecurityNo, and Segment receives CustomerOrderNo. Reordering either list shifts
        ' every value after the change.
        Dim sbSql As New StringBuilder
        sbSql.Append("Insert Into Contracts2 (ContractId, CompanyName, CompanyId, ClientId, DisplayName,")
        sbSql.Append("StartDate, EndDate, PurchaseRef, Location, Username, PayPlan, ")
        sbSql.Append("Notes, Description, ReportTo, InvoicesTo, SiteName, ClientAccount, SiteReference, OperativeId, PayRollNo, ")
        sbSql.Append("WorkMon, WorkTue, WorkWed, WorkThu, WorkFri, WorkSat, WorkSun,")
        sbSql.Append("PAYE, ShiftId, ContractType, RegDate, NominalCode, WorkHours, ShiftTimes, KeySkill1, KeySkill2, ChargeRate,PayRate, Comments, Segment, Shift, ParentContract, Export, CandidateProvider)")
        ' PayPlan ({10}), ChargeRate ({36}) and PayRate ({37}) go in unquoted as numbers. The N
        ' prefix marks CompanyName and DisplayName as Unicode literals.
        sbSql.Append(" Values('{0}',N'{1}','{2}','{3}',N'{4}','{5}','{6}','{7}','{8}','{9}',{10},")
        sbSql.Append("'{11}','{12}','{13}','{14}','{15}','{16}','{17}','{18}','{19}', ")
        sbSql.Append("'{20}','{21}','{22}','{23}','{24}','{25}','{26}', ")
        sbSql.Append("'{27}','{28}','{29}','{30}','{31}','{32}','{33}', '{34}','{35}',{36},{37},'{38}','{39}','{40}','{41}','True','{42}')")

        Try
            Dim parentContract As String = booking.ParentContract
            ' An empty ParentContract falls back to the booking's own ContractId, so each line
            ' links either to the booking or to the booking's parent.
            If String.IsNullOrEmpty(parentContract) Then parentContract = booking.ContractId
            Cursor.Current = Cursors.WaitCursor
            ' ContractId, ShiftId, ShiftHours, the two rates, Shift and RateId come from the line
            ' item; everything else comes from the booking. Dates are written as yyyy-MM-dd, and
            ' the day flags are written as quoted True or False text.
            Dim result = RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sbSql.ToString,
                SqlText(item.ContractId),
                booking.CompanyName.Replace("'", "''"),
                SqlText(booking.CompanyId),
                SqlText(booking.ClientId),
                booking.DisplayName.Replace("'", "''"),
                booking.StartDate.ToString("yyyy-MM-dd"),
                booking.EndDate.ToString("yyyy-MM-dd"),
                SqlText(booking.PurchaseRef),
                SqlText(booking.Location),
                SqlText(booking.Username),
                booking.Payplan,
                SqlText(booking.Notes),
                SqlText(booking.Description),
                SqlText(booking.ReportTo),
                SqlText(booking.InvoicesTo),
                booking.SiteName.Replace("'", "''"),
                SqlText(booking.ClientAccount),
                SqlText(booking.SiteReference),
                SqlText(booking.OperativeId),
                SqlText(booking.PayRollNo),
                booking.WorkMon,
                booking.WorkTue,
                booking.WorkWed,
                booking.WorkThu,
                booking.WorkFri,
                booking.WorkSat,
                booking.WorkSun,
                SqlText(booking.PAYE),
                SqlText(item.ShiftId),
                SqlText(booking.ContractType),
                booking.RegDate.ToString("yyyy-MM-dd"),
                SqlText(booking.TerminationPeriod),
                SqlText(booking.WorkHours),
                SqlText(item.ShiftHours),
                SqlText(booking.KeySkill1),
                SqlText(booking.KeySkill2),
                item.ChargeRate,
                item.PayRate,
                SqlText(booking.SocialSecurityNo),
                SqlText(booking.CustomerOrderNo),
                SqlText(item.Shift),
                SqlText(parentContract),
                SqlText(item.RateId)))
            ' A False result marks the save as failed, which makes the caller's loop stop with
            ' this line still in the list.
            If Not result Then
                saveFailed = True
                MessageBox.Show("The rate line could not be saved")
                Exit Sub
            End If
            ' The rate instance is written only after the contract row succeeds. It uses the
            ' booking's start date.
            Call CreateRateInstance(booking.StartDate, item)
        Catch ex As Exception
            saveFailed = True
            MessageBox.Show("SaveAddedContract " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one RateInstances row under a fresh key from Factory.GetStringKey. Errors here are
    ''' only shown in a message box and do not set saveFailed, so the save loop carries on.
    ''' </summary>
    Private Sub CreateRateInstance(startDate As Date, item As AdditionalContract)
        Try
            Dim insertSQL = "Insert Into RateInstances (RateInstanceId, ContractId,StartDate,ChargeRate, PayRate) Values('{0}','{1}','{2}',{3},{4})"
            Dim result = RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(insertSQL, RSObjectModel.Application.Factory.GetStringKey, SqlText(item.ContractId), startDate.ToString("yyyy-MM-dd"), item.ChargeRate, item.PayRate))
        Catch ex As Exception
            MessageBox.Show("Create Rate Instance " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without saving. Any unsaved lines stay in AddedRateItems.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Removes the first selected row. Its grid index equals its list index, because the grid
        ' binds straight to a BindingList, which does not support sorting.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim index As Integer = DataGridView1.SelectedRows(0).Index
        Dim id As String = BindingSource1(index).ContractId
        addedRates.RemoveAt(index)
        DataGridView1.Refresh()
    End Sub

End Class
