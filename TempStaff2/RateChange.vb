Imports System.Globalization

''' <summary>
''' Changes the pay and charge rate of one booking of the week view. The booking's row takes the
''' new rates, and so do the hours entered from then on.
''' </summary>
Public Class RateChange
    Private Item As WeekViewObj

    Public Sub New(item As WeekViewObj)
        InitializeComponent()
        Me.Item = item
        Text = "Change Rates - " & item.Operative & " at " & item.Company
        TextBox1.Text = item.PayRate.ToString("0.00")
        TextBox2.Text = item.ChargeRate.ToString("0.00")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim pay, charge As Decimal
        If Not Decimal.TryParse(TextBox1.Text, NumberStyles.Currency, CultureInfo.CurrentCulture, pay) OrElse
           Not Decimal.TryParse(TextBox2.Text, NumberStyles.Currency, CultureInfo.CurrentCulture, charge) Then
            MessageBox.Show("Please enter the rates as amounts")
            Return
        End If
        If Not SetRate("PayRate", pay) OrElse Not SetRate("ChargeRate", charge) Then
            MessageBox.Show("The rates could not be saved")
            Return
        End If
        Item.PayRate = pay
        Item.ChargeRate = charge
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' One column of the booking's Contracts2 row, written with the value passed as data.
    ''' </summary>
    Private Function SetRate(column As String, value As Decimal) As Boolean
        Return RSObjectModel.Application.DataService.Datasave.SetStringItem(New Hashtable From {
            {"Table", "Contracts2"}, {"KeyColumn", "ContractId"}, {"Id", Item.ContractId}, {"Column", column}, {"Value", value}})
    End Function

End Class
