''' <summary>
''' Makes a contract for a vacancy: its dates, pay and charge rates and notes. OK saves it to the
''' Contracts2 table under the given contract key, or a new one when that is empty.
''' </summary>
Public Class Contract2
    ''' <summary>
    ''' Builds one new Contracts2 row from the form's properties, date pickers and text boxes, and
    ''' saves it through RRdata.DataSave. Callers set Company and Job before Load so the heading can
    ''' show them. Button1 checks both rates, then saves, and sets DialogResult to OK only when the
    ''' save reports "ok".
    ''' </summary>
    Private ReadOnly contractId As String
    Public Property Company As String = ""
    Public Property Job As String = ""
    Public Property CompanyId As String = ""
    Public Property VacancyId As String = ""

    Public Sub New(ByVal Id As String)
        InitializeComponent()
        contractId = Id
    End Sub

    Private Sub Contract2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = Job & " at " & Company
        DateTimePicker2.Value = Date.Today.AddMonths(3)
    End Sub

    ''' <summary>
    ''' The rate that is not a number, as a message, or "" when both are.
    ''' </summary>
    Public Shared Function CheckContract(ByVal payRate As String, ByVal chargeRate As String) As String
        Dim pay, charge As Decimal
        ' The pay rate is checked first, so when both rates are invalid only the pay message
        ' appears. Zero or negative rates pass.
        If Not Decimal.TryParse(payRate, pay) Then Return "Please enter the pay rate"
        If Not Decimal.TryParse(chargeRate, charge) Then Return "Please enter the charge rate"
        Return ""
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim problem As String = CheckContract(TextBox1.Text, TextBox2.Text)
        If problem <> "" Then
            MessageBox.Show(problem)
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim data As DataSet = RRdata.DataProperties.GetSubDataSet(New ArrayList From {"Contracts2"})
            Dim contract As DataRow = data.Tables("Contracts2").NewRow
            ' A null or empty Id gets a fresh key, so each such save adds a separate contract.
            contract("ContractId") = If(String.IsNullOrEmpty(contractId), RSObjectModel.Application.Factory.GetStringKey, contractId)
            contract("CompanyName") = Company
            contract("CompanyId") = CompanyId
            contract("VacancyId") = VacancyId
            contract("Description") = Job
            contract("StartDate") = DateTimePicker1.Value.Date
            contract("EndDate") = DateTimePicker2.Value.Date
            ' CDec cannot fail here, because CheckContract has already parsed both texts.
            contract("PayRate") = CDec(TextBox1.Text)
            contract("ChargeRate") = CDec(TextBox2.Text)
            contract("Notes") = TextBox3.Text
            contract("Username") = RRdata.sLogInName
            contract("UserId") = RRdata.userId
            contract("RegDate") = Date.Now
            data.Tables("Contracts2").Rows.Add(contract)
            Dim result As String = RRdata.DataSave.SaveData(data)
            ' The check ignores case. Any other reply, including Nothing, is shown, and the form
            ' stays open.
            If Not String.Equals(result, "ok", StringComparison.OrdinalIgnoreCase) Then
                MessageBox.Show("The contract was not saved: " & result)
                Exit Sub
            End If
            DialogResult = DialogResult.OK
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
