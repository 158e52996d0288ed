' Shows a TSPLogger's step flags as checkmarks and its accumulated message text in a read-only
' summary window. Button1 closes it.
Imports DevExpress.XtraScheduler
Public Class LogForm
    ''' <summary>
    ''' The logger is created with the form and read only when Load runs. Callers must therefore set
    ''' its flags and messages through Logger before showing the form.
    ''' </summary>
    Private Logger1 As New TSPLogger
    Private Sub LogForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Indices 0 to 11 must match the item order in CheckedListBox1. A missing item makes
        ' SetItemChecked throw.
        CheckedListBox1.SetItemChecked(0, Logger1.Login)
        CheckedListBox1.SetItemChecked(1, Logger1.IsCommissionSplit)
        CheckedListBox1.SetItemChecked(2, Logger1.ClientCompanyOnTSP)
        CheckedListBox1.SetItemChecked(3, Logger1.ClientCompanyCreated)
        CheckedListBox1.SetItemChecked(4, Logger1.ApproverOnTSP)
        CheckedListBox1.SetItemChecked(5, Logger1.ApproverCreated)
        CheckedListBox1.SetItemChecked(6, Logger1.FinanceManagerFound)
        CheckedListBox1.SetItemChecked(7, Logger1.ConsultantOnTSP)
        CheckedListBox1.SetItemChecked(8, Logger1.OperativeOnTSP)
        CheckedListBox1.SetItemChecked(9, Logger1.SharedCommissionConsultantOnTSP)
        CheckedListBox1.SetItemChecked(10, Logger1.RateAppliedOrCreatedOnTSP)
        CheckedListBox1.SetItemChecked(11, Logger1.JobCreated)
        TextBox1.Text = Logger1.Message

    End Sub

    Public ReadOnly Property Logger As TSPLogger
        Get
            Return Logger1
        End Get
    End Property

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Me.Close()

    End Sub
End Class
