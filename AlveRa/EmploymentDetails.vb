''' <summary>
''' Edits one employment of the contact (EmploymentsVM loads it) and writes it straight to the
''' Employments table on OK, since the list reloads from the data server afterwards.
''' </summary>
Public Class EmploymentDetails
    Private model As EmploymentsVM
    Private employment As Employment

    Public Sub New(vm As EmploymentsVM, employmentId As String)
        InitializeComponent()
        model = vm
        ' When GetEmployObject returns Nothing, the Load handler disables Button1 and binds
        ' nothing, so OK can never build SQL from a missing record.
        employment = vm.GetEmployObject(employmentId)
    End Sub

    ''' <summary>
    ''' The UPDATE for the record; the proxy takes only SQL text, so quotes are doubled.
    ''' </summary>
    Friend Shared Function UpdateSql(item As Employment) As String
        ' A Nothing field becomes empty text, so a missing Company is written as N'' rather than
        ' failing; O'Neil is sent as O''Neil.
        Dim text As Func(Of String, String) = Function(s) If(s, "").Replace("'", "''")
        ' Both dates are formatted as yyyy-MM-dd text, so the statement does not depend on the
        ' PC's culture settings.
        Return String.Format("Update Employments Set Company=N'{0}', JobTitle=N'{1}', StartDate='{2}', EndDate='{3}', Salary=N'{4}', Currency=N'{5}', Details=N'{6}' Where EmploymentId='{7}'",
                             text(item.Company), text(item.JobTitle), item.StartDate.ToString("yyyy-MM-dd"), item.EndDate.ToString("yyyy-MM-dd"),
                             text(item.Salary), text(item.Currency), text(item.Details), text(item.EmploymentId))
    End Function

    ''' <summary>
    ''' Clearing the bindings of each control placed directly on the form releases the record; after
    ''' this, the OK handler must not run, since employment is Nothing.
    ''' </summary>
    Public Sub CloseDown()
        For Each control As Control In Controls
            control.DataBindings.Clear()
        Next
        employment = Nothing
        model = Nothing
    End Sub

    Private Sub EmploymentDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.DisplayMember = "TypeValue"
        ComboBox1.ValueMember = "TypeValue"
        ' The currency list is filled before the early exit, so the combo has items even without a
        ' record.
        ComboBox1.DataSource = RRdata.menuSource.Currencies
        If employment Is Nothing Then
            Button1.Enabled = False
            Exit Sub
        End If
        Text = "Employment - " & model.DisplayName
        TextBox1.DataBindings.Add("Text", employment, "Company")
        TextBox2.DataBindings.Add("Text", employment, "JobTitle")
        DateTimePicker1.DataBindings.Add("Value", employment, "StartDate")
        DateTimePicker2.DataBindings.Add("Value", employment, "EndDate")
        TextBox3.DataBindings.Add("Text", employment, "Salary")
        ComboBox1.DataBindings.Add("SelectedValue", employment, "Currency")
        TextBox4.DataBindings.Add("Text", employment, "Details")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Validate pushes the focused control's pending edit into employment before the SQL is
        ' built; otherwise the last typed value would be left out.
        Validate()
        ' On failure the form stays open with its edits, and DialogResult is left unset.
        If Not RRdata.DataSave.SQLNonQuery(UpdateSql(employment)) Then
            MessageBox.Show("The employment could not be saved")
            Exit Sub
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
