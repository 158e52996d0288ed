''' <summary>
''' Dialog that collects a rate for a booking: name, description, role, pay rate, charge rate and
''' shift. After the form closes, callers read the results from the public fields. Load fills the
''' shift list from the Shifts table and prefills the description with the operative. OK sets
''' DialogResult only after validation passes, while Cancel sets it at once.
''' </summary>
Public Class RateBox
    Public payRate As Decimal
    Public rateName As String
    Public description As String
    Public chargeRate As Decimal
    Public shiftId As String
    Public role As String
    Private Controller As Controller
    Private Booking As Contract
    Private dtShifts As DataTable
    Private currentContract As Contract = Nothing

    ''' <summary>
    ''' The booking is kept so Load can write the operative into the description box.
    ''' </summary>
    Sub New(ByRef bk As Contract)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Controller = GlobalVariables.ControllerObj
        Booking = bk
    End Sub

    Private Sub RateBox_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TextBox3.Text = "Rate for " & Booking.Operative

        ' Combo items are added in row order, so SelectedIndex indexes dtShifts.Rows directly.
        ' Setting index 0 raises the change handler, so shiftId starts as the first shift; with no
        ' shifts, it stays Nothing.
        dtShifts = RSObjectModel.Application.DataService.DataServer.SQLQuery("Select * From Shifts")
        For Each row As DataRow In dtShifts.Rows
            ComboBox1.Items.Add(row("Text").ToString)
        Next
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0


    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        rateName = TextBox1.Text
        ' Blank boxes become "0.0" and non-numeric text becomes 0, so either case fails the zero
        ' checks below. For example, pay "abc" gives payRate 0 and the Pay Rate message. The
        ' dialog stays open because DialogResult is left unset.
        If TextBox2.Text = "" Then TextBox2.Text = "0.0"
        If TextBox4.Text = "" Then TextBox4.Text = "0.0"
        If IsNumeric(TextBox4.Text) Then chargeRate = TextBox4.Text Else chargeRate = 0
        If IsNumeric(TextBox2.Text) Then payRate = TextBox2.Text Else payRate = 0
        description = TextBox3.Text
        role = TextBox5.Text
        If chargeRate = 0.0 Then
            MessageBox.Show("Please enter a valid Charge Rate for the job")
            Exit Sub
        End If
        If rateName = "" Then
            MessageBox.Show("Please enter a name for the rate, eg. 'Basic Rate', 'Weekend Rate'")
            Exit Sub
        End If

        If payRate = 0.0 Then
            MessageBox.Show("Please enter a valid Pay Rate for the job")
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Controller = Nothing
        Booking = Nothing
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Controller = Nothing
        Booking = Nothing
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Item(0) is the first column of the Shifts row at the selected position.
        shiftId = dtShifts.Rows(ComboBox1.SelectedIndex).Item(0)
    End Sub
End Class
