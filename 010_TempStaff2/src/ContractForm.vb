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
    End Sub

    Private Sub ShowBooking()
        loadedEndDate = Booking.EndDate
        PropertyGrid1.SelectedObject = Booking
        ShowRates()
    End Sub

    Private Sub ShowRates()
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = Booking.Rates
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
    End Sub

    ''' <summary>
    ''' The rate picked is added to the booking's rates and saved with the booking.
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
