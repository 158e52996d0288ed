''' <summary>
''' A form for entering a vacancy's currency, salary range and fee percentage, and for computing a
''' yearly fee amount that it stores as PaymentTerms. The constructor fills a FinVacancy from the
''' caller's strings. The Load handler binds the controls to that object through BindingSource1. The
''' link click computes the fee amount, and the button commits the edits, checks the fields and
''' closes the form. Callers read the result through FinDetails, which returns the same object the
''' controls edited.
''' </summary>
Public Class VacancyFinancial
    Dim Details As FinVacancy

    Public Sub New(ByVal curr1 As String, ByVal curr2 As String, ByVal sal1 As String, ByVal sal2 As String, ByVal fee As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Details = New FinVacancy
        Details.Currency1 = curr1
        Details.Currency2 = curr2
        Details.Salary1 = sal1
        Details.Salary2 = sal2
        Details.Fee = fee
        ' PaymentTerms always starts as "0.0" and only changes when the link is clicked or
        ' TextBox3 is edited.
        Details.PaymentTerms = "0.0"
    End Sub

    ReadOnly Property FinDetails() As FinVacancy
        Get
            Return Details
        End Get
    End Property


    Private Sub VacancyFinancial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The currency items are added before the binding, so the combo box already has its list
        ' when Currency1 is pushed into its Text.
        For Each row As DataRowView In RRdata.menuSource.Currencies()
            ComboBox1.Items.Add(row.Item("TypeValue").ToString)
        Next
        ' Nothing is bound to Currency2, so it keeps the constructor value until Button1 is
        ' clicked.
        BindingSource1.DataSource = Details
        ComboBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Currency1"))
        TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Salary1"))
        TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "Salary2"))
        TextBox3.DataBindings.Add(New Binding("Text", BindingSource1, "PaymentTerms"))
        TextBox4.DataBindings.Add(New Binding("Text", BindingSource1, "Fee"))
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If String.IsNullOrEmpty(TextBox1.Text) Or String.IsNullOrEmpty(TextBox4.Text) Then
            MessageBox.Show("Please enter the monthly salary and the fee percentage")
            Exit Sub
        End If
        Dim Sal As Decimal
        If Not Decimal.TryParse(TextBox1.Text, Sal) Then
            MessageBox.Show("Salary is not in the correct format")
            Exit Sub
        End If
        ' The monthly salary is made yearly here, so 2000 becomes 24000.
        Sal = Decimal.Multiply(Sal, 12)
        Dim Fee As Decimal
        If Not Decimal.TryParse(TextBox4.Text, Fee) Then
            MessageBox.Show("Fee is not in the correct format")
            Exit Sub
        End If
        ' The fee is a percentage of the yearly salary, so 24000 at 15 gives 3600.
        Dim FeeVal As Decimal = Decimal.Multiply(Sal, Fee) / 100.0
        ' Convert.ToInt32 rounds to the nearest whole number, with halves going to the even one,
        ' so 3600.5 becomes 3600. Values outside the Int32 range throw an OverflowException.
        TextBox3.Text = Convert.ToInt32(FeeVal).ToString
        Details.PaymentTerms = TextBox3.Text
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' EndEdit pushes pending control edits into Details before the checks run.
        BindingSource1.EndEdit()
        If String.IsNullOrEmpty(ComboBox1.Text) Then
            MessageBox.Show("Please enter the currency")
            Exit Sub
        End If
        ' This copy happens before the salary and fee checks, so Currency2 is overwritten even
        ' when the form stays open.
        Details.Currency2 = Details.Currency1
        If String.IsNullOrEmpty(TextBox1.Text) Or String.IsNullOrEmpty(TextBox2.Text) Then
            MessageBox.Show("Please enter the salary range")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TextBox4.Text) Then
            MessageBox.Show("Please enter the fee")
            Exit Sub
        End If
        Me.Close()
    End Sub
End Class


''' <summary>
''' A plain holder that keeps every value as an unparsed string, with no validation of its own.
''' </summary>
Public Class FinVacancy


    Dim currency01 As String
    Dim currency02 As String
    Dim salary01 As String
    Dim salary02 As String
    Dim fee1 As String
    Dim paymentTerms1 As String

    Public Property Currency1() As String
        Get
            Return currency01
        End Get
        Set(ByVal Value As String)
            currency01 = Value
        End Set
    End Property

    Public Property Currency2() As String
        Get
            Return currency02
        End Get
        Set(ByVal Value As String)
            currency02 = Value
        End Set
    End Property

    Public Property Salary1() As String
        Get
            Return salary01
        End Get
        Set(ByVal Value As String)
            salary01 = Value
        End Set
    End Property

    Public Property Salary2() As String
        Get
            Return salary02
        End Get
        Set(ByVal Value As String)
            salary02 = Value
        End Set
    End Property

    Public Property Fee() As String
        Get
            Return fee1
        End Get
        Set(ByVal Value As String)
            fee1 = Value
        End Set
    End Property

    Public Property PaymentTerms() As String
        Get
            Return paymentTerms1
        End Get
        Set(ByVal Value As String)
            paymentTerms1 = Value
        End Set
    End Property
End Class
