''' <summary>
''' One booking in a tab, edited through ContractModel: its fields, its rate instances and the
''' operative's clearances. A new booking is inserted on its first save and reloaded, so later saves
''' write only the fields changed.
''' </summary>
Public Class ContractForm
    Private Controller1 As Controller
    Private Model As ContractModel
    Private Booking As Contract
    Private loadedEndDate As Date

    Public Sub New(bk As Contract)
        InitializeComponent()
        Controller1 = ControllerObj
        Model = New ContractModel(bk)
        Booking = bk
    End Sub

    Public Sub New(contractId As String)
        InitializeComponent()
        Controller1 = ControllerObj
        Model = New ContractModel
        Booking = Model.GetContract(contractId)
        If Booking IsNot Nothing Then Model.GetRateInstances(contractId)
    End Sub

    Private Sub ContractForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Booking Is Nothing Then
            MessageBox.Show("This booking could not be loaded")
            ToolStrip1.Enabled = False
            Return
        End If
        ShowBooking()
        Model.GetClearances()
        DataGridView2.DataSource = Model.Clearances
        For Each name As String In RSObjectModel.Application.DataService.DataFiles.GetFilesInFolder(TemplatesFolder)
            If {".doc", ".docx", ".dot", ".dotx"}.Contains(IO.Path.GetExtension(name).ToLower) Then EmailButton.DropDownItems.Add(name, Nothing, Sub(s, a) Model.SendConfirmationEMail(TemplatesFolder & name, ""))
        Next
    End Sub

    Private Sub ShowBooking()
        loadedEndDate = Booking.EndDate
        PropertyGrid1.SelectedObject = Booking
        ShowRates()
    End Sub

    Private Sub ShowRates()
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = Booking.Rates
        With DataGridView1
            ' Removed, not hidden: Mono's grid does not scroll sideways when its first columns are hidden.
            .Columns.Remove("RateId")
            .Columns.Remove("RateInstanceId")
            .Columns.Remove("ShiftId")
        End With
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        Dim isNew As Boolean = Booking.IsNew
        If Not Model.SaveData() Then Return
        If isNew Then
            Model.BookingLog(Booking)
            Controller1.BookingAdded(Booking.ContractId)
            Booking = Model.GetContract(Booking.ContractId)
            If Booking Is Nothing Then Return
            Model.GetRateInstances(Booking.ContractId)
            ShowBooking()
            Controller1.RefreshClientView()
        Else
            If Booking.EndDate <> loadedEndDate Then
                Model.BookingEndChanged(Booking)
                loadedEndDate = Booking.EndDate
            End If
            MessageBox.Show("Booking saved")
        End If
        Controller1.RefreshAvailability()
        Controller1.RefreshCalendar()
    End Sub

    ''' <summary>
    ''' The rate picked gives the booking its pay, charge and rate id, saved with the booking.
    ''' </summary>
    Private Sub RateButton_Click(sender As Object, e As EventArgs) Handles RateButton.Click
        Using rates As New RateSelection(Booking)
            If rates.ShowDialog() <> DialogResult.OK OrElse String.IsNullOrEmpty(rates.RateId) Then Return
            Booking.PayRate = rates.PayRate
            Booking.ChargeRate = rates.ChargeRate
            Booking.RateId = rates.RateId
        End Using
        PropertyGrid1.Refresh()
        ShowRates()
    End Sub

    Private Sub DeleteRateButton_Click(sender As Object, e As EventArgs) Handles DeleteRateButton.Click
        If DataGridView1.CurrentRow Is Nothing Then Return
        If MessageBox.Show("Delete the selected rate?", "Delete Rate", MessageBoxButtons.YesNo) = DialogResult.No Then Return
        Model.DeleteRateInstance(DataGridView1.CurrentRow.Index)
        ShowRates()
    End Sub

    ''' <summary>
    ''' The templates the confirmation e-mail can be sent with: one whose name holds "client" goes to
    ''' the client, any other to the operative.
    ''' </summary>
    Private Const TemplatesFolder As String = "Templates\Documents\"

    ''' <summary>
    ''' The booked days are picked on a calendar and saved as the booking's Availability. Days picked
    ''' outside the booking's dates move them on Yes, stored by the next save; on No they are not kept.
    ''' </summary>
    Private Sub EditDaysButton_Click(sender As Object, e As EventArgs) Handles EditDaysButton.Click
        Using days As New EditBooking(Booking)
            If days.ShowDialog() <> DialogResult.OK Then Return
            If days.EndDate <> Date.MinValue AndAlso (days.StartDate < Booking.StartDate.Date OrElse days.EndDate > Booking.EndDate) AndAlso
               MessageBox.Show("The days picked run from " & days.StartDate.ToString("dd MMM yyyy") & " to " & days.EndDate.ToString("dd MMM yyyy") & ". Change the booking's dates to these?", "Days Check", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Booking.StartDate = days.StartDate
                Booking.EndDate = days.EndDate
                PropertyGrid1.Refresh()
            Else
                ' The booking keeps its dates, so the days saved outside them are taken off again. An end
                ' of 1 Jan 2000 is a booking with no end.
                Dim lastDay As Date = If(Booking.EndDate = Date.Parse("2000-01-01"), Date.MaxValue, Booking.EndDate)
                Dim saved As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Select * From Availability Where ContractId='{0}'", SqlText(Booking.ContractId)))
                saved.TableName = "Availability"
                For Each dr As DataRow In saved.Select
                    If CDate(dr("EndDate")) < Booking.StartDate.Date OrElse CDate(dr("StartDate")) > lastDay Then
                        dr.Delete()
                    Else
                        If CDate(dr("StartDate")) < Booking.StartDate.Date Then dr("StartDate") = Booking.StartDate.Date
                        If CDate(dr("EndDate")) > lastDay Then dr("EndDate") = lastDay.Date
                    End If
                Next
                SaveTable(saved)
            End If
            Controller1.RefreshAvailability()
            Controller1.RefreshCalendar()
        End Using
    End Sub

    ''' <summary>
    ''' Rates for other shifts (overtime, weekends) are saved as bookings under this one.
    ''' </summary>
    Private Sub AddRatesButton_Click(sender As Object, e As EventArgs) Handles AddRatesButton.Click
        Dim shifts As New Dictionary(Of String, String)
        For Each row As DataRow In Controller1.Shifts.Rows
            shifts(row("Text").ToString) = row("ShiftId").ToString
        Next
        Using rates As New AdditionalRates(Booking, shifts)
            If rates.ShowDialog() = DialogResult.OK Then Controller1.RefreshAvailability()
        End Using
    End Sub

    ''' <summary>
    ''' The rate entered is saved as a rate of the booking's company with an instance for the
    ''' booking's dates, and joins the booking's rates. A booking with no rate yet takes its pay,
    ''' charge and rate id.
    ''' </summary>
    Private Sub NewRateButton_Click(sender As Object, e As EventArgs) Handles NewRateButton.Click
        Using box As New RateBox(Booking)
            If box.ShowDialog() <> DialogResult.OK Then Return
            Dim rate As New RateInstance With {.RateId = RSObjectModel.Application.Factory.GetStringKey, .RateInstanceId = RSObjectModel.Application.Factory.GetStringKey,
                .RateName = box.rateName, .ShiftId = box.shiftId, .Role = box.role, .PayRate = box.payRate, .ChargeRate = box.chargeRate, .StartDate = Booking.StartDate, .EndDate = Booking.EndDate}
            If Not InsertRow("Rates", New Dictionary(Of String, Object) From {{"RateId", rate.RateId}, {"RateName", rate.RateName}, {"Description", box.description},
                    {"ShiftId", rate.ShiftId}, {"Role", rate.Role}, {"PayRate", rate.PayRate}, {"ChargeRate", rate.ChargeRate}, {"PayPlan", 0}, {"CompanyId", Booking.CompanyId},
                    {"CompanyName", Booking.CompanyName}, {"PublicRate", False}, {"Username", RSObjectModel.Application.LoginName}, {"RegDate", Date.Now}}) OrElse
               Not InsertRow("RateInstances", New Dictionary(Of String, Object) From {{"RateInstanceId", rate.RateInstanceId}, {"ContractId", Booking.ContractId},
                    {"RateId", rate.RateId}, {"StartDate", rate.StartDate}, {"ExpiryDate", rate.EndDate}, {"PayRate", rate.PayRate}, {"ChargeRate", rate.ChargeRate}}) Then
                MessageBox.Show("The rate could not be saved")
                Return
            End If
            Booking.Rates.Add(rate)
            If String.IsNullOrEmpty(Booking.RateId) Then
                Booking.PayRate = rate.PayRate
                Booking.ChargeRate = rate.ChargeRate
                Booking.RateId = rate.RateId
                PropertyGrid1.Refresh()
            End If
        End Using
        ShowRates()
    End Sub

    ''' <summary>
    ''' A saved rate instance's start and expiry dates are edited from its row.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Return
        Using edit As New EditRateInstance(Booking, Booking.Rates(e.RowIndex).RateInstanceId)
            edit.ShowDialog()
        End Using
        ShowRates()
    End Sub

    Private Sub TSPButton_Click(sender As Object, e As EventArgs) Handles TSPButton.Click
        Model.ManageTSP()
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        If Booking IsNot Nothing Then Model.CloseObject()
        Return True
    End Function

End Class
