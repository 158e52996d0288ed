' Rates are entered in the current culture's currency format. The form collects a rate's name,
' role and pay and charge amounts, appends one row to the model's Rates table and asks the model
' to save. If the save fails the row is taken out again and the dialog stays open for another try.
' If it succeeds the dialog closes with OK. Callers can prefill amounts through PayRate and
' ChargeRate before showing it.
Imports System.Globalization

''' <summary>
''' Adds one rate to a rates list and saves it. The new rate's key exists from construction, so a
''' caller can take RateId before the dialog is shown.
''' </summary>
Public Class NewRate
    Private Model As RatesListModel
    Private companyId1 As String
    Private publicRate1 As Boolean
    Private rateId1 As String

    Public Sub New(model As RatesListModel, companyId As String, clientId As String, publicRate As Boolean)
        InitializeComponent()
        Me.Model = model
        companyId1 = companyId
        publicRate1 = publicRate
        ' The key is made once, so RateId and the saved row's RateId are the same value.
        rateId1 = RSObjectModel.Application.Factory.GetStringKey
        ' With no company the box stays empty, and the row's CompanyName is saved as empty text.
        If Not String.IsNullOrEmpty(companyId) Then TextBox3.Text = RSObjectModel.Application.DataService.DataServer.GetItem("Companies", companyId, "CompanyName")
    End Sub

    Public ReadOnly Property RateId As String
        Get
            Return rateId1
        End Get
    End Property

    Public Property PayRate As Decimal
        Get
            Return ReadMoney(TextBox4)
        End Get
        Set(value As Decimal)
            ' For example, 12.5 shows as "12.50".
            TextBox4.Text = value.ToString("0.00")
        End Set
    End Property

    Public Property ChargeRate As Decimal
        Get
            Return ReadMoney(TextBox5)
        End Get
        Set(value As Decimal)
            TextBox5.Text = value.ToString("0.00")
        End Set
    End Property

    ''' <summary>
    ''' Reads an amount with or without its currency sign; text that is no amount reads as 0.
    ''' </summary>
    Private Function ReadMoney(box As TextBox) As Decimal
        Dim amount As Decimal
        ' When parsing fails, amount stays 0. The Currency style also accepts the culture's symbol
        ' and group separators, so "1,234.50" reads as 1234.50 where the comma groups digits.
        Decimal.TryParse(box.Text, NumberStyles.Currency, CultureInfo.CurrentCulture, amount)
        Return amount
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrEmpty(TextBox1.Text.Trim) Then
            MessageBox.Show("Please enter a name for the rate")
            Return
        End If
        Dim dr As DataRow = Model.Rates.NewRow
        dr("RateId") = rateId1
        dr("RateName") = TextBox1.Text.Trim
        dr("Role") = TextBox2.Text.Trim
        dr("CompanyId") = companyId1
        dr("CompanyName") = TextBox3.Text.Trim
        dr("PayRate") = PayRate
        dr("ChargeRate") = ChargeRate
        dr("PayPlan") = 0
        dr("PublicRate") = publicRate1
        dr("Username") = RSObjectModel.Application.LoginName
        dr("UserId") = ControllerObj.UserId
        dr("RegDate") = Date.Now
        Model.Rates.Rows.Add(dr)
        If Not Model.Save() Then
            ' Deleting a row that was only added detaches it. AcceptChanges then commits any other
            ' pending changes in Rates as well.
            dr.Delete()
            Model.Rates.AcceptChanges()
            Return
        End If
        ' On a dialog shown modally, setting DialogResult already closes it.
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
