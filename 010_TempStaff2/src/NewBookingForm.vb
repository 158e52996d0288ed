''' <summary>
''' Starts a booking without a booking request: a client from the clients list, an operative from
''' the operatives list, the role and the dates. The booking opens in a booking tab to be completed
''' and saved there.
''' </summary>
Public Class NewBookingForm
    Private Controller1 As Controller
    Private Checks As New NewBookingControl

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
        Dim operative As DataRowView = CType(ComboBox2.SelectedItem, DataRowView)
        Dim companyId As String = client("CompanyId").ToString
        If Controller1.HasBlacklist AndAlso Checks.IsBlacklisted(operative("ContactId").ToString, companyId) AndAlso
           MessageBox.Show("This candidate is blacklisted at this company - Continue anyway ?", "Blacklist Warning", MessageBoxButtons.YesNo) = DialogResult.No Then Return
        Dim bk As New Contract
        bk.NewContract()
        bk.TextOperative = False
        bk.ClientId = client("ContactId").ToString
        bk.DisplayName = client("DisplayName").ToString
        bk.ClientName = bk.DisplayName
        bk.CompanyName = client("Company").ToString
        bk.CompanyId = companyId
        bk.Sector = If(RSObjectModel.Application.DataService.DataServer.GetItem("Companies", companyId, "Sector"), String.Empty)
        bk.OperativeId = operative("ContactId").ToString
        bk.Operative = operative("DisplayName").ToString
        bk.Description = TextBox1.Text.Trim
        bk.StartDate = DateTimePicker1.Value.Date
        bk.EndDate = DateTimePicker2.Value.Date
        bk.UserId = Controller1.UserId
        bk.KeySkill1 = ""
        bk.KeySkill2 = ""
        If Controller1.Shifts.Rows.Count > 0 Then
            bk.ShiftId = Controller1.Shifts.Rows(0)(0).ToString
            bk.Shift = Controller1.Shifts.Rows(0)("Text").ToString
        End If
        bk.WorkMon = True
        bk.WorkTue = True
        bk.WorkWed = True
        bk.WorkThu = True
        bk.WorkFri = True
        Controller1.OpenContractForm(bk)
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        Checks.CloseDown()
        Return True
    End Function

End Class
