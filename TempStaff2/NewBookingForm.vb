''' <summary>
''' Starts a booking without an earlier booking request: a client from the clients list, an
''' operative from the operatives list, the role and the dates. A one-position request for those
''' dates is saved and booked for the operative from the client view, so the booking opens in a
''' booking tab to be completed and saved there.
''' </summary>
Public Class NewBookingForm
    Private Controller1 As Controller

    Public Sub New()
        InitializeComponent()
        Controller1 = ControllerObj
    End Sub

    Private Sub NewBookingForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.DataSource = New DataView(Controller1.CustomersModel.ClientList, "", "Company ASC", DataViewRowState.CurrentRows)
        ComboBox1.DisplayMember = "Company"
        ComboBox1.ValueMember = "ContactId"
        ComboBox2.DataSource = New DataView(Controller1.OperativesModel.dtOperatives, "", "DisplayName ASC", DataViewRowState.CurrentRows)
        ComboBox2.DisplayMember = "DisplayName"
        ComboBox2.ValueMember = "ContactId"
        DateTimePicker2.Value = Date.Today.AddDays(4)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ComboBox1.SelectedItem Is Nothing OrElse ComboBox2.SelectedItem Is Nothing Then
            MessageBox.Show("Please choose a client and an operative")
            Return
        End If
        If DateTimePicker2.Value.Date < DateTimePicker1.Value.Date Then
            MessageBox.Show("The booking cannot end before it starts")
            Return
        End If
        Dim client As DataRowView = CType(ComboBox1.SelectedItem, DataRowView)
        Dim request As New PendingContract With {
            .PendingId = RSObjectModel.Application.Factory.GetStringKey, .Position = TextBox1.Text.Trim,
            .StartDate = DateTimePicker1.Value.Date, .EndDate = DateTimePicker2.Value.Date, .PositionsCount = 1,
            .Company = client("Company").ToString, .CompanyId = client("CompanyId").ToString, .ClientId = client("ContactId").ToString,
            .ApproverId = client("ContactId").ToString, .FinanceManagerId = client("ContactId").ToString,
            .Mon = True, .Tue = True, .Wed = True, .Thu = True, .Fri = True}
        If Controller1.Shifts.Rows.Count > 0 Then
            request.Shift = Controller1.Shifts.Rows(0)("Text").ToString
            request.ShiftHours = CDate(Controller1.Shifts.Rows(0)("StartTime")).ToString("HH:mm") & "-" & CDate(Controller1.Shifts.Rows(0)("EndTime")).ToString("HH:mm")
        End If
        If Not request.Save() Then
            MessageBox.Show("The booking could not be saved")
            Return
        End If
        Controller1.ShowClientView(request.ClientId, request.CompanyId, request.Company, request.StartDate)
        Dim data As ClientViewData = Controller1.ClientViewData
        data.SetClientViewWeek(Controller1.GetWeekEnding(request.StartDate))
        Dim tile As ClientViewItem = data.TilesDays.Find(Function(t) t.ContractId = request.PendingId)
        If tile Is Nothing Then
            MessageBox.Show("The booking has no working day in its first week")
            Return
        End If
        data.SetSelected(tile)
        ' The booking is made for the operative chosen here; the left panel's selection is kept.
        Dim shown As String = Controller1.OperativesModel.SelectedOperativeId
        Controller1.OperativesModel.SelectedOperativeId = CType(ComboBox2.SelectedItem, DataRowView)("ContactId").ToString
        data.BookSelectedDays()
        Controller1.OperativesModel.SelectedOperativeId = shown
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        Return True
    End Function

End Class
